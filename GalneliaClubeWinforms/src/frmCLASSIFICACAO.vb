''' <summary>Register of table classificacoes (FORMS.md rule 3).</summary>
Public Class frmCLASSIFICACAO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("classificacoes", "Classificações")
    End Sub
End Class
