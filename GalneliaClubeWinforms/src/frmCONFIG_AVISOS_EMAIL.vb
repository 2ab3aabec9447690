''' <summary>The scheduled e-mail notices: tasks of agenda_tarefas with tipo_tarefa 5.</summary>
Public Class frmCONFIG_AVISOS_EMAIL
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("agenda_tarefas", "Emails de Aviso", "select * from agenda_tarefas where tipo_tarefa = 5 order by id")
    End Sub
End Class
