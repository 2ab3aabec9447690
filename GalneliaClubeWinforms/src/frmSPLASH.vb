''' <summary>
''' The window shown while the program starts (Inicia_APP); the main window closes it when it
''' appears (TestaFecharSplash), or Inicia_APP when it cannot go on.
''' </summary>
Public Class frmSPLASH

    Private Sub frmSPLASH_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        lblNOME.Text = NomePrograma
    End Sub

    Public Sub DoClose()
        Me.Close()
    End Sub
End Class
