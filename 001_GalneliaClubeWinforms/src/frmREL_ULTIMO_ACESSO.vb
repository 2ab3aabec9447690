''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_ULTIMO_ACESSO
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Último Acesso")
    End Sub
End Class
