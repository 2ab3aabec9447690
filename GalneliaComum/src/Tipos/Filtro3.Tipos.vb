Partial Public Class Filtro3

    ''' <summary>
    ''' Same shape as the other four filter structures, kept as its own type.
    ''' </summary>
    Public Structure stuFILTRO3
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    Public Enum ResultadoGravacaoFiltro3
        Sucesso
    End Enum

End Class
