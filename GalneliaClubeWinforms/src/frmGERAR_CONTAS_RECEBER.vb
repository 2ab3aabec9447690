Imports Galnelia.Comum

''' <summary>Charges this month's services (ContasReceber.GerarContas) and tells how many receivables were made.</summary>
Public Class frmGERAR_CONTAS_RECEBER

    Private Sub frmGERAR_CONTAS_RECEBER_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnGERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGERAR.Click
        Dim geradas As Integer

        ' The wait cursor covers the GerarContas call, which runs on this thread and blocks the
        ' form until it returns.
        Me.Cursor = Cursors.WaitCursor
        geradas = New ContasReceber(DLLSessao).GerarContas()
        Me.Cursor = Cursors.Default

        ' The count returned by GerarContas follows the translated success text, e.g. "...: 12".
        lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Geração de Contas a Receber concluída com êxito.", False, False) & " " &
                           DLLSessao.TraduzPalavra("Contas geradas", False, False) & ": " & geradas
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
