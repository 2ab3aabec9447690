''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmACESSODIARIO
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Acesso Diário")
    End Sub
End Class
