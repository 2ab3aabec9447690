''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmACESSOEQUIP
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Acesso por Equipamento")
    End Sub
End Class
