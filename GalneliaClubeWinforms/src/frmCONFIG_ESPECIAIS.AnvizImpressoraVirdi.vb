' When the Anviz or Virdi numeric boxes lose focus holding non-numeric text, they are reset to the
' value saved in configuration, with a fixed default if that is empty. The printer-model list
' enables the cut-command box only for the third model. Each handler works on its own and shares
' no state.
Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

#Region "Eventos dos campos"

    Private Sub nudANVIZ_MIN_DIGITAIS_LostFocus(sender As Object, e As EventArgs) Handles nudANVIZ_MIN_DIGITAIS.LostFocus
        If Not IsNumeric(nudANVIZ_MIN_DIGITAIS.Text) Then
            Dim lminimo As String = DLLSessao.LerConfig("Anviz_Minimo_Captura")
            ' An empty saved value falls back to 0.
            If lminimo = "" Then lminimo = "0"
            nudANVIZ_MIN_DIGITAIS.Text = lminimo
            ' Text and Value are both set so the box shows and holds the same number.
            nudANVIZ_MIN_DIGITAIS.Value = CInt(lminimo)
        End If
    End Sub

    Private Sub cboMODELOIMPRESSORA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMODELOIMPRESSORA.SelectedIndexChanged

        ' Index 2 is the third entry in the model list.
        If cboMODELOIMPRESSORA.SelectedIndex = 2 Then
            txtCOMANDOCORTE.Enabled = True
        Else
            ' The text is cleared before disabling so no old cut command stays.
            txtCOMANDOCORTE.Text = String.Empty
            txtCOMANDOCORTE.Enabled = False
        End If

    End Sub

    Private Sub nudVIRDI_MINIMO_CAPTURA_LostFocus(sender As Object, e As EventArgs) Handles nudVIRDI_MINIMO_CAPTURA.LostFocus
        If Not IsNumeric(nudVIRDI_MINIMO_CAPTURA.Text) Then
            Dim lminimo As String = DLLSessao.LerConfig("Virdi_Minimo_Captura")
            ' Default is 2 when nothing is saved.
            lminimo = If(lminimo.Equals(""), "2", lminimo)
            nudVIRDI_MINIMO_CAPTURA.Text = lminimo
            nudVIRDI_MINIMO_CAPTURA.Value = CInt(lminimo)
        End If
    End Sub

    Private Sub nudVIRDI_NIVEL_SEGURANCA_CADASTRO_LostFocus(sender As Object, e As EventArgs) Handles nudVIRDI_NIVEL_SEGURANCA_CADASTRO.LostFocus
        If Not IsNumeric(nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Text) Then
            Dim lminimo As String = DLLSessao.LerConfig("Virdi_Nivel_Seguranca")
            ' Default is 5 when nothing is saved.
            lminimo = If(lminimo.Equals(""), "5", lminimo)
            nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Text = lminimo
            nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Value = CInt(lminimo)
        End If
    End Sub

#End Region

End Class
