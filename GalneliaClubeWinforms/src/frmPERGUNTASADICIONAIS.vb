''' <summary>Register of table perguntas_adicionais (FORMS.md rule 3).</summary>
Public Class frmPERGUNTASADICIONAIS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("perguntas_adicionais", "Perguntas Adicionais")
    End Sub
End Class
