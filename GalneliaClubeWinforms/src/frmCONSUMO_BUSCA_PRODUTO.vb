''' <summary>
''' Picks one product by its code or part of its description. ProdutoID holds the one picked, 0
''' when none.
''' </summary>
Public Class frmCONSUMO_BUSCA_PRODUTO

    ''' <summary>
    ''' ProdutoID is set only by Seleciona, so it stays 0 if the form closes without a selection.
    ''' </summary>
    Public ProdutoID As Integer

    Private Sub frmCONSUMO_BUSCA_PRODUTO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Dim consulta As New Comum.Consultas(DLLSessao)
        ' One search text matches either an exact code or a case-insensitive part of the
        ' description. For example, "12" finds code "12" and any description containing "12".
        consulta.PreparaSelectComando("select id, codigo, descricao, valor_venda, qt_disponivel from produtos " &
                                      "where codigo = @codigo or upper(descricao) like upper(@descricao) order by descricao", 0)
        consulta.Insere_Parametro("@codigo", txtBUSCA.Text.Trim, DBA.TiposCampos.Texto)
        ' Wrapping the text in % makes the match a contains test. Empty search text becomes "%%",
        ' which matches every non-null description.
        consulta.Insere_Parametro("@descricao", "%" & txtBUSCA.Text.Trim & "%", DBA.TiposCampos.Texto)

        dgvGRADE.DataSource = consulta.RetornaSelectComando()
        ' These column names must equal the names in the select list, or the indexer fails.
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("codigo").HeaderText = "Código"
        dgvGRADE.Columns("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns("descricao").Width = 220
        dgvGRADE.Columns("valor_venda").HeaderText = "Valor"
        dgvGRADE.Columns("qt_disponivel").HeaderText = "Estoque"
        DLLSessao.TraduzGrid(dgvGRADE)
    End Sub

    Private Sub Seleciona()
        ' With no current row, the form stays open and ProdutoID keeps its value.
        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub

        ProdutoID = CInt(dgvGRADE.CurrentRow.Cells("id").Value)
        ' Setting DialogResult on a modal form closes it, and the caller then reads ProdutoID.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Seleciona()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        Seleciona()
    End Sub
End Class
