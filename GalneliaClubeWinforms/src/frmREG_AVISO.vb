' Shows how many accesses have been used out of a total, with links to register and to get
' support. Call InformaAcessos before the form loads, because Load copies the stored text into
' lblACESSO. On load, the registration link is hidden for non-administrators, the screen is
' translated, and personalized installs drop the support link.
Imports Galnelia.ControlsNet
Imports System.Windows.Forms

Public Class frmREG_AVISO

    Dim _avisoAcessos As String

    Sub InformaAcessos(ByVal Acessos As Integer, ByVal Total As Integer)

        ' For Acessos 3 and Total 10, this gives "3 de 10 acessos", with the two words translated
        ' and lowercased.
        _avisoAcessos = Acessos & " " & DLLSessao.TraduzPalavra("de", False, False).ToLower() & " " & Total & " " & DLLSessao.TraduzPalavra("acessos", False, False).ToLower()
        prgACESSOS.Value = Acessos
        prgACESSOS.Maximum = Total

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub lblREGISTRAR_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lblREGISTRAR.LinkClicked
        Dim form As New frmREGISTRO
        form.ShowDialog()
    End Sub

    Private Sub frmREG_AVISO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
    End Sub

    Private Sub AjustarTela()

        Dim dadosUsers = DLLSessao.DadosUsuario

        If dadosUsers.Administrador = False Then
            Label3.Visible = False
            lblREGISTRAR.Visible = False
        End If

        DLLSessao.TraduzTela(Me, Nothing, False, False)
        ' This is set after TraduzTela, so the translation pass cannot replace the access text.
        lblACESSO.Text = _avisoAcessos

        If EhPersonalizado() Then
            lnkOBTER_SUPORTE.Visible = False
            ' The form shrinks by 20 pixels to close the gap left by the hidden support link.
            Me.Height -= 20
        End If
    End Sub

    Private Sub lnkOBTER_SUPORTE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkOBTER_SUPORTE.LinkClicked
        Dim suporte As New Comum.SuporteUsuario(DLLSessao)
        suporte.ObterSuporte()
    End Sub
End Class
