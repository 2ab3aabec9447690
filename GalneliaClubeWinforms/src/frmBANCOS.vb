''' <summary>Register of table bancos.</summary>
Public Class frmBANCOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("bancos", "Bancos")
    End Sub
End Class
