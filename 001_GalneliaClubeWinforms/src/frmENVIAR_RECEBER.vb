''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmENVIAR_RECEBER
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Enviar e Receber")
    End Sub
End Class
