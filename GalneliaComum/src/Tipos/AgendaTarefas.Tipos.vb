Partial Public Class AgendaTarefas

    ''' <summary>
    ''' Field for field a twin of AgendaComunicacao.stuAVISOTAREFA, yet a separate type; copying
    ''' between the two needs explicit assignment per field.
    ''' </summary>
    Public Structure stuAVISOTAREFA
        Public ID As Integer
        Public Lido As Boolean
        Public ResultadoExecucao As String
        Public UltimaAtualizacao As Date
    End Structure

End Class
