''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmBOLETOS_RETORNOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Retornos de Boletos")
    End Sub
End Class
