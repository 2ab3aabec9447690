''' <summary>Products sold at the point of sale (produtos).</summary>
Partial Public Class Produtos
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>The id of the product with that code, or 0.</summary>
    Public Function RetornaID(ByVal Codigo As String) As Integer
        Return IDPorDescricao(minhaSESSAO, "produtos", Codigo, "codigo")
    End Function

    ''' <summary>Fills Dados with the product: its sale price and its current stock.</summary>
    Public Function LocalizarProduto(ByVal ID As Integer, ByRef Dados As stuPRODUTO) As Boolean
        Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select codigo, descricao, valor_venda, qt_disponivel from produtos where id = " & ID.ToString)
            If dt.Rows.Count = 0 Then Return False

            With dt.Rows(0)
                Dados.Codigo = .Item("codigo").ToString
                Dados.Descricao = .Item("descricao").ToString
                Dados.Valor = If(IsDBNull(.Item("valor_venda")), 0, CDbl(.Item("valor_venda")))
                Dados.EstoqueAtual = If(IsDBNull(.Item("qt_disponivel")), 0, CDbl(.Item("qt_disponivel")))
            End With
        End Using
        Return True
    End Function
End Class
