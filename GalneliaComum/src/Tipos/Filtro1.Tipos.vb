Partial Public Class Filtro1

    ''' <summary>
    ''' Same three fields as the other filter structures; only the type name tells them apart.
    ''' </summary>
    Public Structure stuFILTRO1
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    Public Enum ResultadoGravacaoFiltro1
        Sucesso
    End Enum

End Class
