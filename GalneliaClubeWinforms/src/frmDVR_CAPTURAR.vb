''' <summary>
''' The picture of a camera. AbreFotoPessoa shows a person's photo at full size. With CapturarFoto
''' and AbrirCamera it takes a photo into ControleFoto: a camera is a device this program cannot
''' drive, so the picture taken is one the user picks from a file.
''' </summary>
Public Class frmDVR_CAPTURAR

    ''' <summary>True: the window takes a photo (into ControleFoto) instead of only showing one.</summary>
    Public CapturarFoto As Boolean
    ''' <summary>Where OK puts the photo taken.</summary>
    Public ControleFoto As PictureBox

    ''' <summary>The image file the user picks; "" when he cancels.</summary>
    Friend Shared Function EscolheImagem() As String
        Using dialogo As New OpenFileDialog()
            dialogo.Multiselect = False
            dialogo.Filter = DLLSessao.TraduzPalavra("Arquivos de imagem") & " (*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png)|*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png"
            dialogo.Title = DLLSessao.TraduzPalavra("Selecione um arquivo") & "..."
            If dialogo.ShowDialog() = DialogResult.OK Then Return dialogo.FileName
        End Using
        Return ""
    End Function

    ''' <summary>Shows the person's photo in this window.</summary>
    Public Sub AbreFotoPessoa(ByVal Foto As Image)
        picIMAGEM.Image = Foto
        Me.Show()
    End Sub

    ''' <summary>Prepares the window to take a photo from this camera (cameras.id).</summary>
    Public Sub AbrirCamera(ByVal CameraID As Integer)
        Me.Text = DLLSessao.TraduzPalavra("Câmera") & " " & CameraID.ToString
    End Sub

    Private Sub frmDVR_CAPTURAR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        btnCAPTURAR.Visible = CapturarFoto
        btnOK.Visible = CapturarFoto
        btnOK.Enabled = picIMAGEM.Image IsNot Nothing
    End Sub

    Private Sub btnCAPTURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCAPTURAR.Click
        Dim arquivo As String = EscolheImagem()
        If arquivo <> "" Then picIMAGEM.Image = Comum.modPUBLICO.AbrirImagem(arquivo)
        btnOK.Enabled = picIMAGEM.Image IsNot Nothing
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ControleFoto IsNot Nothing Then ControleFoto.Image = picIMAGEM.Image
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
