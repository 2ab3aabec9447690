''' <summary>
''' How the user finds support: the notice at start is shown until the user has answered it
''' (config UsuarioObteveSuporte, written by frmAVISO_OBTER_SUPORTE).
''' </summary>
Public Class SuporteUsuario
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function DeveExibirAvisoSuporte() As Boolean
        Return minhaSESSAO.LerConfig("UsuarioObteveSuporte") <> "True"
    End Function

    ''' <summary>Tells where support comes from and opens the system's manual when it is in the program's folder.</summary>
    Public Sub ObterSuporte()
        MsgBox(minhaSESSAO.TraduzPalavra("O suporte deste sistema é dado por quem o instalou. Tenha em mãos a versão do sistema (menu Ajuda, Sobre o Sistema) ao pedir ajuda."), MsgBoxStyle.Information)

        Dim manual As String = minhaSESSAO.CaminhoApp & "Manual do Sistema.pdf"
        If IO.File.Exists(manual) Then Process.Start(manual)
    End Sub
End Class
