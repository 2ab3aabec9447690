''' <summary>
''' The member types his consumption password (pessoas.senha_consumo) before his sale is closed:
''' OK only with that password; Cancelar stops the sale.
''' </summary>
Public Class frmCONSUMO_SENHA

    Private mSenha As String

    Public Sub InformarSenha(ByVal Senha As String)
        mSenha = Senha
    End Sub

    Private Sub frmCONSUMO_SENHA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtSENHA.Text <> mSenha Then
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Senha incorreta", False, False)
            txtSENHA.Clear()
            txtSENHA.Focus()
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub
End Class
