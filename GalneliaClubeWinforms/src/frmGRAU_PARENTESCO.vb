''' <summary>Register of table grau_parentesco.</summary>
Public Class frmGRAU_PARENTESCO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("grau_parentesco", "Graus de Parentescos")
    End Sub
End Class
