''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_FLUXO_CAIXA
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Fluxo de Caixa")
    End Sub
End Class
