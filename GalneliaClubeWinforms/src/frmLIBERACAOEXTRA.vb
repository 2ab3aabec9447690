''' <summary>Register of table liberacoes_extras (FORMS.md rule 3).</summary>
Public Class frmLIBERACAOEXTRA
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("liberacoes_extras", "Liberações Extras")
    End Sub
End Class
