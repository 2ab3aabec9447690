''' <summary>The point of sale's settings (ConfigConsumo), saved on OK.</summary>
Public Class frmCONSUMO_OPCOES

    Private Sub frmCONSUMO_OPCOES_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        Dim configs As Clube.ConfigConsumo.stuConfigs = New Clube.ConfigConsumo(DLLSessao).CarregaConfigs()
        chkLOCALIZAR_COM_DIGITAL.Checked = configs.LocalizarComDigital
        chkPERGUNTAR_FORMA_PAGTO.Checked = configs.PerguntarAPrazoAvista
        ' The combo's item positions must follow TFormaPagamento's numeric values, because the
        ' enum is used directly as SelectedIndex here and cast back from it on OK.
        cboFORMA_PAGTO.SelectedIndex = CInt(configs.FormaPagamento)
        chkIMPRIMIR_TICKET.Checked = configs.ImprimirTicketAoFecharVenda
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim configs As New Clube.ConfigConsumo.stuConfigs With {
            .LocalizarComDigital = chkLOCALIZAR_COM_DIGITAL.Checked,
            .PerguntarAPrazoAvista = chkPERGUNTAR_FORMA_PAGTO.Checked,
            .FormaPagamento = CType(cboFORMA_PAGTO.SelectedIndex, Clube.ConfigConsumo.TFormaPagamento),
            .ImprimirTicketAoFecharVenda = chkIMPRIMIR_TICKET.Checked}

        ' If saving fails, the dialog stays open with its result unset, so the caller does not
        ' reload settings.
        If Not New Clube.ConfigConsumo(DLLSessao).SalvaConfigs(configs) Then
            MsgBox(DLLSessao.TraduzPalavra("Não foi possível salvar as configurações", False, False), MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Setting DialogResult closes the modal dialog, and the main screen reloads its settings
        ' only on OK.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
