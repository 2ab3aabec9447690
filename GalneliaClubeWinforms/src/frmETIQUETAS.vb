''' <summary>A screen of the larger program that this source does not hold (README).</summary>
Public Class frmETIQUETAS
    Inherits frmJANELA

    Public Sub New()
        MyBase.New("Etiquetas")
    End Sub
End Class
