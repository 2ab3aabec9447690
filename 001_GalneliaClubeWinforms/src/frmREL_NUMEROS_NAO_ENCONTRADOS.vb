''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_NUMEROS_NAO_ENCONTRADOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Números Não Encontrados")
    End Sub
End Class
