''' <summary>Register of table numeros_especiais.</summary>
Public Class frmNUMEROSESPECIAIS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("numeros_especiais", "Números Especiais")
    End Sub
End Class
