Imports System.IO
Imports System.Windows.Forms
Imports Galnelia.Comum
Imports Galnelia.ClubeWinforms

''' <summary>The start of 001 (issue 9): Inicia_APP, the login, the notices and the registers, through the forms' code.</summary>
Public Class InicioTests

    ''' <summary>A session on the test database with nobody logged in, as the start leaves it before the login.</summary>
    Private Function SessaoSemUsuario() As Sessao
        Dim sessao As Sessao = NovaSessao()
        sessao.DadosUsuario = New Usuarios.stuUSUARIOS
        Return sessao
    End Function

    <Fact>
    Public Sub IniciaAppLeConexaoEConfiguracaoEContaAPartida()
        Dim pasta As String = My.Application.Info.DirectoryPath & Path.DirectorySeparatorChar
        Dim ini As String = pasta & "conexao_db.ini"
        Dim original As String = If(File.Exists(ini), File.ReadAllText(ini), Nothing)
        File.WriteAllText(ini, "[BANCO]" & vbLf & "Tipo=PostgreSQL" & vbLf & "Servidor=127.0.0.1" & vbLf & "Banco=" & NomeBanco & vbLf & "Usuario=clube" & vbLf & "Senha=clube" & vbLf)
        Dim antes As Integer = CInt(Valor("select acessos from registro_sistema_config"))

        Try
            Inicia_APP()
            TestaFecharSplash()
        Finally
            If original Is Nothing Then File.Delete(ini) Else File.WriteAllText(ini, original)
        End Try

        Assert.Equal(TiposSistema.CLUBE, DLLSessao.TipoSistema)
        Assert.Equal(TiposBancoDeDados.PostgreSQL, DLLSessao.TipoBancoDeDados)
        Assert.Contains("Database=" & NomeBanco, DLLSessao.ConexaoBancoDeDados)
        Assert.Equal("Clube.Net", DLLSessao.TituloAplicacao)
        Assert.Equal("Galnelia Clube.Net", NomePrograma)
        ' Unregistered, the start counts one more run.
        Assert.False(DLLSessao.EhSistemaRegistrado())
        Assert.Equal(antes + 1, CInt(Valor("select acessos from registro_sistema_config")))
        Assert.False(VerificaFormAberto("frmSPLASH"))
    End Sub

    <Fact>
    Public Sub LoginRecusaSenhaErradaEAceitaOUsuario1()
        DLLSessao = SessaoSemUsuario()
        Dim logins As Long = CLng(Valor("select count(*) from logs where usuario_id = 1 and codigo = 1"))

        Using login As New frmLOGIN
            login.Show()
            login.txtUSUARIO.Text = "admin"
            login.txtSENHA.Text = "errada"
            login.btnOK.PerformClick()

            Assert.Equal(0, DLLSessao.DadosUsuario.ID)
            Assert.Equal("Usuário ou senha inválidos", login.lblMENSAGEM.Text)
            Assert.True(login.Visible)

            login.txtSENHA.Text = "admin"
            login.btnOK.PerformClick()

            Assert.Equal(1, DLLSessao.DadosUsuario.ID)
            Assert.True(DLLSessao.DadosUsuario.Administrador)
            Assert.Equal(DialogResult.OK, login.DialogResult)
        End Using
        Assert.Equal(logins + 1, CLng(Valor("select count(*) from logs where usuario_id = 1 and codigo = 1")))
    End Sub

    <Fact>
    Public Sub CadastroDeTabelaIncluiAlteraEExcluiALinha()
        DLLSessao = NovaSessao()
        Dim descricao As String = Unico("Estado civil")
        Dim conta = Function(texto As String) CLng(Valor("select count(*) from estado_civil where descricao = '" & texto & "'"))

        Using frm As New frmESTADOCIVIL
            frm.Show()
            ' typed into the grid's new row, as the user does (entering the new row, Mono's grid goes to its first column)
            frm.dgvGRADE.Focus()
            frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows(frm.dgvGRADE.NewRowIndex).Cells("descricao")
            frm.dgvGRADE.CurrentCell = frm.dgvGRADE.CurrentRow.Cells("descricao")
            frm.dgvGRADE.BeginEdit(True)
            frm.dgvGRADE.EditingControl.Text = descricao
            frm.btnSALVAR.PerformClick()
            Assert.Equal(1L, conta(descricao))
            ' the grid shows the saved row again, and a new row under the rows
            Dim dados As DataTable = CType(frm.dgvGRADE.DataSource, DataTable)
            Assert.Equal(dados.Rows.Count + 1, frm.dgvGRADE.Rows.Count)
            Assert.Contains(descricao, frm.dgvGRADE.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("descricao").Value)))

            dados.Select("descricao = '" & descricao & "'")(0)("descricao") = descricao & " 2"
            frm.btnSALVAR.PerformClick()
            Assert.Equal(0L, conta(descricao))
            Assert.Equal(1L, conta(descricao & " 2"))

            dados = CType(frm.dgvGRADE.DataSource, DataTable)
            dados.Select("descricao = '" & descricao & " 2'")(0).Delete()
            frm.btnSALVAR.PerformClick()
            Assert.Equal(0L, conta(descricao & " 2"))
        End Using
    End Sub

    <Fact>
    Public Sub TarefaNaoExecutadaViraAvisoUmaVezAteSerLida()
        Using d As New Cenario
            DLLSessao = d.Sessao
            Dim id = d.Novo("agenda_tarefas", "tipo_momento, hora, tipo_tarefa, obs", 0, "00:00", 1, Unico("tarefa"))
            Dim pendente = Function() New AvisoTarefa(DLLSessao).RetornarAvisosPendentes().Select("id = " & id & " and tipoTarefa = 1")

            Call New AgendaTarefas(DLLSessao).AtualizarTarefasNaoExecutadas()
            Assert.Equal("Tarefa não executada", pendente()(0)("resultado"))

            Using aviso As New frmAVISO_TAREFAS
                aviso.CarregarDados(New AvisoTarefa(DLLSessao).RetornarAvisosPendentes())
                aviso.Show()
                aviso.chkNAOEXIBIRNOVAMENTE.Checked = True
                aviso.btnFECHAR.PerformClick()
            End Using
            Assert.Empty(pendente())

            Call New AgendaTarefas(DLLSessao).AtualizarTarefasNaoExecutadas()
            Assert.Empty(pendente())
        End Using
    End Sub

    <Fact>
    Public Sub BuscaDePessoaSemVisitantesAchaPeloNomeEDevolveAEscolhida()
        Using d As New Cenario
            DLLSessao = d.Sessao
            Dim nome As String = Unico("Pessoa busca")
            d.Pessoa("nome", nome & " visitante", "classificacao_id", 1)
            Dim socio = d.Pessoa("nome", nome & " sócio", "classificacao_id", 2)

            Using busca As New frmPESSOA_BUSCA
                busca.SemVisitantes = True
                busca.Show()
                busca.txtBUSCA.Text = nome.ToLower
                busca.btnPROCURAR.PerformClick()

                Assert.Equal(1, busca.dgvGRADE.Rows.Count)
                Assert.Equal(nome & " sócio", busca.dgvGRADE.Rows(0).Cells("nome").Value)
                busca.btnOK.PerformClick()
                Assert.Equal(socio, busca.PESSOA_ID)
            End Using
        End Using
    End Sub
End Class
