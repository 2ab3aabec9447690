Partial Public Class Filtro5

    ''' <summary>
    ''' Same fields as the other filter structures; Descricao is Nothing until set.
    ''' </summary>
    Public Structure stuFILTRO5
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    Public Enum ResultadoGravacaoFiltro5
        Sucesso
    End Enum

End Class
