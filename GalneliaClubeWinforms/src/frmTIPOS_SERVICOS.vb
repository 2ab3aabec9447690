''' <summary>Register of table tipos_servicos (FORMS.md rule 3).</summary>
Public Class frmTIPOS_SERVICOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("tipos_servicos", "Tipos de Serviços")
    End Sub
End Class
