''' <summary>Register of table liberacoes_extras.</summary>
Public Class frmLIBERACAOEXTRA
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("liberacoes_extras", "Liberações Extras")
    End Sub
End Class
