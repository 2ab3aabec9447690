''' <summary>
''' The user's name and password, checked by Comum.Usuarios. A wrong pair is refused on the form;
''' a right one becomes the session's user (DLLSessao.DadosUsuario) and its login is registered.
''' DialogResult OK tells the caller a user logged in.
''' </summary>
Public Class frmLOGIN

    ''' <summary>True when the main window is already open (switching user): the user logged in leaves first.</summary>
    Public TelaJaAberta As Boolean

    Private Sub frmLOGIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        Me.Text = NomePrograma & " - " & Me.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        Dim id As Integer = usuarios.VerificaSenha(txtUSUARIO.Text.Trim, txtSENHA.Text)

        If id = 0 Then
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Usuário ou senha inválidos", False, False)
            txtSENHA.Clear()
            txtSENHA.Focus()
            Exit Sub
        End If

        If TelaJaAberta AndAlso DLLSessao.DadosUsuario.ID <> 0 Then
            DLLSessao.FazerLogout()
        End If

        Dim dados As New Comum.Usuarios.stuUSUARIOS
        usuarios.LocalizarUsuario(id, dados)
        DLLSessao.DadosUsuario = dados
        usuarios.RegistraLogin(id)

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
