''' <summary>Register of table filtro3, titled with its configured name.</summary>
Public Class frmFILTRO3
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("filtro3", DLLSessao.RetornaNomeCampo("Nome_Filtro3_Plural", "Filtro 3"))
    End Sub
End Class
