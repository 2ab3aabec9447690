''' <summary>Register of table filtro5, titled with its configured name.</summary>
Public Class frmFILTRO5
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("filtro5", DLLSessao.RetornaNomeCampo("Nome_Filtro5_Plural", "Filtro 5"))
    End Sub
End Class
