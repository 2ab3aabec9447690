Partial Public Class Classificacoes

    Public Structure stuCLASSIF
        Public ID As Integer
        Public Descricao As String
    End Structure

    ''' <summary>
    ''' Sucesso is the only member and equals 0, so it is also the default.
    ''' </summary>
    Public Enum ResultadoGravacaoClassif
        Sucesso
    End Enum

End Class
