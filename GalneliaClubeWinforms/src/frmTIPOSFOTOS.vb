''' <summary>Register of table fotos_cadastro.</summary>
Public Class frmTIPOSFOTOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("fotos_cadastro", "Tipos de Fotos de Cadastro")
    End Sub
End Class
