''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmSTATUS_COMUNICACAO
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Status da Comunicação")
    End Sub
End Class
