''' <summary>Register of table veiculos.</summary>
Public Class frmVEICULOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("veiculos", "Veículos")
    End Sub
End Class
