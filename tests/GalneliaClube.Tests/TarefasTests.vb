Imports System.Reflection
Imports System.Windows.Forms
Imports Galnelia.Comum
Imports Galnelia.ClubeNetGerTarefas
Imports Galnelia.ClubeWinforms

''' <summary>
''' The task service's own loop (GerTarefas.GerenciadorTarefas, on its thread as OnStart runs it, stopped through
''' its fechando flag as OnStop does) on schedules the test writes for the current minute. E-mail goes to a local
''' SMTP receiver (Debian's python3-aiosmtpd) the test starts.
''' </summary>
Public Class TarefasTests
    ''' <summary>
    ''' The equipment tipo value every device in these tests is written with.
    ''' </summary>
    Private Const HENRY7X As Integer = 3

    ''' <summary>One pass of the loop (communications, then tasks), ended once each given row of Tabela (agenda_tarefas, agenda_comunicacao) has run (ultima_execucao set since Desde), or after 3 seconds with no row given; the loop must not have ended by an error.</summary>
    Private Shared Sub Passada(ByVal Sessao As Sessao, ByVal Desde As Date, ByVal Tabela As String, ByVal ParamArray IDs() As Integer)
        Dim servico As New GerTarefas
        ' The loop reads the session and online-services objects from private fields, so they are
        ' filled by reflection before the thread starts. A renamed field makes GetField return
        ' Nothing and SetValue throw.
        Dim campo = Function(nome As String) GetType(GerTarefas).GetField(nome, BindingFlags.NonPublic Or BindingFlags.Instance)
        campo("DLLSessao").SetValue(servico, Sessao)
        campo("servico_online").SetValue(servico, New ServicosOnline(Sessao))
        Dim erro As Exception = Nothing
        ' An exception escaping the loop is kept rather than lost on the thread. Since it comes
        ' through MethodInfo.Invoke, it arrives wrapped in a TargetInvocationException, and
        ' Assert.Null reports it after Join.
        Dim laco As New Threading.Thread(Sub()
                                             Try
                                                 GetType(GerTarefas).GetMethod("GerenciadorTarefas", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(servico, Nothing)
                                             Catch ex As Exception
                                                 erro = ex
                                             End Try
                                         End Sub)
        laco.Start()
        ' With rows to wait for, the pass may last up to 60 seconds. With none, it just lets the
        ' loop run for 3 seconds.
        Dim limite As Date = Now.AddSeconds(If(IDs.Length = 0, 3, 60))
        ' Polls every 200 ms for how many of the given rows have ultima_execucao at or after
        ' Desde. For example, six task ids end the wait once the count reaches 6.
        While Now < limite AndAlso (IDs.Length = 0 OrElse CLng(Valor("select count(*) from " & Tabela & " where id in (" & String.Join(",", IDs) & ") and ultima_execucao >= " & Cenario.L(Desde))) < IDs.Length)
            Threading.Thread.Sleep(200)
        End While
        ' The loop only stops by seeing this flag. Join then blocks until it does, so a loop that
        ' never checks fechando would hang the test.
        campo("fechando").SetValue(servico, True)
        laco.Join()
        Assert.Null(erro)
    End Sub

    <Fact>
    Public Sub CadaTarefaAgendadaRodaUmaVezNoDia()
        Using d As New Cenario, smtp As New ReceptorSmtp
            ' From second 41 onward the test waits until just past the next minute: at second 45
            ' it sleeps 16 s. The HH:mm written into the schedules then stays current for the rest
            ' of the minute while the pass runs.
            If Now.Second > 40 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
            ' One second earlier so that an ultima_execucao written in the same second still
            ' counts as a run of this pass.
            Dim inicio As Date = Now.AddSeconds(-1), hora As String = Now.ToString("HH:mm")
            Dim pasta As String = IO.Path.Combine(IO.Path.GetTempPath, Unico("tarefas").Replace(" ", ""))
            IO.Directory.CreateDirectory(pasta)
            ' Each task is scheduled for the current HH:mm with tipo_momento 0; obs carries the
            ' task's file path or options.
            Dim tarefa = Function(tipo As Integer, obs As String) d.Novo("agenda_tarefas", "tipo_momento, hora, tipo_tarefa, obs", 0, hora, tipo, obs)

            ' 0 import people
            Dim numero As String = Unico("N").Replace(" ", ""), importada As String = Unico("Importada")
            ' One import line in the form number;name;Visitante;company name, using the name of
            ' company 1 so the line matches an existing company.
            IO.File.WriteAllText(IO.Path.Combine(pasta, "pessoas.txt"), numero & ";" & importada & ";Visitante;" & Valor("select nome from empresas where id = 1").ToString & vbLf)
            d.Config("ImpPesArquivo", IO.Path.Combine(pasta, "pessoas.txt"))
            ' The imported person is created by the service, not by Cenario, so its rows are
            ' removed explicitly when the scenario ends.
            d.AoFim("delete from pessoas where nome = " & Cenario.L(importada))
            d.AoFim("delete from numeros_historico where pessoa_id in (select id from pessoas where nome = " & Cenario.L(importada) & ")")
            ' 1 backup
            Dim copia As String = IO.Path.Combine(pasta, "copia.backup")
            ' 3 receivables
            Dim socio = d.Pessoa(), servico = d.Novo("servicos", "descricao, valor", Unico("Servico"), 80)
            d.Liga("pessoas_servicos", "pessoa_id, servico_id", socio, servico)
            ' Receivables generated for the service are deleted through their servico_id, since
            ' the test does not know their ids.
            d.AoFim("delete from contas_receber where servico_id = " & servico)
            ' 5 e-mails: a birthday today and a receivable due in 3 days
            Dim aniversariante = d.Pessoa("email", "aniversario@clube.teste", "nascimento", Today.AddYears(-30))
            Dim devedor = d.Pessoa("email", "devedor@clube.teste")
            d.Conta(devedor, Today.AddDays(3), 50)
            d.Config("Email_Servidor_SMTP", "127.0.0.1")
            d.Config("Email_Porta_SMTP", smtp.Porta.ToString)
            d.Config("Email_Endereco_Origem", "clube@clube.teste")
            ' 6 a punch file, of a person who so comes
            Dim codigo As String = Unico("E").Replace(" ", ""), matricula As String = Unico("M").Replace(" ", "")
            ' The device code must match the last field of the punch line below for the import to
            ' find the device.
            Dim equip = d.Equipamento("codigo", codigo, "tipo", HENRY7X, "versao_epron", 7)
            Dim batidas As String = IO.Path.Combine(pasta, "batidas.txt"), frequente = d.Pessoa("n_identificador", matricula)
            IO.File.WriteAllText(batidas, matricula & ";" & Today.ToString("dd/MM/yyyy") & ";08:00:00;entrada;" & codigo & vbLf)
            ' 2 clean-up, last: who has not come in 30 days is switched off
            d.Config("CfgLimpezaDesligarPessoasDias", "30")

            Dim ids() As Integer = {tarefa(0, Nothing), tarefa(1, copia), tarefa(3, Nothing), tarefa(5, "True;;;True;3"), tarefa(6, batidas), tarefa(2, Nothing)}
            ' a scheduled communication: date and time to a device
            Dim comunicacao = d.Novo("agenda_comunicacao", "tarefa, hora, enviar_data", 0, hora, True)
            d.Liga("agenda_comunicacao_equips", "agenda_id, equipamento_id", comunicacao, equip)

            Passada(d.Sessao, inicio, "agenda_tarefas", ids)

            ' The device's clock must have been set during the pass, allowing a minute's slack
            ' before inicio.
            Assert.InRange(MemoriaEquipamento.DoEquipamento(equip).DataHora, inicio.AddMinutes(-1), Now)
            Assert.Equal(1L, Valor("select count(*) from pessoas where nome = " & Cenario.L(importada)))
            Assert.True(New IO.FileInfo(copia).Length > 0)
            Assert.Equal(80D, CDec(Valor("select valor from contas_receber where pessoa_id = " & socio)))
            Assert.Equal({"aniversario@clube.teste", "devedor@clube.teste"}, smtp.Destinatarios.Except({"clube@clube.teste"}).OrderBy(Function(e) e))
            Assert.Equal(1L, Valor("select count(*) from eventos_acessos where pessoa_id = " & frequente))
            ' socio, who never came, ends with estado "3" after the clean-up. frequente, whose
            ' punch task 6 imported first, stays at "0".
            Assert.Equal({"3", "0"}, {socio, frequente}.Select(Function(p) Valor("select estado from pessoas where id = " & p).ToString))
            ' Every task of the first pass must have written resultado_execucao "OK".
            Assert.Equal(ids.Length, CInt(Valor("select count(*) from agenda_tarefas where resultado_execucao = 'OK' and id in (" & String.Join(",", ids) & ")")))

            ' the same minute again: nothing runs twice in a day
            IO.File.Delete(copia)
            MemoriaEquipamento.DoEquipamento(equip).DataHora = Date.MinValue
            ' A new task 4 is added only so the pass has a row to wait for. The older tasks,
            ' already run today, must not run again.
            Passada(d.Sessao, inicio, "agenda_tarefas", tarefa(4, Nothing))
            Assert.False(IO.File.Exists(copia))
            Assert.Equal(Date.MinValue, MemoriaEquipamento.DoEquipamento(equip).DataHora)
            ' Only reached when every assertion passed.
            IO.Directory.Delete(pasta, True)
        End Using
    End Sub

    <Fact>
    Public Sub ComunicacaoAgendadaNaTelaComunicaSoComOsEquipamentosMarcados()
        Using d As New Cenario
            d.Telas()
            If Now.Second > 40 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
            Dim inicio As Date = Now.AddSeconds(-1), hora As String = Now.ToString("HH:mm")
            Dim equips() As Integer = Enumerable.Range(0, 3).Select(Function(i) d.Equipamento("tipo", HENRY7X, "versao_epron", 7)).ToArray
            ' The highest id before the screen saves. Any new schedule is found as id > antes, and
            ' coalesce gives 0 on an empty table.
            Dim antes As Integer = CInt(Valor("select coalesce(max(id), 0) from agenda_comunicacao"))

            ' a new schedule typed into the screen, two of the three devices ticked
            Using frm As New frmAGENDACOMUNICACAO
                Abre_Form(frm)
                ' The grid's last row is where the new schedule is typed.
                Dim linha As Integer = frm.dgvGRADE.Rows.Count - 1
                Janelas.Digita(frm.dgvGRADE, linha, "tarefa", "0")
                Janelas.Digita(frm.dgvGRADE, linha, "hora", hora)
                frm.dgvGRADE.Rows(linha).Cells("enviar_data").Value = True
                Janelas.Marca(frm.clbEQUIPAMENTOS, equips(0))
                Janelas.Marca(frm.clbEQUIPAMENTOS, equips(2))
                frm.btnSALVAR.PerformClick()
            End Using
            ' CInt of a single value, so exactly one new schedule row is expected from the save.
            Dim agenda As Integer = CInt(Valor("select id from agenda_comunicacao where id > " & antes))
            d.AoFim("delete from agenda_comunicacao where id = " & agenda)
            d.AoFim("delete from agenda_comunicacao_equips where agenda_id = " & agenda)
            Dim gravados = Banco.RetornaTabela("select equipamento_id from agenda_comunicacao_equips where agenda_id = " & agenda & " order by 1")
            Assert.Equal({equips(0), equips(2)}.Select(Function(e) e.ToString), Cenario.Coluna(gravados, "equipamento_id"))

            ' opened again, the schedule chosen shows its ticks
            Using frm As New frmAGENDACOMUNICACAO
                Abre_Form(frm)
                ' Making a cell of the saved row current is what makes the screen reload its
                ' device ticks.
                frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows.Cast(Of DataGridViewRow).Single(Function(r) agenda.Equals(r.Cells("id").Value)).Cells("hora")
                Assert.Equal({equips(0), equips(2)}, EquipamentosMarcados(frm.clbEQUIPAMENTOS).OrderBy(Function(e) e))
            End Using

            Passada(d.Sessao, inicio, "agenda_comunicacao", agenda)
            ' Only the first and third devices, the ticked ones, must have had their clock set by
            ' the pass.
            Assert.Equal({True, False, True}, equips.Select(Function(e) MemoriaEquipamento.DoEquipamento(e).DataHora >= inicio.AddMinutes(-1)))
        End Using
    End Sub

    <Fact>
    Public Sub ErroAoLerAAgendaNaoParaOServicoNemMarcaATarefaJaConcluida()
        Using d As New Cenario
            If Now.Second > 40 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
            Dim inicio As Date = Now.AddSeconds(-1), hora As String = Now.ToString("HH:mm")
            Dim equip = d.Equipamento("tipo", HENRY7X, "versao_epron", 7)
            ' This row is due now and linked to a device. It must end as "OK" even though the row
            ' written after it fails when read.
            Dim concluida = d.Novo("agenda_comunicacao", "tarefa, hora, enviar_data", 0, hora, True)
            d.Liga("agenda_comunicacao_equips", "agenda_id, equipamento_id", concluida, equip)
            ' a weekly row saved without its date fails the reading after the first has run
            d.Novo("agenda_comunicacao", "tarefa, hora", 1, hora)

            Passada(d.Sessao, inicio, "agenda_comunicacao", concluida)
            Assert.Equal("OK", Valor("select resultado_execucao from agenda_comunicacao where id = " & concluida))

            ' the database out of reach: the loop logs and waits for it
            Dim foraDoAr As Sessao = NovaSessao()
            foraDoAr.ConexaoBancoDeDados = StringConexao.Replace("Database=" & NomeBanco, "Database=" & NomeBanco & "_inexistente")
            Passada(foraDoAr, inicio, "agenda_comunicacao")
        End Using
    End Sub
End Class
