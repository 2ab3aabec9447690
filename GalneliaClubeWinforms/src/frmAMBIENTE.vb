''' <summary>Register of table ambientes (FORMS.md rule 3).</summary>
Public Class frmAMBIENTE
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("ambientes", "Ambientes")
    End Sub
End Class
