''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmRECEBER_ARQUIVO
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Receber de Arquivo")
    End Sub
End Class
