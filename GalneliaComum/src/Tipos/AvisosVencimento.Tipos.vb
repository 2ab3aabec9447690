Partial Public Class AvisosVencimento

    ''' <summary>
    ''' Settings of the expiry warnings; in a new value the integer is 0, the flags are False and
    ''' the messages are Nothing.
    ''' </summary>
    Public Structure stuCONFIG_AVISOS
        Public ExibirDiasAntesVencimento As Integer
        Public MsgAntesVencimento As String
        Public ExibirDentroTolerancia As Boolean
        Public MsgDentroTolerancia As String
        Public NaoExibirDependentes As Boolean
    End Structure

End Class
