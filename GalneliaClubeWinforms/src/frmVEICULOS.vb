''' <summary>Register of table veiculos (FORMS.md rule 3).</summary>
Public Class frmVEICULOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("veiculos", "Veículos")
    End Sub
End Class
