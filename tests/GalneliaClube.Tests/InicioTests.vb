Imports System.IO
Imports System.Windows.Forms
Imports Galnelia.Comum
Imports Galnelia.ClubeWinforms

''' <summary>The start of GalneliaClubeWinforms: Inicia_APP, the login, the notices and the registers, through the forms' code.</summary>
Public Class InicioTests

    ''' <summary>A session on the test database with nobody logged in, as the start leaves it before the login.</summary>
    Private Function SessaoSemUsuario() As Sessao
        Dim sessao As Sessao = NovaSessao()
        ' An empty user record leaves the user id at 0, which the login test checks after the
        ' wrong password.
        sessao.DadosUsuario = New Usuarios.stuUSUARIOS
        Return sessao
    End Function

    <Fact>
    Public Sub IniciaAppLeConexaoEConfiguracaoEContaAPartida()
        ' The connection file goes in the application's folder, and its PostgreSQL settings for
        ' the test database are what the assertions below find in DLLSessao.
        Dim pasta As String = My.Application.Info.DirectoryPath & Path.DirectorySeparatorChar
        Dim ini As String = pasta & "conexao_db.ini"
        ' Any existing file's text is kept so that Finally can put it back, or delete the file if
        ' there was none.
        Dim original As String = If(File.Exists(ini), File.ReadAllText(ini), Nothing)
        File.WriteAllText(ini, "[BANCO]" & vbLf & "Tipo=PostgreSQL" & vbLf & "Servidor=127.0.0.1" & vbLf & "Banco=" & NomeBanco & vbLf & "Usuario=clube" & vbLf & "Senha=clube" & vbLf)
        ' The run counter is read before the start so that exactly one more run can be checked.
        Dim antes As Integer = CInt(Valor("select acessos from registro_sistema_config"))

        Try
            Inicia_APP()
            ' The start leaves the splash open; after this, no frmSPLASH may remain open.
            TestaFecharSplash()
        Finally
            ' This runs even when the start throws, so the test's connection file never stays in
            ' place of the old one.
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
        ' Counts the code-1 log rows for user 1 before the login, so the test can check that only
        ' the accepted attempt adds one.
        Dim logins As Long = CLng(Valor("select count(*) from logs where usuario_id = 1 and codigo = 1"))

        Using login As New frmLOGIN
            login.Show()
            login.txtUSUARIO.Text = "admin"
            login.txtSENHA.Text = "errada"
            login.btnOK.PerformClick()

            ' After a wrong password, the session keeps the empty user (id 0), the message is
            ' shown and the window stays open.
            Assert.Equal(0, DLLSessao.DadosUsuario.ID)
            Assert.Equal("Usuário ou senha inválidos", login.lblMENSAGEM.Text)
            Assert.True(login.Visible)

            login.txtSENHA.Text = "admin"
            login.btnOK.PerformClick()

            ' With the right password, user 1 is loaded as an administrator and the dialog ends
            ' with OK.
            Assert.Equal(1, DLLSessao.DadosUsuario.ID)
            Assert.True(DLLSessao.DadosUsuario.Administrador)
            Assert.Equal(DialogResult.OK, login.DialogResult)
        End Using
        Assert.Equal(logins + 1, CLng(Valor("select count(*) from logs where usuario_id = 1 and codigo = 1")))
    End Sub

    <Fact>
    Public Sub CadastroDeTabelaIncluiAlteraEExcluiALinha()
        Using d As New Cenario
            d.Telas()
            Dim descricao As String = Unico("Estado civil")
            ' Counts the rows with exactly this description; every check below uses it.
            Dim conta = Function(texto As String) CLng(Valor("select count(*) from estado_civil where descricao = " & Cenario.L(texto)))
            ' Rows "a" and "b" already exist, so the grid opens with saved rows above the empty
            ' new row.
            d.Novo("estado_civil", "descricao", descricao & " a")
            d.Novo("estado_civil", "descricao", descricao & " b")
            ' LIKE on the prefix removes every row this test made, whatever suffix it gave.
            d.AoFim("delete from estado_civil where descricao like " & Cenario.L(descricao & "%"))

            Using frm As New frmESTADOCIVIL
                Abre_Form(frm)
                ' typed into the empty row under the rows; after Salvar, again into the empty row under them
                Janelas.Digita(frm.dgvGRADE, frm.dgvGRADE.Rows.Count - 1, "descricao", descricao)
                frm.btnSALVAR.PerformClick()
                Janelas.Digita(frm.dgvGRADE, frm.dgvGRADE.Rows.Count - 1, "descricao", descricao & " c")
                frm.btnSALVAR.PerformClick()
                Assert.Equal(1L, conta(descricao))
                Assert.Equal(1L, conta(descricao & " c"))
                ' the grid shows the saved rows, and an empty row under them
                Dim dados As DataTable = CType(frm.dgvGRADE.DataSource, DataTable)
                ' The counts match, so the empty row under the saved ones is itself a row of the
                ' DataTable, with an empty description.
                Assert.Equal(dados.Rows.Count, frm.dgvGRADE.Rows.Count)
                ' Skip keeps only the last three values; with 7 rows it skips 4 and leaves the two
                ' saved descriptions and the empty one.
                Assert.Equal({descricao, descricao & " c", ""}, Cenario.Coluna(dados, "descricao").Skip(dados.Rows.Count - 3))

                ' The row is renamed in the DataTable itself rather than in the cell, and saving
                ' must replace the old description with the new one.
                dados.Select("descricao = '" & descricao & "'")(0)("descricao") = descricao & " 2"
                frm.btnSALVAR.PerformClick()
                Assert.Equal(0L, conta(descricao))
                Assert.Equal(1L, conta(descricao & " 2"))

                ' The DataSource is read again after the save, so the row is deleted from the
                ' table the grid shows now.
                dados = CType(frm.dgvGRADE.DataSource, DataTable)
                ' A row marked Deleted in the table is removed from the database by the next save.
                dados.Select("descricao = '" & descricao & " 2'")(0).Delete()
                frm.btnSALVAR.PerformClick()
                Assert.Equal(0L, conta(descricao & " 2"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UsuarioRecusadoSemNomeEntraDepoisComASenhaDigitada()
        Using d As New Cenario
            d.Telas()
            Dim nome As String = Unico("Usuario")
            d.AoFim("delete from usuarios where nome = " & Cenario.L(nome))

            Using frm As New frmUSUARIOS, dialogos As New Janelas
                Abre_Form(frm)
                ' This is the empty new row at the bottom; the same index is used for both edits,
                ' so the refused save must leave the row there.
                Dim linha As Integer = frm.dgvGRADE.Rows.Count - 1
                Janelas.Digita(frm.dgvGRADE, linha, "senha", "segredo")
                ' With a password and no name, the save is refused with a message box, whose text
                ' Janelas records.
                frm.btnSALVAR.PerformClick()
                Assert.Contains(dialogos.Textos, Function(t) t.Contains("Não foi possível salvar"))
                ' the name typed into the same row, and saved again
                Janelas.Digita(frm.dgvGRADE, linha, "nome", nome)
                frm.btnSALVAR.PerformClick()
            End Using

            ' A fresh session with no user, so the login must find the new user by name with the
            ' typed password.
            DLLSessao = SessaoSemUsuario()
            Using login As New frmLOGIN
                login.Show()
                login.txtUSUARIO.Text = nome
                login.txtSENHA.Text = "segredo"
                login.btnOK.PerformClick()
                ' The login loads the id stored for the new user, which shows the password typed
                ' into the grid was saved.
                Assert.Equal(CInt(Valor("select id from usuarios where nome = " & Cenario.L(nome))), DLLSessao.DadosUsuario.ID)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TarefaNaoExecutadaViraAvisoUmaVezAteSerLida()
        Using d As New Cenario
            DLLSessao = d.Sessao
            ' The task gets time 00:00 and a unique description; its moment type is 0 and its task
            ' type is 1.
            Dim id = d.Novo("agenda_tarefas", "tipo_momento, hora, tipo_tarefa, obs", 0, "00:00", 1, Unico("tarefa"))
            ' The lambda re-reads the pending notices on each call and keeps only this task's rows
            ' of task type 1.
            Dim pendente = Function() New AvisoTarefa(DLLSessao).RetornarAvisosPendentes().Select("id = " & id & " and tipoTarefa = 1")

            ' The update turns this task, which has not run, into a pending notice whose result is
            ' "Tarefa não executada".
            Call New AgendaTarefas(DLLSessao).AtualizarTarefasNaoExecutadas()
            Assert.Equal("Tarefa não executada", pendente()(0)("resultado"))

            Using aviso As New frmAVISO_TAREFAS
                aviso.CarregarDados(New AvisoTarefa(DLLSessao).RetornarAvisosPendentes())
                aviso.Show()
                ' Ticking "don't show again" and closing marks the notice as read, so it leaves
                ' the pending list.
                aviso.chkNAOEXIBIRNOVAMENTE.Checked = True
                aviso.btnFECHAR.PerformClick()
            End Using
            Assert.Empty(pendente())

            ' A second update must not bring the read notice back.
            Call New AgendaTarefas(DLLSessao).AtualizarTarefasNaoExecutadas()
            Assert.Empty(pendente())
        End Using
    End Sub

    <Fact>
    Public Sub BuscaDePessoaSemVisitantesAchaPeloNomeEDevolveAEscolhida()
        Using d As New Cenario
            DLLSessao = d.Sessao
            Dim nome As String = Unico("Pessoa busca")
            ' The visitor (classification 1) and the member (classification 2) share the search
            ' text, so only SemVisitantes tells them apart.
            d.Pessoa("nome", nome & " visitante", "classificacao_id", 1)
            Dim socio = d.Pessoa("nome", nome & " sócio", "classificacao_id", 2)

            Using busca As New frmPESSOA_BUSCA
                busca.SemVisitantes = True
                busca.Show()
                ' The search text is lower case, so the match must not depend on case.
                busca.txtBUSCA.Text = nome.ToLower
                busca.btnPROCURAR.PerformClick()

                Assert.Equal(1, busca.dgvGRADE.Rows.Count)
                Assert.Equal(nome & " sócio", busca.dgvGRADE.Rows(0).Cells("nome").Value)
                busca.btnOK.PerformClick()
                ' OK returns the id of the chosen row, which is the only one shown.
                Assert.Equal(socio, busca.PESSOA_ID)
            End Using
        End Using
    End Sub
End Class
