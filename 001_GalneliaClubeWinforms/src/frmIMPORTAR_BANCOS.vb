''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmIMPORTAR_BANCOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Importar banco de dados")
    End Sub
End Class
