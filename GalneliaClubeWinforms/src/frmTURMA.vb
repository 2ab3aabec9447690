''' <summary>Register of table turmas (FORMS.md rule 3).</summary>
Public Class frmTURMA
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("turmas", "Turmas")
    End Sub
End Class
