Partial Public Class ConfigTelasPessoas

    ''' <summary>Look of the person screen for one classification.</summary>
    Public Structure stuConfigTela
        Public ClassificacaoID As Integer
        ''' <summary>
        ''' An unset field holds Color.Empty, which is not a visible colour.
        ''' </summary>
        Public CorFundoTela As Color
        ''' <summary>
        ''' One flag for each of the five filters, numbered like Filtro1 to Filtro5.
        ''' </summary>
        Public BloqueiaFiltro1 As Boolean
        Public BloqueiaFiltro2 As Boolean
        Public BloqueiaFiltro3 As Boolean
        Public BloqueiaFiltro4 As Boolean
        Public BloqueiaFiltro5 As Boolean
    End Structure

End Class
