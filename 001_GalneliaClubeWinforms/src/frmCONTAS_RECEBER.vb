''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 1).</summary>
Public Class frmCONTAS_RECEBER
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Contas a Receber")
    End Sub
End Class
