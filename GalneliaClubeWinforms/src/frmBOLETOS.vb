''' <summary>A screen of the larger program that this source does not hold (README).</summary>
Public Class frmBOLETOS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Exportação de Boletos")
    End Sub
End Class
