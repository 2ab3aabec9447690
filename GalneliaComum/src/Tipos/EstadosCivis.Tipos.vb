Partial Public Class EstadosCivis

    Public Structure stuESTADOCIVIL
        Public Descricao As String
    End Structure

    ''' <summary>
    ''' Sucesso is 0 and the default; DescricaoVazia is 1.
    ''' </summary>
    Public Enum ResultadoGravacaoEstCivil
        Sucesso
        DescricaoVazia
    End Enum

End Class
