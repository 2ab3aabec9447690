''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 1).</summary>
Public Class frmREL_PERSONALIZADOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatórios Personalizados")
    End Sub
End Class
