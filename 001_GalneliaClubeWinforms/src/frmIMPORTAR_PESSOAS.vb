''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmIMPORTAR_PESSOAS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Importação de Pessoas")
    End Sub
End Class
