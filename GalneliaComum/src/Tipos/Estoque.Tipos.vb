Partial Public Class Estoque

    ''' <summary>One stock movement (produtos_estoque). Hora is "HH:mm:ss".</summary>
    Public Structure stuESTOQUE
        Public ProdutoID As Integer
        Public PessoaID As Integer
        Public Data As Date
        Public Hora As String
        ''' <summary>
        ''' Quantidade is Double and ValorUnitario Single, the same pairing as
        ''' ContasReceber.stuCONTA_RECEBER.
        ''' </summary>
        Public Quantidade As Double
        Public ValorUnitario As Single
        Public TipoOrigem As TiposDeOrigemEstoque
    End Structure

    ''' <summary>
    ''' Consumo is the only member and equals 0, so a movement left unset reads as consumption.
    ''' </summary>
    Public Enum TiposDeOrigemEstoque
        Consumo
    End Enum

End Class
