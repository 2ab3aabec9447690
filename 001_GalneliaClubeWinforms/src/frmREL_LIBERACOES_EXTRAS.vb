''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_LIBERACOES_EXTRAS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Liberações Extras")
    End Sub
End Class
