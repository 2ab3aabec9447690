''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_LIBERACOES_MANUAIS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Liberações Manuais de Catracas")
    End Sub
End Class
