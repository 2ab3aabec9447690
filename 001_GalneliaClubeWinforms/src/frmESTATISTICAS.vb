''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmESTATISTICAS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Relatório - Estatísticas")
    End Sub
End Class
