''' <summary>
''' Asks at the close of a sale whether it is paid now (à vista: paid in cash) or later (a prazo),
''' the configured one chosen (InformaPadrao). FormaDePagamento holds the answer on OK.
''' </summary>
Public Class frmCONSUMO_PERGUNTA_FORMA_PAGTO

    Public FormaDePagamento As Clube.ConfigConsumo.TFormaPagamento

    Public Sub InformaPadrao(ByVal Forma As Clube.ConfigConsumo.TFormaPagamento)
        optAVISTA.Checked = (Forma = Clube.ConfigConsumo.TFormaPagamento.AVista)
        optAPRAZO.Checked = Not optAVISTA.Checked
    End Sub

    Private Sub frmCONSUMO_PERGUNTA_FORMA_PAGTO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        FormaDePagamento = If(optAPRAZO.Checked, Clube.ConfigConsumo.TFormaPagamento.APrazo, Clube.ConfigConsumo.TFormaPagamento.AVista)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
