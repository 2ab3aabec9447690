''' <summary>Register of table equipamentos_funcoes.</summary>
Public Class frmEQUIPAMENTOS_FUNCOES
    Inherits frmTABELA

    Public Sub New()
        ' Passes the table name and the window title to the generic register base.
        MyBase.New("equipamentos_funcoes", "Funções dos Equipamentos")
    End Sub
End Class
