Imports Galnelia.DBA

''' <summary>Stock movements (produtos_estoque); each one changes the product's stock (produtos.qt_disponivel).</summary>
Partial Public Class Estoque
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Records the movement and adds its quantity (negative for an exit) to the product's stock.</summary>
    Public Function IncluirEstoque(ByVal Dados As stuESTOQUE) As Boolean
        Dim cn As IDBConnection = Cria_Database(minhaSESSAO)
        Dim disponivel As Decimal

        Using dt As DataTable = cn.RetornaTabela("select qt_disponivel from produtos where id = " & Dados.ProdutoID.ToString)
            If dt.Rows.Count = 0 Then Return False
            If Not IsDBNull(dt.Rows(0)("qt_disponivel")) Then disponivel = CDec(dt.Rows(0)("qt_disponivel"))
        End Using

        cn.Inicia_Insert("produtos_estoque")
        cn.Insere_Campo("produto_id", Dados.ProdutoID, TiposCampos.Inteiro)
        cn.Insere_Campo("data", Dados.Data.Date, TiposCampos.Data)
        cn.Insere_Campo("hora", Dados.Hora, TiposCampos.Texto)
        cn.Insere_Campo("quantidade", Dados.Quantidade, TiposCampos.Decimal)
        cn.Insere_Campo("valor_unitario", Dados.ValorUnitario, TiposCampos.Decimal)
        cn.Insere_Campo("pessoa_id", If(Dados.PessoaID > 0, CObj(Dados.PessoaID), DBNull.Value), TiposCampos.Inteiro)
        cn.Insere_Campo("tipo_origem", CInt(Dados.TipoOrigem), TiposCampos.Inteiro)
        cn.Insere_Campo("criacao_usu_id", If(minhaSESSAO.DadosUsuario.ID > 0, CObj(minhaSESSAO.DadosUsuario.ID), DBNull.Value), TiposCampos.Inteiro)
        If cn.Atualiza = 0 Then Return False

        cn.Inicia_Update("produtos")
        cn.Insere_Campo("qt_disponivel", disponivel + CDec(Dados.Quantidade), TiposCampos.Decimal)
        cn.Insere_Where("id", Dados.ProdutoID, TiposCampos.Inteiro)
        Return cn.Atualiza > 0
    End Function
End Class
