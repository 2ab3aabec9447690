Partial Public Class MensagensEspecificas

    ''' <summary>
    ''' Both messages are Nothing until set, as structure string fields start empty.
    ''' </summary>
    Public Structure stuMensagemEspecifica
        Public PessoaID As Integer
        Public Mensagem As String
        Public MensagemPopup As String
    End Structure

End Class
