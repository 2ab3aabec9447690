''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmBACKUP
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Cópia de Segurança")
    End Sub
End Class
