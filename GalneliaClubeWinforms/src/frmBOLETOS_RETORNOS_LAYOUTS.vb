''' <summary>Register of table boletos_retornos_layouts (FORMS.md rule 3).</summary>
Public Class frmBOLETOS_RETORNOS_LAYOUTS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("boletos_retornos_layouts", "Layouts de Retornos de Boletos")
    End Sub
End Class
