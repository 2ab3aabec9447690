''' <summary>Register of table filtro1, titled with its configured name.</summary>
Public Class frmFILTRO1
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("filtro1", DLLSessao.RetornaNomeCampo("Nome_Filtro1_Plural", "Filtro 1"))
    End Sub
End Class
