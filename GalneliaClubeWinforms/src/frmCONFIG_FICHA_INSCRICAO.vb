''' <summary>The registration form's RTF template, kept in configs under FichaInscricaoRTF.</summary>
Public Class frmCONFIG_FICHA_INSCRICAO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("configs", "Ficha de Inscrição", "select * from configs where nome = 'FichaInscricaoRTF'")
    End Sub
End Class
