''' <summary>
''' The scheduled communications with the devices of agenda_comunicacao_equips (table
''' agenda_comunicacao; what to send or receive in its flags; when: tarefa, data, hora).
''' </summary>
Partial Public Class AgendaComunicacao
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function RetornaComunicacoesAgendadas(ByVal Data As Date) As DataTable
        Return RetornaAgendadas(minhaSESSAO, "agenda_comunicacao", Data)
    End Function

    Public Sub AtualizaUltimaExecucao(ByVal Aviso As stuAVISOTAREFA)
        GravaExecucao(minhaSESSAO, "agenda_comunicacao", Aviso.ID, Aviso.Lido, Aviso.ResultadoExecucao, Aviso.UltimaAtualizacao)
    End Sub

    Public Sub AtualizarTarefasNaoExecutadas()
        MarcaNaoExecutadas(minhaSESSAO, "agenda_comunicacao", "tarefa")
    End Sub
End Class
