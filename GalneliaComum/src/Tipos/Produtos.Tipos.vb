Partial Public Class Produtos

    ''' <summary>
    ''' Valor and EstoqueAtual are Double, so stock can hold fractional quantities.
    ''' </summary>
    Public Structure stuPRODUTO
        Public Codigo As String
        Public Descricao As String
        Public Valor As Double
        Public EstoqueAtual As Double
    End Structure

End Class
