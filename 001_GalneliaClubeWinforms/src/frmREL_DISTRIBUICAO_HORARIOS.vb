''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmREL_DISTRIBUICAO_HORARIOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Distribuição de Horários")
    End Sub
End Class
