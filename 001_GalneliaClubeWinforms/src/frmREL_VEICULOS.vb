''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_VEICULOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Veículos")
    End Sub
End Class
