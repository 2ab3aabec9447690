''' <summary>
''' Takes the person's photo when the capture program (CapturaFoto.exe) is missing. A camera is a
''' device this program cannot drive, so the picture is one the user picks from a file; OK hands it
''' over in picFOTO.
''' </summary>
Public Class frmFOTO

    Private Sub frmFOTO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnABRIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnABRIR.Click
        Dim arquivo As String = frmDVR_CAPTURAR.EscolheImagem()
        If arquivo <> "" Then picFOTO.Image = Comum.modPUBLICO.AbrirImagem(arquivo)
        btnOK.Enabled = picFOTO.Image IsNot Nothing
    End Sub
End Class
