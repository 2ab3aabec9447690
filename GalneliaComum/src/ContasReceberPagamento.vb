Imports Galnelia.DBA

''' <summary>Payments of receivables (contas_receber_pagtos).</summary>
Partial Public Class ContasReceberPagamento
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Records the payment; a receivable whose payments reach its value becomes paid (quitado).</summary>
    Public Function IncluirContaReceberPagamento(ByVal Dados As stuCONTA_RECEBER_PAGAMENTO) As Boolean
        Dim cn As IDBConnection = Cria_Database(minhaSESSAO)

        cn.Inicia_Insert("contas_receber_pagtos")
        cn.Insere_Campo("conta_receber_id", Dados.ContaReceberID, TiposCampos.Inteiro)
        cn.Insere_Campo("pagto_data", Dados.PagtoData.Date, TiposCampos.Data)
        cn.Insere_Campo("pagto_valor", Dados.PagtoValor, TiposCampos.Decimal)
        cn.Insere_Campo("pagto_tipo", CInt(Dados.PagtoTipo), TiposCampos.Inteiro)
        cn.Insere_Campo("conta_corrente_id", If(Dados.ContaCorrenteID > 0, CObj(Dados.ContaCorrenteID), DBNull.Value), TiposCampos.Inteiro)
        cn.Insere_Campo("alteracao_usu_id", If(minhaSESSAO.DadosUsuario.ID > 0, CObj(minhaSESSAO.DadosUsuario.ID), DBNull.Value), TiposCampos.Inteiro)
        cn.Insere_Campo("alteracao_data", Now, TiposCampos.Data)
        If cn.Atualiza = 0 Then Return False

        Using dt As DataTable = cn.RetornaTabela("select cr.valor, (select sum(p.pagto_valor) from contas_receber_pagtos p where p.conta_receber_id = cr.id) as pago " &
                                                 "from contas_receber cr where cr.id = " & Dados.ContaReceberID.ToString)
            If dt.Rows.Count > 0 AndAlso CDec(dt.Rows(0)("pago")) >= CDec(dt.Rows(0)("valor")) Then
                cn.Inicia_Update("contas_receber")
                cn.Insere_Campo("quitado", True, TiposCampos.Logico)
                cn.Insere_Where("id", Dados.ContaReceberID, TiposCampos.Inteiro)
                cn.Atualiza()
            End If
        End Using
        Return True
    End Function
End Class
