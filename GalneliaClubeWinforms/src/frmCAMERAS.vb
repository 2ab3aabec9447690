''' <summary>Register of table cameras (FORMS.md rule 3).</summary>
Public Class frmCAMERAS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("cameras", "Câmeras")
    End Sub
End Class
