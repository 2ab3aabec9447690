''' <summary>Titled window until the issue of this screen fills it (FORMS.md rule 2).</summary>
Public Class frmOPCOES_LIMPEZA
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Opções de Limpeza")
    End Sub
End Class
