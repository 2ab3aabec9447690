''' <summary>Register of table estado_civil.</summary>
Public Class frmESTADOCIVIL
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("estado_civil", "Estados Civis")
    End Sub
End Class
