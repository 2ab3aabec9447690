''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmACOMP_ACESSOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Acompanhamentos")
    End Sub
End Class
