Partial Public Class ContasReceberPagamento

    Public Structure stuCONTA_RECEBER_PAGAMENTO
        Public ContaReceberID As Integer
        Public ContaCorrenteID As Integer
        Public PagtoData As Date
        Public PagtoValor As Double
        ''' <summary>
        ''' Dinheiro (0) is the only named type, so an unset PagtoTipo reads as cash.
        ''' </summary>
        Public PagtoTipo As TipoPagto
    End Structure

    ''' <summary>Payment type, as stored in pagto_tipo (0 cash).</summary>
    Public Enum TipoPagto
        Dinheiro = 0
    End Enum

End Class
