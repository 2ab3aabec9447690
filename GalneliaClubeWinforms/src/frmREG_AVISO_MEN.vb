''' <summary>
''' Shows a due-date warning with the days left, filling a ten-step bar as the date nears.
''' </summary>
Public Class frmREG_AVISO_MEN

    Public Sub InformaDataVencimento(ByVal dataVencimento As String)

        DLLSessao.TraduzTela(Me)

        ' Days left comes from subtracting today's date from the due date, e.g. a due date three
        ' days ahead yields 3 and fills the bar to 7 of 10.
        Dim qtdDias As Integer = (CDate(dataVencimento) - Date.Now.Date).Days

        lblDATAVENCIMENTO.Text = dataVencimento & "."
        lblDIASVENCIEMENTO.Text = qtdDias.ToString()

        prgACESSOS.Value = 10 - qtdDias
        prgACESSOS.Maximum = 10

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
