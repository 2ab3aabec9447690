''' <summary>Register of table contas_pagar.</summary>
Public Class frmCONTAS_PAGAR
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("contas_pagar", "Contas a Pagar")
    End Sub
End Class
