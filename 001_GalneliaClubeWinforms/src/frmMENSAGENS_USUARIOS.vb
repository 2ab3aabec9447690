''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 1).</summary>
Public Class frmMENSAGENS_USUARIOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Mensagens")
    End Sub
End Class
