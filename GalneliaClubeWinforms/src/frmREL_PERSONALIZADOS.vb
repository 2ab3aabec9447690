''' <summary>
''' The custom reports (rel_personalizados): Incluir and Alterar open frmREL_PERSONALIZADOS_DADOS, which calls
''' AtualizarGrade when it saves.
''' </summary>
Public Class frmREL_PERSONALIZADOS

    ''' <summary>
    ''' Translates the screen and fills the grid first. Excluir is then enabled only when the
    ''' logged-in user has no restriction on deleting custom reports; a restricted user still sees
    ''' the button, disabled.
    ''' </summary>
    Private Sub frmREL_PERSONALIZADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        AtualizarGrade()

        Dim restricoes As New Comum.RestricoesCadastros(DLLSessao)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.RelatoriosPersonalizados, Comum.RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    ''' <summary>
    ''' Reads every report's id and name, sorted by name, and binds them to the grid again. The id
    ''' column stays in the grid, hidden, because Alterar and Excluir read it from the current row.
    ''' </summary>
    Public Sub AtualizarGrade()
        Dim consulta As New Comum.Consultas(DLLSessao)
        dgvGRADE.DataSource = consulta.RetornaTabela("select id, nome from rel_personalizados order by nome", 0, False)
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("nome").HeaderText = "Nome"
        dgvGRADE.Columns("nome").Width = 400
        DLLSessao.TraduzGrid(dgvGRADE)
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        ' An ID of 0 makes AbrirDados open the form on a new report.
        AbrirDados(0)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' An empty grid has no current row, so there is nothing to open.
        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub
        AbrirDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' A click on the header comes with RowIndex -1 and is ignored. A double-click on a row
        ' goes through the Alterar button, so both ways open the current row.
        If e.RowIndex >= 0 Then btnALTERAR.PerformClick()
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub

        ' Only Yes deletes. After the delete the grid is read again and the main window's menu is
        ' rebuilt, so the report leaves both.
        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir o relatório", False, False) & " '" & dgvGRADE.CurrentRow.Cells("nome").Value.ToString & "'?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim relatorios As New Comum.RelatoriosPersonalizados(DLLSessao)
            relatorios.Excluir(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
            AtualizarGrade()
            AtualizarMenus()
        End If
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
