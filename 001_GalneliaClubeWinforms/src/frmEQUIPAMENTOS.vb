''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmEQUIPAMENTOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Controladores de Acessos")
    End Sub
End Class
