''' <summary>Register of table servicos.</summary>
Public Class frmSERVICOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("servicos", "Serviços")
    End Sub
End Class
