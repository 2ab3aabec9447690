''' <summary>Register of table produtos.</summary>
Public Class frmPRODUTOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("produtos", "Produtos")
    End Sub
End Class
