''' <summary>Whether the task service checks for updates (config HabilitaAtAuto).</summary>
Public Class frmSO_AT_AUTOMATICAS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("configs", "Atualizações Automáticas", "select * from configs where nome = 'HabilitaAtAuto'")
    End Sub
End Class
