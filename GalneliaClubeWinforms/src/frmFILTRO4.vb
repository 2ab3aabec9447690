''' <summary>Register of table filtro4, titled with its configured name.</summary>
Public Class frmFILTRO4
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("filtro4", DLLSessao.RetornaNomeCampo("Nome_Filtro4_Plural", "Filtro 4"))
    End Sub
End Class
