''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_HISTORICO_NUMEROS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Histórico de Números Usados")
    End Sub
End Class
