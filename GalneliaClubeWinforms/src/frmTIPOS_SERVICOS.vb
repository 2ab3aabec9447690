''' <summary>Register of table tipos_servicos.</summary>
Public Class frmTIPOS_SERVICOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("tipos_servicos", "Tipos de Serviços")
    End Sub
End Class
