''' <summary>Register of table classificacoes.</summary>
Public Class frmCLASSIFICACAO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("classificacoes", "Classificações")
    End Sub
End Class
