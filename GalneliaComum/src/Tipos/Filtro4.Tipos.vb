Partial Public Class Filtro4

    ''' <summary>
    ''' Identical in shape to stuFILTRO1, yet no conversion exists between the two.
    ''' </summary>
    Public Structure stuFILTRO4
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    Public Enum ResultadoGravacaoFiltro4
        Sucesso
    End Enum

End Class
