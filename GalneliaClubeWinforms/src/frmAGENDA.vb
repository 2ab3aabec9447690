''' <summary>Register of table agenda.</summary>
Public Class frmAGENDA
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("agenda", "Agenda")
    End Sub
End Class
