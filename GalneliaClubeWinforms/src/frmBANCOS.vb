''' <summary>Register of table bancos (FORMS.md rule 3).</summary>
Public Class frmBANCOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("bancos", "Bancos")
    End Sub
End Class
