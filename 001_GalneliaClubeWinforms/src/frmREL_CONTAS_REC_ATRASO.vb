''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_CONTAS_REC_ATRASO
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Contas a Receber em Atraso")
    End Sub
End Class
