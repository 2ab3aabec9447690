''' <summary>A screen of the larger program that this source does not hold (README).</summary>
Public Class frmPLANTA_BAIXA
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Plantas Baixas")
    End Sub
End Class
