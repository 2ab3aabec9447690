''' <summary>Stock movements (produtos_estoque); each one changes the product's stock (produtos.qt_disponivel).</summary>
Partial Public Class Estoque
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Records the movement and adds its quantity (negative for an exit) to the product's stock.</summary>
    Public Function IncluirEstoque(ByVal Dados As stuESTOQUE) As Boolean
        Dim disponivel As Decimal

        Using dt As DataTable = Consulta(minhaSESSAO, "select qt_disponivel from produtos where id = @p0", Dados.ProdutoID)
            If dt.Rows.Count = 0 Then Return False
            If Not IsDBNull(dt.Rows(0)("qt_disponivel")) Then disponivel = CDec(dt.Rows(0)("qt_disponivel"))
        End Using

        If Inclui(minhaSESSAO, "produtos_estoque", "produto_id", Dados.ProdutoID, "data", Dados.Data.Date, "hora", Dados.Hora, "quantidade", CDec(Dados.Quantidade),
                  "valor_unitario", CDec(Dados.ValorUnitario), "pessoa_id", IDOuNulo(Dados.PessoaID), "tipo_origem", CInt(Dados.TipoOrigem),
                  "criacao_usu_id", IDOuNulo(minhaSESSAO.DadosUsuario.ID)) = 0 Then Return False

        Return AtualizaCampo(minhaSESSAO, "produtos", Dados.ProdutoID, "qt_disponivel", disponivel + CDec(Dados.Quantidade)) > 0
    End Function
End Class
