''' <summary>
''' The point-of-sale reports of the products: price list, stock, stock flow of a period and what
''' one user sold in a period (Relatorios.DtRelConsumoListaPrecos, DtRelConsumoEstoque,
''' DtRelConsumoFluxoEstoque, DtRelConsumoRelacaoConsumo).
''' </summary>
Public Class frmREL_PRODUTOS
    Inherits frmRELATORIO

    ''' <summary>
    ''' These are positions in cboTIPO. The first check in btnOK_Click uses &gt;= FLUXO_ESTOQUE to
    ''' cover both of the last two reports, so those two must stay last.
    ''' </summary>
    Private Const FLUXO_ESTOQUE As Integer = 2
    Private Const RELACAO_CONSUMO As Integer = 3

    Friend cboTIPO As secCOMBOBOX = Escolha(250, "Lista de preços", "Estoque", "Fluxo de estoque", "Relação de consumo")
    Friend cboPRODUTO As secCOMBOBOX = Tabela("produtos", "descricao", "Todos")
    Friend cboTIPO_PRODUTO As secCOMBOBOX = Tabela("produtos_tipos", "descricao", "Todos")
    ''' <summary>
    ''' Index 0 is equal to, 1 less than or equal to, 2 greater than or equal to. The stock and
    ''' price operators are sent the same way.
    ''' </summary>
    Friend cboESTOQUE_OPERADOR As secCOMBOBOX = Escolha(130, "Igual a", "Menor ou igual a", "Maior ou igual a")
    Friend txtESTOQUE As secTEXT = Texto(80)
    Friend cboPRECO_OPERADOR As secCOMBOBOX = Escolha(130, "Igual a", "Menor ou igual a", "Maior ou igual a")
    Friend txtPRECO As secTEXT = Texto(80)
    Friend chkREPOSICAO As CheckBox = Marca("Somente produtos para reposição", 272)
    Friend cboORDEM As secCOMBOBOX = Escolha(130, "Código", "Descrição")
    Friend cboUSUARIO As secCOMBOBOX = Tabela("usuarios", "nome", "Todos")

    Public Sub New()
        Linha("Relatório", cboTIPO)
        Linha("Produto", cboPRODUTO)
        Linha("Tipo de produto", cboTIPO_PRODUTO)
        Linha("Estoque", cboESTOQUE_OPERADOR, txtESTOQUE)
        Linha("Preço", cboPRECO_OPERADOR, txtPRECO)
        Linha("", chkREPOSICAO)
        Linha("Ordem", cboORDEM)
        Periodo()
        Horario()
        Linha("Usuário", cboUSUARIO)
        Monta("Relatório - Produtos")
    End Sub

    ''' <summary>
    ''' The price list and the stock ignore the period and the hours. Because of this order, a bad
    ''' period is reported before a missing user.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The period is the stock flow's and the consumption's.
        If cboTIPO.SelectedIndex >= FLUXO_ESTOQUE AndAlso Not ConsistePeriodo() Then Exit Sub

        ' The consumption is always of one user.
        If cboTIPO.SelectedIndex = RELACAO_CONSUMO AndAlso Valor(cboUSUARIO) = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione um usuário", False, False), MsgBoxStyle.Exclamation)
            cboUSUARIO.Focus()
            Exit Sub
        End If

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim rel As Clube.Relatorios.stuRELATORIO
        ' A blank stock or price is no filter (Double.MinValue).
        Dim filtros As New Clube.Relatorios.stuFILTROS_CONSUMO With {
            .ProdutoID = Valor(cboPRODUTO), .ProdutoNome = cboPRODUTO.Text,
            .TipoProdutoID = Valor(cboTIPO_PRODUTO), .TipoProdutoNome = cboTIPO_PRODUTO.Text,
            .Estoque = If(IsNumeric(txtESTOQUE.Text), CDbl(txtESTOQUE.Text), Double.MinValue), .EstoqueOperador = cboESTOQUE_OPERADOR.SelectedIndex,
            .Preco = If(IsNumeric(txtPRECO.Text), CDbl(txtPRECO.Text), Double.MinValue), .PrecoOperador = cboPRECO_OPERADOR.SelectedIndex,
            .SomenteProdutosParaReposicao = chkREPOSICAO.Checked,
            .Ordenacao = cboORDEM.SelectedIndex}

        ' Cases 0 and 1 use only filtros. The stock flow adds its period and user to filtros. The
        ' consumption report takes none of filtros and gets the period, the hour text and the user
        ' id directly.
        Select Case cboTIPO.SelectedIndex
            Case 0
                rel = relatorio.DtRelConsumoListaPrecos(filtros)
            Case 1
                rel = relatorio.DtRelConsumoEstoque(filtros)
            Case FLUXO_ESTOQUE
                ' CDate here relies on ConsistePeriodo having accepted both dates at the top.
                filtros.FluxoEstoqueDataIni = CDate(mskDATA_INI.Text)
                filtros.FluxoEstoqueDataFim = CDate(mskDATA_FIM.Text)
                filtros.FluxoEstoqueUsuarioCriacaoID = Valor(cboUSUARIO)
                filtros.FluxoEstoqueUsuarioCriacaoNome = cboUSUARIO.Text
                rel = relatorio.DtRelConsumoFluxoEstoque(filtros)
            Case Else
                ' The hours go as the masked text, unconverted.
                rel = relatorio.DtRelConsumoRelacaoConsumo(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), mskHORA_INI.Text, mskHORA_FIM.Text, Valor(cboUSUARIO))
        End Select

        ' The subtitle and logo come from the report. The title adds the chosen report's name to
        ' the form's title.
        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
