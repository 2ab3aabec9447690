''' <summary>Register of table feriados (FORMS.md rule 3).</summary>
Public Class frmFERIADO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("feriados", "Feriados")
    End Sub
End Class
