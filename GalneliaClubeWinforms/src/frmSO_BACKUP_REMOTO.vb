''' <summary>The remote backup settings the task service reads (configs HabilitaBacRemoto, BacRemoto*).</summary>
Public Class frmSO_BACKUP_REMOTO
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("configs", "Backup Remoto", "select * from configs where nome = 'HabilitaBacRemoto' or nome like 'BacRemoto%' order by nome")
    End Sub
End Class
