''' <summary>Register of table numeros_especiais (FORMS.md rule 3).</summary>
Public Class frmNUMEROSESPECIAIS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("numeros_especiais", "Números Especiais")
    End Sub
End Class
