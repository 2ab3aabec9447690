''' <summary>Register of table processos (FORMS.md rule 3).</summary>
Public Class frmPROCESSOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("processos", "Processos")
    End Sub
End Class
