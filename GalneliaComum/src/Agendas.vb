Imports Galnelia.DBA

''' <summary>
''' What the two schedules (agenda_tarefas and agenda_comunicacao) share: when a row runs (its
''' momento column: 0 daily, 1 weekly on the weekday of data, 2 monthly on the day of data, always
''' at hora 'HH:mm') and how the task service writes back the result of a run.
''' </summary>
Friend Module Agendas

    ''' <summary>The rows whose start date (data) has come by Data; the task service picks the time itself.</summary>
    Friend Function RetornaAgendadas(ByVal SessaoAtual As Sessao, ByVal Tabela As String, ByVal Data As Date) As DataTable
        Return Consulta(SessaoAtual, "select * from " & Tabela & " where data is null or data <= @p0 order by id", Data.Date)
    End Function

    ''' <summary>
    ''' Stores a run's result and whether the user has read it. A real UltimaAtualizacao is the end
    ''' of a run and also becomes ultima_execucao; DateTime.MinValue (the notice being dismissed)
    ''' leaves both dates as they are.
    ''' </summary>
    Friend Sub GravaExecucao(ByVal SessaoAtual As Sessao, ByVal Tabela As String, ByVal ID As Integer, ByVal Lido As Boolean, ByVal Resultado As String, ByVal UltimaAtualizacao As Date)
        Dim bd As IDBConnection = Cria_Database(SessaoAtual)
        bd.Inicia_Update(Tabela)
        bd.Insere_Campo("lido", Lido, TiposCampos.Logico)
        bd.Insere_Campo("resultado_execucao", Resultado, TiposCampos.Texto)
        If UltimaAtualizacao <> DateTime.MinValue Then
            bd.Insere_Campo("ultima_atualizacao", UltimaAtualizacao, TiposCampos.Data)
            bd.Insere_Campo("ultima_execucao", UltimaAtualizacao, TiposCampos.Data)
        End If
        bd.Insere_Where("id", ID, TiposCampos.Inteiro)
        bd.Atualiza()
    End Sub

    ''' <summary>
    ''' Rows that were due earlier today and have not run since (the task service was not running)
    ''' get the result "Tarefa não executada", unread, once per missed moment.
    ''' </summary>
    Friend Sub MarcaNaoExecutadas(ByVal SessaoAtual As Sessao, ByVal Tabela As String, ByVal ColunaMomento As String)
        Dim agora As Date = Now
        Using dt As DataTable = RetornaAgendadas(SessaoAtual, Tabela, agora.Date)
            For Each linha As DataRow In dt.Rows
                Dim momento As Date
                If Not MomentoDeHoje(linha, ColunaMomento, agora.Date, momento) OrElse momento > agora Then Continue For
                If Not IsDBNull(linha("ultima_execucao")) AndAlso CDate(linha("ultima_execucao")) >= momento Then Continue For
                If Not IsDBNull(linha("ultima_atualizacao")) AndAlso CDate(linha("ultima_atualizacao")) >= momento Then Continue For

                Dim bd As IDBConnection = Cria_Database(SessaoAtual)
                bd.Inicia_Update(Tabela)
                bd.Insere_Campo("lido", False, TiposCampos.Logico)
                bd.Insere_Campo("resultado_execucao", SessaoAtual.TraduzPalavra("Tarefa não executada"), TiposCampos.Texto)
                bd.Insere_Campo("ultima_atualizacao", agora, TiposCampos.Data)
                bd.Insere_Where("id", linha("id"), TiposCampos.Inteiro)
                bd.Atualiza()
            Next
        End Using
    End Sub

    ''' <summary>The row's moment on Dia, when it runs on that day.</summary>
    Private Function MomentoDeHoje(ByVal Linha As DataRow, ByVal ColunaMomento As String, ByVal Dia As Date, ByRef Momento As Date) As Boolean
        Dim hora As TimeSpan
        If IsDBNull(Linha("hora")) OrElse Not TimeSpan.TryParse(Linha("hora").ToString, hora) Then Return False
        Dim tipo As Integer = If(IsDBNull(Linha(ColunaMomento)), 0, CInt(Linha(ColunaMomento)))
        Dim data As Date = If(IsDBNull(Linha("data")), Dia, CDate(Linha("data")))

        If (tipo = 1 AndAlso data.DayOfWeek <> Dia.DayOfWeek) OrElse (tipo = 2 AndAlso data.Day <> Dia.Day) Then Return False
        Momento = Dia + hora
        Return True
    End Function

    ''' <summary>When the row runs, in words: "Diariamente às 08:00", "Semanalmente (segunda-feira) às 08:00", ...</summary>
    Friend Function DescreveMomento(ByVal SessaoAtual As Sessao, ByVal Tipo As Integer, ByVal Data As Object, ByVal Hora As String) As String
        Dim texto As String
        Select Case Tipo
            Case 1
                texto = SessaoAtual.TraduzPalavra("Semanalmente") & If(IsDBNull(Data), "", " (" & CDate(Data).ToString("dddd") & ")")
            Case 2
                texto = SessaoAtual.TraduzPalavra("Mensalmente") & If(IsDBNull(Data), "", " (" & SessaoAtual.TraduzPalavra("dia") & " " & CDate(Data).Day & ")")
            Case Else
                texto = SessaoAtual.TraduzPalavra("Diariamente")
        End Select
        Return texto & " " & SessaoAtual.TraduzPalavra("às") & " " & Hora
    End Function
End Module
