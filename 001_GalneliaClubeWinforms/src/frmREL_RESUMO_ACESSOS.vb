''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_RESUMO_ACESSOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Resumo de Acessos")
    End Sub
End Class
