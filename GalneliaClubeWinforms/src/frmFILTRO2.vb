''' <summary>Register of table filtro2, titled with its configured name.</summary>
Public Class frmFILTRO2
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("filtro2", DLLSessao.RetornaNomeCampo("Nome_Filtro2_Plural", "Filtro 2"))
    End Sub
End Class
