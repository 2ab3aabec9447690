''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 1).</summary>
Public Class frmREL_IMAGENS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Imagens salvas")
    End Sub
End Class
