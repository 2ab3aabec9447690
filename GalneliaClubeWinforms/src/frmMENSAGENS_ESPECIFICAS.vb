''' <summary>Register of table mensagens_especificas.</summary>
Public Class frmMENSAGENS_ESPECIFICAS
    Inherits frmTABELA

    ''' <summary>
    ''' Only the table name and the title are passed here; no select text is given.
    ''' </summary>
    Public Sub New()
        MyBase.New("mensagens_especificas", "Mensagens Específicas")
    End Sub
End Class
