''' <summary>
''' The user's messages (usuarios_mensagens): those he received, newest first, are marked read once shown; he
''' writes to another user below.
''' </summary>
Public Class frmMENSAGENS_USUARIOS

    ''' <summary>
    ''' The recipient combo is filled before the grid. AtualizarGrade marks messages read as it
    ''' runs, so the order of the two steps has no bearing on the combo.
    ''' </summary>
    Private Sub frmMENSAGENS_USUARIOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        Dim consulta As New Comum.Consultas(DLLSessao)
        ' The current user's own id is excluded, so he cannot write to himself. Index -1 leaves no
        ' user picked, so Enviar refuses until one is chosen.
        cboUSUARIO.DataSource = consulta.RetornaTabela("select id, nome from usuarios where id <> " & DLLSessao.DadosUsuario.ID.ToString & " order by nome", 0, False)
        cboUSUARIO.DisplayMember = "nome"
        cboUSUARIO.ValueMember = "id"
        cboUSUARIO.SelectedIndex = -1

        AtualizarGrade()
    End Sub

    Private Sub AtualizarGrade()
        Dim consulta As New Comum.Consultas(DLLSessao)
        ' The left join keeps a message whose sender has no row in usuarios; its "De" cell is then
        ' empty.
        dgvGRADE.DataSource = consulta.RetornaTabela("select m.data, u.nome as origem, m.mensagem, m.lido from usuarios_mensagens m left join usuarios u on u.id = m.origem_id " &
                                                     "where m.destino_id = " & DLLSessao.DadosUsuario.ID.ToString & " order by m.data desc", 0, False)
        dgvGRADE.Columns("data").HeaderText = "Data"
        dgvGRADE.Columns("data").Width = 120
        dgvGRADE.Columns("origem").HeaderText = "De"
        dgvGRADE.Columns("origem").Width = 100
        dgvGRADE.Columns("mensagem").HeaderText = "Mensagem"
        dgvGRADE.Columns("mensagem").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvGRADE.Columns("lido").HeaderText = "Lida"
        dgvGRADE.Columns("lido").Width = 40
        DLLSessao.TraduzGrid(dgvGRADE)

        ' The update runs after the grid is filled, so on this opening unread messages still show
        ' Lida unchecked. They show checked on the next load.
        Dim bd As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(DLLSessao)
        bd.Inicia_Update("usuarios_mensagens")
        bd.Insere_Campo("lido", True, DBA.TiposCampos.Logico)
        ' Only this user's unread rows are touched. Messages he sent to others keep their state.
        bd.Insere_Where("destino_id", DLLSessao.DadosUsuario.ID, DBA.TiposCampos.Inteiro)
        bd.Insere_Where("lido", False, DBA.TiposCampos.Logico)
        bd.Atualiza()
    End Sub

    Private Sub btnENVIAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR.Click
        ' SelectedValue stays Nothing while the index is -1, as Load leaves it.
        If cboUSUARIO.SelectedValue Is Nothing Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione um usuário corretamente", False, False), MsgBoxStyle.Exclamation)
            cboUSUARIO.Focus()
            Exit Sub
        End If
        If txtMENSAGEM.Text.Trim = "" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo Mensagem corretamente", False, False), MsgBoxStyle.Exclamation)
            txtMENSAGEM.Focus()
            Exit Sub
        End If

        ' The insert does not write lido.
        Dim bd As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(DLLSessao)
        bd.Inicia_Insert("usuarios_mensagens")
        bd.Insere_Campo("origem_id", DLLSessao.DadosUsuario.ID, DBA.TiposCampos.Inteiro)
        bd.Insere_Campo("destino_id", cboUSUARIO.SelectedValue, DBA.TiposCampos.Inteiro)
        bd.Insere_Campo("data", Now, DBA.TiposCampos.Data)
        bd.Insere_Campo("mensagem", txtMENSAGEM.Text.Trim, DBA.TiposCampos.Texto)
        bd.Atualiza()

        ' The grid is not reloaded, because it lists only messages received.
        txtMENSAGEM.Clear()
        MsgBox(DLLSessao.TraduzPalavra("Mensagem enviada", False, False), MsgBoxStyle.Information)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
