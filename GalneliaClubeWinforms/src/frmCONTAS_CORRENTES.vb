''' <summary>Register of table contas_correntes.</summary>
Public Class frmCONTAS_CORRENTES
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("contas_correntes", "Contas Correntes")
    End Sub
End Class
