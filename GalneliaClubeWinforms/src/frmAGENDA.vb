''' <summary>Register of table agenda (FORMS.md rule 3).</summary>
Public Class frmAGENDA
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("agenda", "Agenda")
    End Sub
End Class
