''' <summary>Register of table produtos (FORMS.md rule 3).</summary>
Public Class frmPRODUTOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("produtos", "Produtos")
    End Sub
End Class
