''' <summary>Register of table cameras.</summary>
Public Class frmCAMERAS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("cameras", "Câmeras")
    End Sub
End Class
