' Stand-in for sending the registration data to the maker, which can't be had: nothing is ever sent,
' and the system stays unregistered.

Public Class EnviarDadosSoftware

    Private minhaSESSAO As Sessao
    Private mVersao As String

    Public Sub New(ByVal SessaoAtual As Sessao, ByVal Versao As String)
        minhaSESSAO = SessaoAtual
        mVersao = Versao
    End Sub

    ''' <summary>Run on its own thread by the caller; the maker's server can't be reached, so it sends nothing.</summary>
    Public Sub EnviarDadosRegistro()
    End Sub

End Class
