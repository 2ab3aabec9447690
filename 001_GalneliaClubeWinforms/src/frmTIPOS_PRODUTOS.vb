''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmTIPOS_PRODUTOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Tipos de Produtos")
    End Sub
End Class
