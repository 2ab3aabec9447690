''' <summary>Register of table processos.</summary>
Public Class frmPROCESSOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("processos", "Processos")
    End Sub
End Class
