''' <summary>Register of table logs.</summary>
Public Class frmLOG
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("logs", "Log de Informações", "select * from logs order by id desc")
    End Sub
End Class
