''' <summary>Register of table equipamentos_especiais.</summary>
Public Class frmEQUIP_ESP
    Inherits frmTABELA

    Public Sub New()
        ' The same generic register, bound to equipamentos_especiais under this title.
        MyBase.New("equipamentos_especiais", "Equipamentos Especiais")
    End Sub
End Class
