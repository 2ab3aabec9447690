''' <summary>Register of table perguntas_adicionais.</summary>
Public Class frmPERGUNTASADICIONAIS
    Inherits frmTABELA

    ''' <summary>
    ''' Only the table name and the title are passed; no select text is given.
    ''' </summary>
    Public Sub New()
        MyBase.New("perguntas_adicionais", "Perguntas Adicionais")
    End Sub
End Class
