''' <summary>Register of table ambientes.</summary>
Public Class frmAMBIENTE
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("ambientes", "Ambientes")
    End Sub
End Class
