''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_PESSOAS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Pessoas")
    End Sub
End Class
