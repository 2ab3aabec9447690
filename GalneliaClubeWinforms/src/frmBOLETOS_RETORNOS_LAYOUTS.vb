''' <summary>Register of table boletos_retornos_layouts.</summary>
Public Class frmBOLETOS_RETORNOS_LAYOUTS
    Inherits frmTABELA

    ''' <summary>
    ''' Binds the form to table boletos_retornos_layouts under this title.
    ''' </summary>
    Public Sub New()
        MyBase.New("boletos_retornos_layouts", "Layouts de Retornos de Boletos")
    End Sub
End Class
