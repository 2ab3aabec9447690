''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmGERAR_CONTAS_RECEBER
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Gerar Contas a Receber")
    End Sub
End Class
