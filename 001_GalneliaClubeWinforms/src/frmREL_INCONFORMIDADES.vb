''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_INCONFORMIDADES
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Inconformidades")
    End Sub
End Class
