''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmNIVEL
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Níveis")
    End Sub
End Class
