''' <summary>Register of table feriados.</summary>
Public Class frmFERIADO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("feriados", "Feriados")
    End Sub
End Class
