''' <summary>Payments of receivables (contas_receber_pagtos).</summary>
Partial Public Class ContasReceberPagamento
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Records the payment; a receivable whose payments reach its value becomes paid (quitado).</summary>
    Public Function IncluirContaReceberPagamento(ByVal Dados As stuCONTA_RECEBER_PAGAMENTO) As Boolean
        ' Inclui returning 0 means no row was written, and then the function gives False without
        ' checking whether the receivable is paid.
        If Inclui(minhaSESSAO, "contas_receber_pagtos", "conta_receber_id", Dados.ContaReceberID, "pagto_data", Dados.PagtoData.Date, "pagto_valor", CDec(Dados.PagtoValor),
                  "pagto_tipo", CInt(Dados.PagtoTipo), "conta_corrente_id", IDOuNulo(Dados.ContaCorrenteID), "alteracao_usu_id", IDOuNulo(minhaSESSAO.DadosUsuario.ID),
                  "alteracao_data", Now) = 0 Then Return False

        ' The subquery sums every payment of the receivable, the one just written included, so
        ' partial payments add up. For example, valor 100 paid as 60 and then 40 gives pago 100 on
        ' the second call, which marks it quitado.
        Using dt As DataTable = Consulta(minhaSESSAO, "select cr.valor, (select sum(p.pagto_valor) from contas_receber_pagtos p where p.conta_receber_id = cr.id) as pago " &
                                                      "from contas_receber cr where cr.id = @p0", Dados.ContaReceberID)
            If dt.Rows.Count > 0 AndAlso CDec(dt.Rows(0)("pago")) >= CDec(dt.Rows(0)("valor")) Then AtualizaCampo(minhaSESSAO, "contas_receber", Dados.ContaReceberID, "quitado", True)
        End Using
        Return True
    End Function
End Class
