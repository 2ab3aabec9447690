''' <summary>Register of table servicos (FORMS.md rule 3).</summary>
Public Class frmSERVICOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("servicos", "Serviços")
    End Sub
End Class
