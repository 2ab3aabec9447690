''' <summary>Register of table agenda_comunicacao (FORMS.md rule 3).</summary>
Public Class frmAGENDACOMUNICACAO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("agenda_comunicacao", "Agendamento de Comunicação")
    End Sub
End Class
