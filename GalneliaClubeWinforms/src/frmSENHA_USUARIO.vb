''' <summary>
''' The user logged in confirms his password before an operation of a kind (Testa_Senha). A kind
''' asks for it when the setting "SolicitarSenha_" + its name (SolicitarSenha_Pessoas,
''' SolicitarSenha_BaixaCarga, SolicitarSenha_ConfigEspeciais) is "True"; otherwise it passes.
''' </summary>
Public Class frmSENHA_USUARIO

    ''' <summary>True once the right password was typed.</summary>
    Public LoginSucceeded As Boolean

    ''' <summary>True when this kind of operation asks for the password (the caller then shows the form).</summary>
    Public Function InformarTipoSenha(ByVal Tipo As Comum.Usuarios.TipoSenha) As Boolean
        lblUSUARIO.Text = DLLSessao.DadosUsuario.Nome
        Return DLLSessao.LerConfig("SolicitarSenha_" & Tipo.ToString) = "True"
    End Function

    Private Sub frmSENHA_USUARIO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        LoginSucceeded = DLLSessao.DadosUsuario.ID <> 0 AndAlso usuarios.VerificaSenha(DLLSessao.DadosUsuario.Nome, txtSENHA.Text) = DLLSessao.DadosUsuario.ID

        If Not LoginSucceeded Then
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Senha incorreta", False, False)
            txtSENHA.Clear()
            txtSENHA.Focus()
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        LoginSucceeded = False
        Me.Close()
    End Sub
End Class
