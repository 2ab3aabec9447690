''' <summary>
''' The external integration the task service checks every 10 seconds. No part of the program names
''' the external system, its address or a setting for it (the one integration setting,
''' IntegracaoDRV_Sistema, serves the camera capture of the screens), so there is nothing to check:
''' the check returns at once and the service's loop goes on.
''' </summary>
Public Class IntegracaoExterna
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Sub TestaIntegracaoExterna()
    End Sub
End Class
