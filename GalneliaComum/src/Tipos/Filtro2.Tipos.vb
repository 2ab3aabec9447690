Partial Public Class Filtro2

    ''' <summary>
    ''' Same shape as stuFILTRO1 but a distinct type, so values do not convert between them.
    ''' </summary>
    Public Structure stuFILTRO2
        Public Descricao As String
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
    End Structure

    Public Enum ResultadoGravacaoFiltro2
        Sucesso
    End Enum

End Class
