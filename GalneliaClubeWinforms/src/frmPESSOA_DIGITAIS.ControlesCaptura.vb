' Resets and cancels fingerprint captures as the capture panel is shown or hidden. Showing the
' panel clears the displayed fingerprints, re-enables the capture button and clears its Tag.
' Hiding it while cancel is enabled goes through the cancel handler, which asks a ScannersDigitais
' built on DLLSessao to cancel and sets cancelouCaptura.
Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    Private Delegate Sub dlgCHAMA_SUB_SIMPLES()
    Private Delegate Sub dlgCONTROLE_Ativar(ByVal Controle As Control, ByVal acao As Boolean)
    Private Delegate Sub dlgCONTROLE_Visivel(ByVal Controle As Control, ByVal acao As Boolean)
    Private Delegate Sub dlgPROCESSANDO_Ativar(ByVal visivel As Boolean, ByVal mensagem As String)
    Private Delegate Sub dlgPROCESSO_COMUNICACAO(ByVal array As Int32())

#Region "Controles de Captura"

    Private Sub pnlCAPTURA_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles pnlCAPTURA.VisibleChanged
        ' Visibility changes are ignored until telaCarregada is set, so changes made while the
        ' form is still loading do nothing.
        If Me.telaCarregada = False Then
            Exit Sub
        End If

        If Me.pnlCAPTURA.Visible Then
            'Sempre que abrir a tela de captura, remove as digitais que existem na tela pois serão removidas no servidor
            Me.LimparDigitais()

            Me.cmdCAPTURAR.Enabled = True
            Me.cmdCAPTURAR.Tag = Nothing
            ' Cancel is offered only when the selected biometric type is Simples.
            Me.btnCAP_CANCELAR.Visible = (tipo_biometria_selecionada = Galnelia.Comum.ScannersDigitais.TiposBiometrias.Simples)
        ElseIf Me.btnCAP_CANCELAR.Enabled Then
            btnCAP_CANCELAR_Click(sender, e)
        End If
    End Sub

    Private Sub btnCAP_CANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCAP_CANCELAR.Click
        Dim leitor = New Galnelia.Comum.ScannersDigitais(DLLSessao)
        leitor.CancelaCapturaUma(tipo_biometria_selecionada)
        cancelouCaptura = True
    End Sub

#End Region

End Class
