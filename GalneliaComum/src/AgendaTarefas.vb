''' <summary>
''' The tasks the task service runs on a schedule (table agenda_tarefas; tipo_tarefa 0 import
''' people, 1 backup, 2 clean-up, 3 generate receivables, 4 update check, 5 e-mail notices, 6
''' import records; when: tipo_momento, data, hora).
''' </summary>
Partial Public Class AgendaTarefas
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function RetornaTarefasAgendadas(ByVal Data As Date) As DataTable
        Return RetornaAgendadas(minhaSESSAO, "agenda_tarefas", Data)
    End Function

    Public Sub AtualizaUltimaExecucao(ByVal Aviso As stuAVISOTAREFA)
        GravaExecucao(minhaSESSAO, "agenda_tarefas", Aviso.ID, Aviso.Lido, Aviso.ResultadoExecucao, Aviso.UltimaAtualizacao)
    End Sub

    Public Sub AtualizarTarefasNaoExecutadas()
        MarcaNaoExecutadas(minhaSESSAO, "agenda_tarefas", "tipo_momento")
    End Sub
End Class
