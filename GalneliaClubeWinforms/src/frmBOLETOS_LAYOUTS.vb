''' <summary>Register of table boletos_layouts.</summary>
Public Class frmBOLETOS_LAYOUTS
    Inherits frmTABELA

    ''' <summary>
    ''' Binds the form to table boletos_layouts under this title.
    ''' </summary>
    Public Sub New()
        MyBase.New("boletos_layouts", "Layouts de Exportação de Boletos")
    End Sub
End Class
