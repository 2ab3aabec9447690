''' <summary>Register of table turmas.</summary>
Public Class frmTURMA
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("turmas", "Turmas")
    End Sub
End Class
