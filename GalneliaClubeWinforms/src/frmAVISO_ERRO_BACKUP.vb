''' <summary>The last scheduled backup failed (config BackupErro, set by the task service).</summary>
Public Class frmAVISO_ERRO_BACKUP
    Inherits frmAVISO

    Public Sub New()
        MyBase.New("Erro na Cópia de Segurança", "A última cópia de segurança agendada não foi concluída. Verifique a agenda de tarefas e o log do gerenciador de tarefas.")
    End Sub
End Class
