''' <summary>Register of table logs (FORMS.md rule 3).</summary>
Public Class frmLOG
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("logs", "Log de Informações", "select * from logs order by id desc")
    End Sub
End Class
