Imports Galnelia.Comum
Imports Galnelia.Clube
Imports System.Threading

''' <summary>
''' A Windows service whose OnStart prepares a shared session and starts two worker threads. OnStop
''' signals both threads through the fechando flag and waits for them to finish before it logs the
''' session out.
''' </summary>
Public Class GerTarefas
    Inherits System.ServiceProcess.ServiceBase

#Region " O Designer de Componentes gera o código a seguir "

    ''' <summary>
    ''' The constructor only builds designer components and sets the service name. Nothing touches
    ''' the database or starts threads until the service controller calls OnStart.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Esta chamada é exigida pelo Designer de Componentes.
        InitializeComponent()

        ' Adicione qualquer inicialização depois da chamada InitializeComponent()

    End Sub

    'O serviço substitui o método Dispose para limpar a lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer container is released only on an explicit dispose, when disposing is True.
        ' The base class is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' O ponto de entrada principal do processo
    <MTAThread()> _
    Shared Sub Main()
        ' ServiceBase.Run blocks and hands this instance to the service controller, which then
        ' calls OnStart and OnStop on it.
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' Mais de um NT Service pode ser executado neste processo. Para adicionar 
        ' um serviço ao processo, altere a linha abaixo para criar um 
        ' outro objeto de serviço.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New GerTarefas}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    ' Exigido pelo Designer de Componentes
    Private components As System.ComponentModel.IContainer

    ' OBSERVAÇÃO: o procedimento a seguir é exigido pelo Designer de Componentes
    ' Pode ser modificado usando o Designer de Componentes. 
    ' Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.ServiceName = "Service1"
    End Sub

#End Region

    ''' <summary>
    ''' DLLSessao is the session shared by both worker threads and by the download event handlers.
    ''' It is built in OnStart and set to Nothing in OnStop, but only after both threads have been
    ''' joined.
    ''' </summary>
    Private DLLSessao As Sessao
    ''' <summary>
    ''' thrGER_TAREFA runs GerenciadorTarefas. OnStop joins it with no timeout, so the stop waits
    ''' for the current scheduler step to end.
    ''' </summary>
    Private thrGER_TAREFA As Thread

    ''' <summary>
    ''' thrINTEGRACAO_EXTERNA runs TestaIntegracaoExterna, and OnStop joins it the same way.
    ''' </summary>
    Private thrINTEGRACAO_EXTERNA As Thread

    ''' <summary>
    ''' fechando is the stop request. OnStop sets it before joining the threads. Both loops check it
    ''' between steps and during every one-second sleep, so an idle thread exits within about a
    ''' second.
    ''' </summary>
    Private fechando As Boolean

    ''' <summary>
    ''' A new ComunicacaoOffline is assigned here for each due communication task and disposed when
    ''' that task ends. Because the field is WithEvents, each new object's MensagemEquipamento event
    ''' is routed to the log. ReceberBiometrias uses this field, so it must run while a task has it
    ''' set.
    ''' </summary>
    Private WithEvents objCOMU As ComunicacaoOffline
    ''' <summary>
    ''' This single transfer object lives as long as the service. Its TerminouTodoDownload and
    ''' TerminouTodoUpload events, handled below, record the outcome of the downloads and uploads
    ''' started by task types 4 and 1.
    ''' </summary>
    Private WithEvents objDOWNLOAD As New Download

#Region "Variáveis úteis as threads"

    ''' <summary>
    ''' _tarefaAgendadaID holds the ID of the most recently started scheduled task. The transfer
    ''' completion handlers write their result to the agenda row with this ID, whichever task
    ''' started last.
    ''' </summary>
    Private _tarefaAgendadaID As Integer

#End Region

#Region "Variáveis comunicacao online"
    ''' <summary>
    ''' servico_online is created in OnStart. It serves the backup and update checks in the
    ''' scheduler and the remote log writes in the transfer handlers.
    ''' </summary>
    Dim servico_online As ServicosOnline
#End Region

#Region "Variáveis download"

    ''' <summary>
    ''' The download fields are passed to or set around VerificaAtualizacaoAutomatica and
    ''' IniciaDownload. TerminouTodoDownload reads them again, after the transfer ends, for the
    ''' remote log and the saved configuration.
    ''' </summary>
    Dim servico_id_download As Integer
    Dim inicio_download As Date
    Dim versao_download As String
    Dim caminho_download As String

#End Region

#Region "Variáveis backup remoto"

    ''' <summary>
    ''' servico_id_upload and inicio_upload go with the remote backup. They are passed to
    ''' VerificaBackupRemoto when the upload starts, and SalvarLog reuses them when
    ''' TerminouTodoUpload fires.
    ''' </summary>
    Dim servico_id_upload As Integer
    Dim inicio_upload As Date

#End Region

    ''' <summary>
    ''' Runs on its own thread and calls IntExt.TestaIntegracaoExterna about every ten seconds plus
    ''' the time the call takes. The wait is ten one-second sleeps, so a stop request is seen
    ''' quickly. An exception is logged and the loop restarts at once, skipping that round's
    ''' ten-second wait.
    ''' </summary>
    Private Sub TestaIntegracaoExterna()
        ' One IntegracaoExterna instance, bound to the shared session, is reused on every round.
        Dim IntExt As New IntegracaoExterna(DLLSessao)
        While True
            Try
                If fechando Then Exit Sub
                IntExt.TestaIntegracaoExterna()
                For teste As Integer = 1 To 10
                    System.Threading.Thread.Sleep(1000)
                    If fechando Then Exit Sub
                Next
            Catch ex As Exception
                GravaErro(ex)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' The startup order matters: fix the date format, build the session, load the database
    ''' settings, confirm the connection, log in user 1, then start the threads. The threads come
    ''' last because they depend on a fully configured, logged-in DLLSessao. Any exception ends in
    ''' the Catch, which logs it and stops the service.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        ' Adicionar o código aqui para iniciar seu serviço. O método start deve estabelecer
        ' a operacao de seu serviço.

        Try

            Dim formatoAtual As String
            ' GetValue returns Nothing when the value is absent, and ToString on Nothing throws.
            ' The outer Catch then logs the error and stops the service.
            formatoAtual = My.Computer.Registry.GetValue("HKEY_USERS\.DEFAULT\Control Panel\International", "sShortDate", Nothing).ToString
            ' Each lowercase m becomes an uppercase M; for example, dd/mm/yyyy is written back as
            ' dd/MM/yyyy. In .NET date patterns M means month and m means minutes. The registry is
            ' written only when a lowercase m was actually found.
            If formatoAtual.IndexOf("m"c) <> -1 Then
                formatoAtual = formatoAtual.Replace("m"c, "M"c)
                My.Computer.Registry.SetValue("HKEY_USERS\.DEFAULT\Control Panel\International", "sShortDate", formatoAtual)
            End If

            DLLSessao = New Sessao
            With DLLSessao
                .TipoSistema = TiposSistema.ClubeNetGerTarefas
                ' CaminhoApp ends with a backslash, so later concatenations such as the ini file
                ' name form a full path.
                .CaminhoApp = My.Application.Info.DirectoryPath & "\"
                .Idioma = Idiomas.PortuguesBR
                .NomeSistema = "Gerenciador Tarefas"
            End With

            ' Without the connection ini the service cannot reach the database. It stops itself,
            ' and Exit Sub keeps the worker threads from starting.
            If Not IO.File.Exists(DLLSessao.CaminhoApp & "conexao_db.ini") Then
                Me.Stop()
                Exit Sub
            End If

            Dim DllBanco As New ConexaoBancoDeDados(DLLSessao)
            ' CarregaArquivo reads the ini into a settings structure. The database type and the
            ' connection string built from it are stored on the session for every later component.
            Dim stuConfigBanco As ConexaoBancoDeDados.stuCONFIG_BANCO = DllBanco.CarregaArquivo(DLLSessao.CaminhoApp & "conexao_db.ini")
            DLLSessao.TipoBancoDeDados = stuConfigBanco.TipoBancoDados
            DLLSessao.ConexaoBancoDeDados = DllBanco.RetornaStringConexao(stuConfigBanco)

            ' TestaConexaoBanco rethrows after its last failed attempt. That exception reaches the
            ' Catch below, so the service stops instead of starting threads with a broken
            ' connection.
            TestaConexaoBanco()

            Dim DLLUsuario As New Usuarios(DLLSessao)
            Dim stuUsuario As New Usuarios.stuUSUARIOS
            ' The session runs as the user with ID 1, and a login is registered for it. OnStop
            ' logs out only when DadosUsuario.ID is not zero.
            DLLUsuario.LocalizarUsuario(1, stuUsuario)
            DLLSessao.DadosUsuario = stuUsuario
            DLLUsuario.RegistraLogin(stuUsuario.ID)

            servico_online = New Galnelia.Comum.ServicosOnline(DLLSessao)

            ' New threads are foreground threads by default, so the process stays alive until both
            ' loops return after fechando is set.
            thrGER_TAREFA = New Thread(AddressOf GerenciadorTarefas)
            thrGER_TAREFA.Start()

            thrINTEGRACAO_EXTERNA = New Thread(AddressOf TestaIntegracaoExterna)
            thrINTEGRACAO_EXTERNA.Start()

        Catch ex As Exception
            GravaErro(ex)
            Me.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set before the joins so the loops can see it and return; joining first would
    ''' wait forever. The session is logged out and released only after both threads have stopped
    ''' using it. Any exception here is logged and not rethrown.
    ''' </summary>
    Protected Overrides Sub OnStop()
        ' Adicione o código aqui executar a desfragmentação antes da parada de seu serviço.
        Try
            fechando = True
            If Not thrGER_TAREFA Is Nothing Then thrGER_TAREFA.Join()
            thrGER_TAREFA = Nothing
            If Not thrINTEGRACAO_EXTERNA Is Nothing Then thrINTEGRACAO_EXTERNA.Join()
            thrINTEGRACAO_EXTERNA = Nothing
            If Not IsNothing(DLLSessao) Then
                If DLLSessao.DadosUsuario.ID <> 0 Then
                    DLLSessao.FazerLogout()
                End If
                DLLSessao = Nothing
            End If

            GC.Collect()

        Catch ex As Exception
            GravaErro(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a block to Log-Erros.txt in the application folder. The block holds a 30-dash
    ''' separator, the time, the message, the inner exception (or an empty line), the source and the
    ''' stack trace. Each call opens the file in append mode, writes and closes it.
    ''' </summary>
    Private Sub GravaErro(ByVal ex As Exception)
        Dim texto As New System.Text.StringBuilder
        texto.Append("-"c, 30)
        texto.AppendLine()
        texto.AppendLine(Now.ToString)
        texto.AppendLine(ex.Message)
        If IsNothing(ex.InnerException) Then
            texto.AppendLine("")
        Else
            texto.AppendLine(ex.InnerException.ToString)
        End If
        texto.AppendLine(ex.Source)
        texto.AppendLine(ex.StackTrace)

        Dim txtErros As New IO.StreamWriter(My.Application.Info.DirectoryPath & "\Log-Erros.txt", True)
        ' WriteLine receives the StringBuilder as an object, so its ToString text is written.
        txtErros.WriteLine(texto)
        txtErros.Close()
        txtErros.Dispose()
    End Sub

    ''' <summary>
    ''' Writes one line, the current time, a dash and the text, to Log-tarefas.txt. The file is
    ''' opened in append mode and closed on each call.
    ''' </summary>
    Private Sub GravaLog(ByVal texto As String)
        Dim txtErros As New IO.StreamWriter(My.Application.Info.DirectoryPath & "\Log-tarefas.txt", True)
        txtErros.Write(Now.ToString)
        txtErros.Write(" - ")
        txtErros.WriteLine(texto)
        txtErros.Close()
        txtErros.Dispose()
    End Sub

    ''' <summary>
    ''' Tries a small query up to 10 times with 5 seconds between attempts. Trace: contador starts
    ''' at 10 and each failure lowers it. Failures 1 to 9 sleep, giving about 45 seconds of waiting.
    ''' The tenth failure brings it to 0 and Throw rethrows that exception with its original stack.
    ''' </summary>
    Private Sub TestaConexaoBanco()
        ' Verifica se a conexao com o banco de dados esta com problema, este problema ocorre quando o computador
        ' que esta instalado o ClubeNet esta conectado a rede e existe algum problema de conexao
        Dim DLLClassificacao As New Classificacoes(DLLSessao)
        Dim contador As Integer = 10
        Dim erro As New Exception

        While contador > 0
            Try
                ' The description itself is not used. Only whether the query completes without an
                ' exception matters.
                Dim retorno As String = DLLClassificacao.RetornaDescricao(1)
                Exit While
            Catch ex As Exception
                contador -= 1
                If contador = 0 Then
                    Throw
                Else
                    System.Threading.Thread.Sleep(5000)
                End If
            End Try
        End While
    End Sub

    ''' <summary>
    ''' The scheduler loop. Each pass runs two independent phases, each in its own Try so a failure
    ''' in the first does not skip the second. First it handles due device-communication agendas,
    ''' then due general tasks, and then it waits about 30 seconds. The helper objects created here
    ''' are reused for the whole life of the thread.
    ''' </summary>
    Private Sub GerenciadorTarefas()

        Dim sql As New System.Text.StringBuilder
        Dim DLLConsultas As New Consultas(DLLSessao)

        Dim DLLAgendaComunicacao As New AgendaComunicacao(DLLSessao)
        Dim DLLSeta As New AgendaTarefas(DLLSessao)

        ' The same rejects table is passed to every RecebeRegistros call made by this thread.
        Dim dtRejeitadosRecebimento As New Comum.DataTableRejeitados()
        Dim DLLImportar As New Clube.ImportacaoPessoas(DLLSessao)
        Dim DLLEquipamentos As New Equipamentos(DLLSessao)
        Dim stuEquipamento As New Equipamentos.stuEQUIPAMENTO

        Dim DLLEquipamentosDisponiveis As New ListaEquipamentosDisponiveis(DLLSessao)
        Dim DLLPessoasEnviar As New PessoasDigitais(DLLSessao)

        Dim stuAvisoComunicacao As New AgendaComunicacao.stuAVISOTAREFA
        Dim stuAvisoSeta As New AgendaTarefas.stuAVISOTAREFA
        ' atualizarExecucao is set to True here and again before each task, so every task that
        ' starts writes its last-execution record.
        Dim atualizarExecucao As Boolean = True
        ' A task is due when its hora lies between the previous pass and this one, so a pass longer
        ' than a minute does not skip it.
        Dim desde As String = Date.Now.ToString("HH:mm")

        Do
            ' agora is compared as text. Zero-padded HH:mm strings sort in time order; for
            ' example, 09:05 comes before 10:00.
            Dim agora As String = Date.Now.ToString("HH:mm")
            ' A current time earlier than desde means the clock passed midnight. For example,
            ' desde is 23:59 and agora is 00:00, so the window restarts at 00:00. A task set for
            ' 23:59 was already inside the previous pass's window, which ended at 23:59.
            If agora < desde Then desde = "00:00"
            ' The window includes both ends. Example: desde 08:00, agora 08:01, so hora 08:00 and
            ' 08:01 qualify and 08:02 does not. The text comparison needs hora to be zero-padded
            ' HH:mm: text such as 9:05 sorts after 10:00.
            Dim chegouHora As Func(Of Object, Boolean) = Function(hora) CStr(hora) >= desde AndAlso CStr(hora) <= agora
            Try
                ' The stop flag is checked at the start of each pass, before any database work.
                If fechando Then Exit Sub
                ' Only agendas returned for today are considered. The day and time rules below
                ' decide which of them are due.
                Dim dtAgendaComunicacao As DataTable = DLLAgendaComunicacao.RetornaComunicacoesAgendadas(Date.Now.Date)
                For dtC As Integer = 0 To dtAgendaComunicacao.Rows.Count - 1
                    Dim enviarTarefa As Boolean = False

                    Dim tipoComunicaoTarefa As Integer = CInt(dtAgendaComunicacao.Rows(dtC).Item("Tarefa"))
                    ' Tarefa 0 fires every day, 1 only on the weekday of the data column, and 2
                    ' only on its day of the month. Any other value never fires. Example: a
                    ' monthly agenda whose data falls on day 31 runs only in months that have a
                    ' day 31.
                    If tipoComunicaoTarefa = 0 Then ' Inicia diariamente
                        enviarTarefa = chegouHora(dtAgendaComunicacao.Rows(dtC).Item("hora"))
                    ElseIf tipoComunicaoTarefa = 1 Then ' Inicia semanalmente
                        If Date.Now.DayOfWeek = CDate(dtAgendaComunicacao.Rows(dtC).Item("data")).DayOfWeek Then
                            enviarTarefa = chegouHora(dtAgendaComunicacao.Rows(dtC).Item("hora"))
                        End If
                    ElseIf tipoComunicaoTarefa = 2 Then ' Inicia mensalmente
                        If Date.Now.Day = CDate(dtAgendaComunicacao.Rows(dtC).Item("data")).Day Then
                            enviarTarefa = chegouHora(dtAgendaComunicacao.Rows(dtC).Item("hora"))
                        End If
                    End If

                    ' A null ultima_execucao means the agenda never ran. Otherwise the due flag is
                    ' kept only when the last run was on another calendar day, compared as
                    ' dd/MM/yyyy text. This stops a second run on the same day when hora falls in
                    ' two overlapping windows.
                    If Not IsDBNull(dtAgendaComunicacao.Rows(dtC).Item("ultima_execucao")) Then
                        enviarTarefa = enviarTarefa And (CDate(dtAgendaComunicacao.Rows(dtC).Item("ultima_execucao")).ToString("dd/MM/yyyy") <> Date.Now.ToString("dd/MM/yyyy"))
                    End If

                    If enviarTarefa Then
                        ' The result starts as OK. Each failure below overwrites it, so the
                        ' recorded result is the last failure across all equipment and operations
                        ' of this agenda.
                        stuAvisoComunicacao.ID = CInt(dtAgendaComunicacao.Rows(dtC).Item("id"))
                        stuAvisoComunicacao.ResultadoExecucao = "OK"
                        stuAvisoComunicacao.UltimaAtualizacao = Now()

                        objCOMU = New ComunicacaoOffline(DLLSessao)
                        ' Both options count as on only when the stored text is exactly True.
                        Dim IgnorarBloqueados As Boolean = DLLSessao.LerConfig("EnviarReceber_IgnorarBloqueados") = "True"
                        Dim SomenteSemDigitais As Boolean = DLLSessao.LerConfig("EnviarReceber_SomenteSemDigitais") = "True"

                        GravaLog(DLLSessao.TraduzPalavra("Iniciando tarefa"))

                        sql.Length = 0
                        sql.Append("select e.id, e.descricao from equipamentos e, agenda_comunicacao_equips a ")
                        ' The agenda ID is an Integer converted with CInt, so the query receives
                        ' only digits.
                        sql.Append("where e.id = a.equipamento_id and a.agenda_id = " & stuAvisoComunicacao.ID.ToString)

                        Using dtEquipamentos As DataTable = DLLConsultas.RetornaTabela(sql.ToString)
                            For Each linha As DataRow In dtEquipamentos.Rows

                                Dim equipID As Integer = CInt(linha("id"))

                                GravaLog(DLLSessao.TraduzPalavra("Comunicacao agendada para equipamento") & ": " & linha("descricao").ToString)

                                ' An equipment record that is not found marks the result and moves
                                ' to the next equipment. The rest of the agenda still runs.
                                If Not DLLEquipamentos.LocalizarEquipamento(equipID, stuEquipamento) Then
                                    stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Equipamento não localizado")
                                    GravaLog(stuAvisoComunicacao.ResultadoExecucao)
                                    Continue For
                                End If

                                ' Each operation runs when its column is true and the equipment
                                ' type supports it. An unsupported type records a result instead
                                ' of failing.
                                If dtAgendaComunicacao.Rows(dtC).Item("enviar_data") Then
                                    GravaLog("- " & DLLSessao.TraduzPalavra("Enviando data e hora"))
                                    If DLLEquipamentosDisponiveis.PermiteEnvioDataHora(stuEquipamento.Tipo) Then
                                        Dim retorno As Comum.stuRESPOSTA_OFFLINE = objCOMU.EnviarDataHora(equipID)
                                        If retorno.ErroComunicacao Then
                                            stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Houve um erro na comunicacao") & ": " & retorno.MensagemErro
                                            GravaLog(DLLSessao.TraduzPalavra("Houve um erro na comunicacao"))
                                            GravaLog(retorno.MensagemErro)
                                        Else
                                            GravaLog(DLLSessao.TraduzPalavra("Concluido") & ".")
                                        End If
                                    Else
                                        stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Função não suportada por este equipamento")
                                        GravaLog(stuAvisoComunicacao.ResultadoExecucao)
                                    End If
                                End If

                                ' A half-second pause separates consecutive operations on the same
                                ' equipment, even when the previous operation was skipped.
                                System.Threading.Thread.Sleep(500)

                                If dtAgendaComunicacao.Rows(dtC).Item("enviar_pessoas") Then
                                    GravaLog("- " & DLLSessao.TraduzPalavra("Enviando lista de pessoas"))
                                    If DLLEquipamentosDisponiveis.PermiteEnvioListaAcesso(stuEquipamento.Tipo) Then
                                        ' The two configuration flags read above control which
                                        ' people are sent.
                                        Dim retorno As Comum.stuRESPOSTA_OFFLINE = objCOMU.EnviarPessoas(equipID, SomenteSemDigitais, IgnorarBloqueados)
                                        If retorno.ErroComunicacao Then
                                            stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Houve um erro na comunicacao") & ": " & retorno.MensagemErro
                                            GravaLog(DLLSessao.TraduzPalavra("Houve um erro na comunicacao"))
                                            GravaLog(retorno.MensagemErro)
                                        Else
                                            GravaLog(DLLSessao.TraduzPalavra("Concluido") & ".")
                                        End If
                                    Else
                                        stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Função não suportada por este equipamento")
                                        GravaLog(stuAvisoComunicacao.ResultadoExecucao)
                                    End If
                                End If

                                System.Threading.Thread.Sleep(500)

                                If dtAgendaComunicacao.Rows(dtC).Item("receber_registros") Then
                                    GravaLog("- " & DLLSessao.TraduzPalavra("Recebendo registros"))
                                    If DLLEquipamentosDisponiveis.PermiteRecebimentoRegistros(stuEquipamento.Tipo) Then
                                        ' Rejected records are collected through the same table
                                        ' for every equipment and agenda.
                                        Dim retorno As Comum.stuRESPOSTA_OFFLINE = objCOMU.RecebeRegistros(equipID, dtRejeitadosRecebimento)
                                        If retorno.ErroComunicacao Then
                                            stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Houve um erro na comunicacao") & ": " & retorno.MensagemErro
                                            GravaLog(DLLSessao.TraduzPalavra("Houve um erro na comunicacao"))
                                            GravaLog(retorno.MensagemErro)
                                        Else
                                            GravaLog(DLLSessao.TraduzPalavra("Concluido") & ".")
                                        End If
                                    Else
                                        stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Função não suportada por este equipamento")
                                        GravaLog(stuAvisoComunicacao.ResultadoExecucao)
                                    End If
                                End If

                                System.Threading.Thread.Sleep(500)

                                If dtAgendaComunicacao.Rows(dtC).Item("receber_digitais") Then
                                    GravaLog("- " & DLLSessao.TraduzPalavra("Recebendo biometrias"))
                                    If DLLEquipamentosDisponiveis.PermiteReceberDigitais(stuEquipamento.Tipo) Then
                                        ' ReceberBiometrias writes its own log lines. It never
                                        ' changes stuAvisoComunicacao, so a failure there leaves
                                        ' the agenda's result unchanged.
                                        ReceberBiometrias(equipID, dtAgendaComunicacao.Rows(dtC).Item("somente_digitais_novas"))
                                    Else
                                        stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Função não suportada por este equipamento")
                                        GravaLog(stuAvisoComunicacao.ResultadoExecucao)
                                    End If
                                End If

                                System.Threading.Thread.Sleep(500)

                                If dtAgendaComunicacao.Rows(dtC).Item("enviar_digitais") Then
                                    GravaLog("- " & DLLSessao.TraduzPalavra("Enviando biometrias"))
                                    If DLLEquipamentosDisponiveis.PermiteEnviarDigitais(stuEquipamento.Tipo) Then
                                        ' A digitais_tipo_acao of 0 erases every template on the
                                        ' device before sending, and the list is requested with
                                        ' its third argument False. Any other value skips the
                                        ' erase and passes True.
                                        Dim bolExclusaoTotal As Boolean = CByte(dtAgendaComunicacao.Rows(dtC).Item("digitais_tipo_acao")) = 0

                                        Dim tipoBiometia As ScannersDigitais.TiposBiometrias = DLLEquipamentos.RetornaTipoBiometria(equipID)
                                        Dim dtDigitais As DataTable = DLLPessoasEnviar.RetornaListaManutencaoDigitais(equipID, tipoBiometia, Not bolExclusaoTotal, CBool(dtAgendaComunicacao.Rows(dtC).Item("digitais_liberados")))
                                        ' When no erase is requested, this new response decides
                                        ' whether the send runs, so its ErroComunicacao must start
                                        ' False.
                                        Dim res As New stuRESPOSTA_OFFLINE

                                        If bolExclusaoTotal Then res = objCOMU.ApagarDigitaisTodas(equipID)
                                        If Not res.ErroComunicacao Then
                                            ' The list is filled row by row and sent in one call.
                                            ' Using disposes it right after the send.
                                            Using dtDigitaisEnviar As New DataTableListaDigitais
                                                dtDigitaisEnviar.minhaSESSAO = DLLSessao
                                                For Each l As DataRow In dtDigitais.Rows
                                                    dtDigitaisEnviar.IncluirLinha(l.Item("n_identificador").ToString,
                                                                                  l.Item("dedo_nome").ToString,
                                                                                  CBool(l.Item("master")),
                                                                                  CBool(l.Item("panico")),
                                                                                  l.Item("template_codigo").ToString,
                                                                                  tipoBiometia)
                                                Next
                                                res = objCOMU.EnviaDigitais(equipID, dtDigitaisEnviar)
                                            End Using
                                            If Not res.ErroComunicacao Then
                                                GravaLog(DLLSessao.TraduzPalavra("Concluido") & ".")
                                            Else
                                                stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Houve um erro na comunicacao") & ": " & res.MensagemErro
                                                GravaLog(DLLSessao.TraduzPalavra("Houve um erro na comunicacao"))
                                                GravaLog(res.MensagemErro)
                                            End If
                                        Else
                                            stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Houve um erro na comunicacao") & ": " & res.MensagemErro
                                            GravaLog(DLLSessao.TraduzPalavra("Houve um erro na comunicacao"))
                                            GravaLog(res.MensagemErro)
                                        End If
                                    Else
                                        stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Função não suportada por este equipamento")
                                        GravaLog(stuAvisoComunicacao.ResultadoExecucao)
                                    End If
                                End If
                            Next
                        End Using

                        ' The result is written once, after all equipment. Resetting ID to 0 tells
                        ' the Catch below that no agenda is in progress, so a later error is not
                        ' written over a result already saved.
                        DLLAgendaComunicacao.AtualizaUltimaExecucao(stuAvisoComunicacao)
                        stuAvisoComunicacao.ID = 0

                        ' The communication object is released and the field cleared before the
                        ' next due agenda creates its own.
                        objCOMU.Dispose()
                        objCOMU = Nothing
                        GravaLog(DLLSessao.TraduzPalavra("Fim da tarefa"))
                    End If
                Next

            Catch ex As Exception

                ' Any exception abandons the rest of this pass's communication agendas. If one was
                ' in progress, its error result is saved. The save is guarded so its own failure
                ' is only logged and cannot escape the phase.
                stuAvisoComunicacao.ResultadoExecucao = DLLSessao.TraduzPalavra("Houve um erro inesperado: " & ex.Message)
                Try
                    If stuAvisoComunicacao.ID <> 0 Then DLLAgendaComunicacao.AtualizaUltimaExecucao(stuAvisoComunicacao)
                Catch exAtualiza As Exception
                    GravaErro(exAtualiza)
                End Try
                GravaLog(DLLSessao.TraduzPalavra("Houve um erro inesperado"))
                GravaLog(DLLSessao.TraduzPalavra("Fim da tarefa"))
                GravaErro(ex)

            End Try

            ' The second phase has its own Try, so it still runs after the communication phase
            ' fails.
            Try
                ' The same day and time rules as above apply, here using tipo_momento and the same
                ' ultima_execucao check.
                Dim dtAgendaSeta As DataTable = DLLSeta.RetornaTarefasAgendadas(Date.Now.Date)

                For dtS As Integer = 0 To dtAgendaSeta.Rows.Count - 1
                    Dim enviarTarefa As Boolean = False

                    Dim tipoCriterioTarefa As Integer = CInt(dtAgendaSeta.Rows(dtS).Item("tipo_momento"))

                    If tipoCriterioTarefa = 0 Then ' Inicia diariamente
                        enviarTarefa = chegouHora(dtAgendaSeta.Rows(dtS).Item("hora"))
                    ElseIf tipoCriterioTarefa = 1 Then ' Inicia semanalmente
                        If Date.Now.DayOfWeek = CDate(dtAgendaSeta.Rows(dtS).Item("data")).DayOfWeek Then
                            enviarTarefa = chegouHora(dtAgendaSeta.Rows(dtS).Item("hora"))
                        End If
                    ElseIf tipoCriterioTarefa = 2 Then ' Inicia mensalmente
                        If Date.Now.Day = CDate(dtAgendaSeta.Rows(dtS).Item("data")).Day Then
                            enviarTarefa = chegouHora(dtAgendaSeta.Rows(dtS).Item("hora"))
                        End If
                    End If

                    If Not IsDBNull(dtAgendaSeta.Rows(dtS).Item("ultima_execucao")) Then
                        enviarTarefa = enviarTarefa And (CDate(dtAgendaSeta.Rows(dtS).Item("ultima_execucao")).ToString("dd/MM/yyyy") <> Date.Now.ToString("dd/MM/yyyy"))
                    End If

                    If enviarTarefa Then

                        atualizarExecucao = True

                        stuAvisoSeta.ID = CInt(dtAgendaSeta.Rows(dtS).Item("ID"))
                        stuAvisoSeta.ResultadoExecucao = "OK"
                        ' The task ID is stored before the task runs. This way a transfer started
                        ' by task types 1 or 4 reports its result to this agenda row when it
                        ' finishes.
                        _tarefaAgendadaID = stuAvisoSeta.ID
                        stuAvisoSeta.UltimaAtualizacao = Now()

                        GravaLog(DLLSessao.TraduzPalavra("Iniciando tarefa"))

                        ' tipo_tarefa selects the job: 0 imports people, 1 makes a backup with
                        ' optional remote upload, 2 cleans the database, 3 generates receivables,
                        ' 4 checks for updates, 5 sends email notices, 6 imports a punch file.
                        ' Other values only log the end and write the execution.
                        If CInt(dtAgendaSeta.Rows(dtS).Item("tipo_tarefa")) = 0 Then
                            ' Importar Pessoas
                            Dim retorno As String = ""

                            ' The file path comes from the ImpPesArquivo setting. A response not
                            ' listed below leaves retorno empty, and if it is not Ok the result is
                            ' the label followed by an empty message.
                            Dim resImportacao As Clube.ImportacaoPessoas.stuRESPOSTA_IMPORTACAO = DLLImportar.ImportarArquivo(DLLSessao.LerConfig("ImpPesArquivo"))
                            Select Case resImportacao.Resposta
                                Case Clube.ImportacaoPessoas.TipoResposta.ArquivoImportacaoNaoEncontrado
                                    retorno = DLLSessao.TraduzPalavra("Arquivo de importaçao nao encontrado.")
                                Case Clube.ImportacaoPessoas.TipoResposta.ErroAbrirArquivo
                                    retorno = DLLSessao.TraduzPalavra("Erro ao abrir arquivo de importação. Verifique se o usuário tem permissão de leitura ou se o arquivo está sendo usado por outro usuário.")
                                Case Clube.ImportacaoPessoas.TipoResposta.Cancelado
                                    retorno = DLLSessao.TraduzPalavra("A importação foi cancelada")
                                Case Clube.ImportacaoPessoas.TipoResposta.Ok
                                    retorno = DLLSessao.TraduzPalavra("Arquivo importado com êxito")
                            End Select

                            If resImportacao.Resposta <> Clube.ImportacaoPessoas.TipoResposta.Ok Then
                                stuAvisoSeta.ResultadoExecucao = DLLSessao.TraduzPalavra("Importar pessoas") & ": " & retorno
                            End If

                            GravaLog(DLLSessao.TraduzPalavra("Importar pessoas") & ": " & retorno)

                        ElseIf CInt(dtAgendaSeta.Rows(dtS).Item("tipo_tarefa")) = 1 Then
                            ' Fazer Backup
                            Dim arquivo As String
                            Dim retorno As String
                            Dim bolBackupRemoto As Boolean

                            ' The obs column holds the backup destination path. A null obs gives
                            ' an empty path.
                            If Not dtAgendaSeta.Rows(dtS).Item("obs") Is DBNull.Value Then
                                arquivo = dtAgendaSeta.Rows(dtS).Item("obs").ToString
                            Else
                                arquivo = ""
                            End If

                            ' An existing file is deleted so the backup writes a fresh one.
                            ' File.Exists returns False for an empty path, so nothing is deleted
                            ' then.
                            If IO.File.Exists(arquivo) Then
                                IO.File.Delete(arquivo)
                            End If

                            ' ExecutaBackup returns empty text on success and error text
                            ' otherwise. Later steps test only its length.
                            retorno = DLLSessao.ExecutaBackup(arquivo)

                            If retorno.Length = 0 Then
                                GravaLog(DLLSessao.TraduzPalavra("Backup gerado com êxito"))
                            Else
                                stuAvisoSeta.ResultadoExecucao = DLLSessao.TraduzPalavra("Erro ao gerar backup") & ": " & retorno
                                GravaLog(stuAvisoSeta.ResultadoExecucao)
                            End If

                            ' Verifica se é para enviar backup para o servidor
                            bolBackupRemoto = (retorno.Length = 0 AndAlso (DLLSessao.LerConfig("HabilitaBacRemoto") = "True" AndAlso CBool(dtAgendaSeta.Rows(dtS).Item("backup_remoto"))))

                            If bolBackupRemoto Then
                                GravaLog(DLLSessao.TraduzPalavra("Inicia backup remoto"))

                                Dim cnpj As String = String.Empty
                                Dim servicoId As Integer = 0
                                Dim extensao As String = String.Empty
                                Dim usuarioFTP As String = String.Empty
                                Dim senhaFTP As String = String.Empty

                                ' cnpj comes from the company with ID 1. It stays empty when there
                                ' is no such row.
                                Using dtEmpresa As DataTable = DLLConsultas.RetornaTabela($"select cnpj from empresas where id = 1", 0)
                                    If dtEmpresa.Rows.Count > 0 Then
                                        cnpj = dtEmpresa.Rows(0)("cnpj").ToString()
                                    End If
                                End Using

                                ' The Ok branch relies on this call to supply servicoId, extensao
                                ' and the FTP credentials, which are otherwise only initialised
                                ' empty.
                                Dim resultado As ServicosOnline.ResultadoVerificacaoBackupRemoto = servico_online.VerificaBackupRemoto(cnpj, servico_id_upload, servicoId, extensao, usuarioFTP, senhaFTP)

                                ' Each failure result sets retorno to a message. Ok leaves retorno
                                ' empty, since the local backup succeeded, so no error is
                                ' recorded. A result not listed here also leaves it empty and
                                ' starts no upload.
                                Select Case resultado
                                    Case ServicosOnline.ResultadoVerificacaoBackupRemoto.FalhaAutenticacao
                                        retorno = DLLSessao.TraduzPalavra("Houve uma falha na autenticação com o servidor.")
                                    Case ServicosOnline.ResultadoVerificacaoBackupRemoto.NaoExisteContrato
                                        retorno = DLLSessao.TraduzPalavra("O sistema não conseguiu localizar o contrato do serviço para a empresa. Entre em contato com seu revendedor para maiores informações.")
                                    Case ServicosOnline.ResultadoVerificacaoBackupRemoto.ServicoDesconhecido
                                        retorno = DLLSessao.TraduzPalavra("Não foi possível consultar o estado do serviço. Verifique sua conexão com a internet.")
                                    Case ServicosOnline.ResultadoVerificacaoBackupRemoto.SemConfiguracaoFTP
                                        retorno = DLLSessao.TraduzPalavra("Não foi possível localizar as configurações do servidor FTP.")
                                    Case ServicosOnline.ResultadoVerificacaoBackupRemoto.VencimentoContrato
                                        retorno = DLLSessao.TraduzPalavra("A validade do contrato do serviço para a empresa foi excedida. Entre em contato com seu revendedor para maiores informações.")
                                    Case ServicosOnline.ResultadoVerificacaoBackupRemoto.Ok
                                        ' Inicia o backup remoto
                                        inicio_upload = Now()

                                        ' The file name after the last backslash is appended to
                                        ' extensao. For example, C:\bk\db.bak appends db.bak. A
                                        ' path with no backslash, or with one only at position 0,
                                        ' leaves extensao unchanged.
                                        If arquivo.LastIndexOf("\"c) > 0 Then
                                            extensao = extensao & arquivo.Substring(arquivo.LastIndexOf("\"c) + 1)
                                        End If

                                        Dim acaoSemEspaco As Download.TipoAcaoLmiteEsgotado
                                        Dim acaoArquivoExiste As Download.TipoAcaoArquivoExiste

                                        ' A setting of exactly 1 deletes old files automatically
                                        ' when the space limit is reached; anything else cancels.
                                        ' For an existing remote file, 1 overwrites and anything
                                        ' else renames.
                                        If DLLSessao.LerConfig("BacRemotoSemEspaco") = "1" Then
                                            acaoSemEspaco = Download.TipoAcaoLmiteEsgotado.ApagarAutomaticamente
                                        Else
                                            acaoSemEspaco = Download.TipoAcaoLmiteEsgotado.Cancelar
                                        End If

                                        If DLLSessao.LerConfig("BacRemotoArquivoExiste") = "1" Then
                                            acaoArquivoExiste = Download.TipoAcaoArquivoExiste.Sobrescrever
                                        Else
                                            acaoArquivoExiste = Download.TipoAcaoArquivoExiste.Renomear
                                        End If

                                        objDOWNLOAD.InformaCredenciais = New System.Net.NetworkCredential(usuarioFTP, senhaFTP)
                                        ' The upload's outcome arrives in TerminouTodoUpload,
                                        ' which writes its own result for the agenda row in
                                        ' _tarefaAgendadaID. This task also writes that row when
                                        ' it ends below.
                                        objDOWNLOAD.IniciaUpload(extensao, arquivo, servicoId, acaoSemEspaco, acaoArquivoExiste)
                                End Select

                                If retorno.Length > 0 Then
                                    stuAvisoSeta.ResultadoExecucao = DLLSessao.TraduzPalavra("Backup remoto com erro") & ": " & retorno
                                    GravaLog(stuAvisoSeta.ResultadoExecucao)
                                End If
                            End If

                            ' Any local or remote failure sets BackupErro to True. Nothing in this
                            ' method sets it back.
                            If retorno.Length > 0 Then
                                DLLSessao.SalvarConfig("BackupErro", "True")
                            End If

                        ElseIf CInt(dtAgendaSeta.Rows(dtS).Item("tipo_tarefa")) = 2 Then
                            ' Executar Limpeza Banco
                            Dim DLLLimpeza As New LimpezaBanco(DLLSessao)
                            ' ExecutaLimpeza returns empty text on success and an error message
                            ' otherwise.
                            Dim resultadoLimpeza As String = DLLLimpeza.ExecutaLimpeza

                            If resultadoLimpeza.Length = 0 Then
                                GravaLog(DLLSessao.TraduzPalavra("Limpeza concluída com êxito"))
                            Else
                                stuAvisoSeta.ResultadoExecucao = DLLSessao.TraduzPalavra("Erro ao executar limpeza do banco de dados") & ": " & resultadoLimpeza
                                GravaLog(stuAvisoSeta.ResultadoExecucao)
                            End If

                        ElseIf CInt(dtAgendaSeta.Rows(dtS).Item("tipo_tarefa")) = 3 Then

                            'gerar contas a receber
                            Dim DllContasAReceber As New ContasReceber(DLLSessao)
                            ' Exceptions from GerarContas are caught here, so they become this
                            ' task's result instead of ending the rest of the phase.
                            Try
                                DllContasAReceber.GerarContas()
                                GravaLog(DLLSessao.TraduzPalavra("Geração de Contas a Receber concluída com êxito."))
                            Catch ex As Exception
                                stuAvisoSeta.ResultadoExecucao = ex.Message
                                GravaLog(stuAvisoSeta.ResultadoExecucao)
                            End Try

                        ElseIf CInt(dtAgendaSeta.Rows(dtS).Item("tipo_tarefa")) = 4 Then
                            ' Verifica se existe atualizacao disponivel
                            If DLLSessao.LerConfig("HabilitaAtAuto") = "True" Then
                                GravaLog(DLLSessao.TraduzPalavra("Inicia atualização automática"))

                                Dim cnpj As String = String.Empty
                                Dim retorno As String = String.Empty
                                Dim caminho As String = String.Empty

                                ' The version is read from the main executable in the service
                                ' folder. GetVersionInfo throws when the file is missing, and the
                                ' phase Catch below handles that. The major, minor and build parts
                                ' are passed to the online service before the check.
                                Dim fv As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(My.Application.Info.DirectoryPath & "\ClubeNet.exe")

                                ' Unlike the backup lookup, this takes the cnpj of the lowest
                                ' company ID present, and leaves it empty when the table has no
                                ' rows.
                                Using dtEmpresa As DataTable = DLLConsultas.RetornaTabela($"select cnpj from empresas order by id", 1)
                                    If dtEmpresa.Rows.Count > 0 Then
                                        cnpj = dtEmpresa.Rows(0)("cnpj").ToString()
                                    End If
                                End Using
                                servico_online.InformaVersao(fv.ProductMajorPart.ToString, fv.ProductMinorPart.ToString, fv.ProductBuildPart.ToString)

                                ' The Ok branch uses versao_download and caminho as supplied by
                                ' this call.
                                Dim resultado As ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica = servico_online.VerificaAtualizacaoAutomatica(cnpj, servico_id_download, versao_download, caminho)

                                Select Case resultado
                                    Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.FalhaAutenticacao
                                        retorno = DLLSessao.TraduzPalavra("Houve uma falha na autenticação com o servidor.")
                                    Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.ServicoDesconhecido
                                        retorno = DLLSessao.TraduzPalavra("Não foi possível consultar o estado do serviço. Verifique sua conexão com a internet.")
                                    Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.NaoExisteContrato
                                        retorno = DLLSessao.TraduzPalavra("O sistema não conseguiu localizar o contrato do serviço para a empresa. Entre em contato com seu revendedor para maiores informações.")
                                    Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.VencimentoContrato
                                        retorno = DLLSessao.TraduzPalavra("A validade do contrato do serviço para a empresa foi excedida. Entre em contato com seu revendedor para maiores informações.")
                                    Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.NENHUMA_ATUALIZACAO_DISPONIVEL
                                        retorno = DLLSessao.TraduzPalavra("Você já possui a última versão do sistema.")
                                    Case ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.Ok
                                        retorno = ""
                                        ' The installer goes to an Atualizacoes folder under the
                                        ' service folder, which is created when missing. The file
                                        ' name is the fixed prefix, versao_download and .exe.
                                        ' TerminouTodoDownload later saves this path.
                                        inicio_download = Now()
                                        caminho_download = My.Application.Info.DirectoryPath & "\Atualizacoes\"

                                        If Not IO.Directory.Exists(caminho_download) Then
                                            IO.Directory.CreateDirectory(caminho_download)
                                        End If

                                        caminho_download = caminho_download & "at-clubeNet_" & versao_download & ".exe"
                                        objDOWNLOAD.IniciaDownload(caminho, caminho_download)
                                        Exit Select
                                End Select

                                ' No available update is logged but not recorded as a failure. Ok
                                ' leaves retorno empty, so nothing is logged here and the handler
                                ' reports the outcome.
                                If Not String.IsNullOrEmpty(retorno) Then
                                    If (resultado <> ServicosOnline.ResultadoVerificacaoAtualizacaoAutomatica.NENHUMA_ATUALIZACAO_DISPONIVEL) Then
                                        stuAvisoSeta.ResultadoExecucao = DLLSessao.TraduzPalavra("Retorno") & ": " & retorno
                                    End If
                                    GravaLog(DLLSessao.TraduzPalavra("Retorno") & ": " & retorno)
                                End If

                                GravaLog(DLLSessao.TraduzPalavra("Fim atualização automática."))
                            End If
                        ElseIf CInt(dtAgendaSeta.Rows(dtS).Item("tipo_tarefa")) = 5 Then
                            'Envio de email COM aviso de Aniversário e aviso de Vencimento
                            'dtAgendaSeta.Rows(dtS).Item("obs") está como uma string de configuracao, separada por ";" como um CSV
                            Dim aviso As Clube.AvisosEmail = New Clube.AvisosEmail(DLLSessao)
                            ' contador is passed with the settings parsed from obs. The log line
                            ' shows the value it holds after the call.
                            Dim contador As Integer = 0
                            GravaLog(DLLSessao.TraduzPalavra("Iniciou envio de avisos por email"))
                            If (Not aviso.EnviaAvisosEmail(aviso.StringToConfigs(dtAgendaSeta.Rows(dtS).Item("obs").ToString), contador)) Then
                                stuAvisoSeta.ResultadoExecucao = DLLSessao.TraduzPalavra("Não foi possível enviar avisos por email")
                                GravaLog(stuAvisoSeta.ResultadoExecucao)
                            Else
                                GravaLog(String.Format(DLLSessao.TraduzPalavra("Enviados") & " {0} " & DLLSessao.TraduzPalavra("emails"), contador))
                            End If
                        ElseIf CInt(dtAgendaSeta.Rows(dtS).Item("tipo_tarefa")) = 6 Then
                            Dim dllImportacao As Clube.ArquivoImportacao = New Clube.ArquivoImportacao(DLLSessao)
                            Dim msgErro As String = String.Empty
                            GravaLog(DLLSessao.TraduzPalavra("Inicia recebimento de arquivo de batidas"))

                            Dim rename As Boolean
                            ' TryParse leaves rename False when the setting is missing or is not
                            ' True or False in any letter case.
                            Boolean.TryParse(DLLSessao.LerConfig("ImpRegRenomear"), rename)

                            ' obs holds the path of the file to import.
                            Dim resposta As Clube.ArquivoImportacao.stuRESPOSTA_IMPORTACAO = dllImportacao.ImportarArquivo(dtAgendaSeta.Rows(dtS).Item("obs").ToString, rename)
                            Select Case resposta.Resposta
                                ' Ok leaves msgErro empty. Case Else gives any unlisted response a
                                ' generic error message.
                                Case Clube.ArquivoImportacao.TipoResposta.Ok 'Sem erro, não tem nada para fazer
                                Case Clube.ArquivoImportacao.TipoResposta.ArquivoImportacaoNaoEncontrado
                                    msgErro = DLLSessao.TraduzPalavra("Arquivo de importação não encontrado")
                                Case Clube.ArquivoImportacao.TipoResposta.ErroAbrirArquivo
                                    msgErro = DLLSessao.TraduzPalavra("Erro ao abrir arquivo de importação") & ". " & DLLSessao.TraduzPalavra("Verifique se o usuário tem permissão de leitura") & " " & DLLSessao.TraduzPalavra("ou se o arquivo está sendo usado por outro usuário")
                                Case Clube.ArquivoImportacao.TipoResposta.FicheiroSemConfiguracao
                                    msgErro = DLLSessao.TraduzPalavra("O layout para importação do arquivo não foi configurado corretamente") & ". " & _
                                        DLLSessao.TraduzPalavra("Verifique-o antes de iniciar a importação do arquivo")
                                Case Clube.ArquivoImportacao.TipoResposta.SemEquipamentosCadastrados
                                    msgErro = DLLSessao.TraduzPalavra("O cadastro de equipamentos está vazio") & ". " & _
                                        DLLSessao.TraduzPalavra("É necessário cadastrar equipamentos antes de importar os dados")
                                Case Else
                                    msgErro = DLLSessao.TraduzPalavra("Houve um erro inesperado durante a importação de dados")
                            End Select

                            If Not String.IsNullOrEmpty(msgErro) Then
                                stuAvisoSeta.ResultadoExecucao = DLLSessao.TraduzPalavra("Retorno") & ": " & msgErro
                                GravaLog(stuAvisoSeta.ResultadoExecucao)
                            End If
                            GravaLog(DLLSessao.TraduzPalavra("Fim recebimento de arquivo de batidas"))
                        End If

                        If (CInt(dtAgendaSeta.Rows(dtS).Item("tipo_tarefa")) <> 4) Then ' Caso seja uma tarefa de verificação de atualização o fim da tarefa é feito ao
                            ' final do download em objDOWNLOAD.TerminouTodoDownload
                            GravaLog(DLLSessao.TraduzPalavra("Fim da tarefa"))
                        End If

                        ' The result and last execution are written, then ID is reset to 0 so the
                        ' Catch below does not write again for a task already recorded.
                        If atualizarExecucao Then DLLSeta.AtualizaUltimaExecucao(stuAvisoSeta)
                        stuAvisoSeta.ID = 0
                    End If
                Next

                ' The table is released only when the loop completes; an exception skips this
                ' line.
                dtAgendaSeta.Dispose()

            Catch ex As Exception
                ' Any exception abandons the remaining tasks of this pass. A task in progress gets
                ' the error as its result, and a failure of that save is only logged.
                stuAvisoSeta.ResultadoExecucao = DLLSessao.TraduzPalavra("Houve um erro inesperado") & ": " & ex.Message
                Try
                    If stuAvisoSeta.ID <> 0 Then DLLSeta.AtualizaUltimaExecucao(stuAvisoSeta)
                Catch exAtualiza As Exception
                    GravaErro(exAtualiza)
                End Try
                GravaLog(DLLSessao.TraduzPalavra("Houve um erro inesperado"))
                GravaLog(DLLSessao.TraduzPalavra("Fim da tarefa"))
                GravaErro(ex)
            End Try

            ' The next window starts at this pass's starting minute. Example: a pass starts at
            ' 08:00 and a backup takes 3 minutes; the next pass then checks 08:00 to about 08:03,
            ' so no minute is skipped.
            desde = agora

            ' Segura o processo por 30 segundos
            For t As Integer = 1 To 30
                ' The wait is split into one-second steps so that, once the pass is idle, OnStop's
                ' Join waits about one second at most.
                System.Threading.Thread.Sleep(1000)
                If fechando Then Exit Sub
            Next
        Loop

    End Sub

    ''' <summary>
    ''' Device messages are logged with a fixed prefix on whichever thread raises the event.
    ''' </summary>
    Private Sub objCOMU_MensagemEquipamento(ByVal Texto As String) Handles objCOMU.MensagemEquipamento
        GravaLog("Msg.Equip: " & Texto)
    End Sub

    ''' <summary>
    ''' Builds a fresh result for the agenda row in _tarefaAgendadaID and maps the download response
    ''' to a message. It stores the version and path on Ok, saves a remote log and writes the
    ''' result. If the remote log fails, msgerro is replaced by that failure text, which then
    ''' becomes the result even after a good download. An unlisted response leaves msgerro empty, so
    ''' nothing is logged and the result is an empty text.
    ''' </summary>
    Private Sub objDOWNLOAD_TerminouTodoDownload(ByVal e As Download.RespostaDownloadArquivo) Handles objDOWNLOAD.TerminouTodoDownload
        Dim DLLSeta As AgendaTarefas = New AgendaTarefas(DLLSessao)
        Dim stuAvisoSeta As AgendaTarefas.stuAVISOTAREFA = New AgendaTarefas.stuAVISOTAREFA
        Dim msgerro As String = String.Empty
        Dim res As ServicosOnline.ResultadoSalvarLogRemoto
        stuAvisoSeta.Lido = False
        stuAvisoSeta.ResultadoExecucao = "OK"
        stuAvisoSeta.ID = _tarefaAgendadaID
        stuAvisoSeta.UltimaAtualizacao = Now()

        Select Case e
            Case Download.RespostaDownloadArquivo.FalhaConectarServidor
                msgerro = DLLSessao.TraduzPalavra("Atualização automática - Falha ao conectar servidor")
            Case Download.RespostaDownloadArquivo.CanceladoUsuario
                msgerro = DLLSessao.TraduzPalavra("Atualização automática - Cancelada pelo usuário")
            Case Download.RespostaDownloadArquivo.ErroExecutar
                msgerro = DLLSessao.TraduzPalavra("Atualização automática - Erro ao executar")
                GravaErro(objDOWNLOAD.UltimoErro)
            Case Download.RespostaDownloadArquivo.Ok ' Sucesso ao baixar o arquivo
                msgerro = DLLSessao.TraduzPalavra("Atualização automática - OK")
                ' The version and installer path of the last good download are kept in the session
                ' configuration.
                DLLSessao.SalvarConfig("UltVersaoBaixada", versao_download)
                DLLSessao.SalvarConfig("UltCaminhoVersaoBaixada", caminho_download)
            Case Download.RespostaDownloadArquivo.ArquivoJaBaixado
                msgerro = DLLSessao.TraduzPalavra("Atualização automática - Atualização já baixada")
        End Select

        If Not String.IsNullOrEmpty(msgerro) Then
            GravaLog(msgerro)
            res = servico_online.SalvarLog(servico_id_download, inicio_download, Now(), msgerro, ServicosOnline.TipoServicoOnline.AtualizacaoAutomatica)
            Select Case res
                Case ServicosOnline.ResultadoSalvarLogRemoto.FalhaAutenticacao
                    msgerro = DLLSessao.TraduzPalavra("Não foi possível salvar o log remoto da utilização do serviço devido à um erro na autenticação com o servidor.")
                    GravaErro(New Exception(msgerro))
                Case ServicosOnline.ResultadoSalvarLogRemoto.FalhaConexao
                    msgerro = DLLSessao.TraduzPalavra("Não foi possível conectar ao servidor para salvar o log remoto da utilização do serviço. Verifique sua conexão com a internet.")
                    GravaErro(New Exception(msgerro))
            End Select
        End If

        ' The comparison uses the same translated text, so only an OK download whose remote log
        ' also succeeded keeps the result OK.
        If msgerro <> DLLSessao.TraduzPalavra("Atualização automática - OK") Then
            stuAvisoSeta.ResultadoExecucao = msgerro
        End If

        DLLSeta.AtualizaUltimaExecucao(stuAvisoSeta)

        GravaLog(DLLSessao.TraduzPalavra("Fim da tarefa (Atualização automática)"))
    End Sub

    ''' <summary>
    ''' erro starts True and only an Ok upload clears it. A failure sets BackupErro and records the
    ''' message, which may have been replaced by a remote-log failure text. After an Ok upload the
    ''' result stays OK even if the remote log fails. An unlisted response counts as an error with
    ''' an empty message.
    ''' </summary>
    Private Sub objDOWNLOAD_TerminouTodoUpload(ByVal e As Download.RespostaUploadArquivo) Handles objDOWNLOAD.TerminouTodoUpload
        Dim erro As Boolean = False
        Dim msgerro As String = String.Empty
        erro = True
        Dim DLLSeta As AgendaTarefas = New AgendaTarefas(DLLSessao)
        Dim stuAvisoSeta As AgendaTarefas.stuAVISOTAREFA = New AgendaTarefas.stuAVISOTAREFA
        Dim localHtml As String = String.Empty
        stuAvisoSeta.Lido = False
        stuAvisoSeta.ResultadoExecucao = "OK"
        stuAvisoSeta.ID = _tarefaAgendadaID
        stuAvisoSeta.UltimaAtualizacao = Now()

        Select Case e
            Case Download.RespostaUploadArquivo.Ok
                msgerro = DLLSessao.TraduzPalavra("Backup Remoto - OK")
                erro = False
            Case Download.RespostaUploadArquivo.CanceladoUsuario
                msgerro = DLLSessao.TraduzPalavra("Backup Remoto - Cancelado pelo usuário")
            Case Download.RespostaUploadArquivo.ArquivoLocalInvalido
                msgerro = DLLSessao.TraduzPalavra("Backup Remoto - Arquivo Local Inválido")
            Case Download.RespostaUploadArquivo.LimiteEsgotado
                msgerro = DLLSessao.TraduzPalavra("Backup Remoto - Limite Esgotado")
            Case Download.RespostaUploadArquivo.FalhaApagarArquivosAntigos
                msgerro = DLLSessao.TraduzPalavra("Backup Remoto - Falha Apagar Arquivos Antigos")
            Case Download.RespostaUploadArquivo.FalhaConectarServidor
                msgerro = DLLSessao.TraduzPalavra("Backup Remoto - Falha Conectar Servidor")
            Case Download.RespostaUploadArquivo.ErroExecutar
                msgerro = DLLSessao.TraduzPalavra("Backup Remoto - Erro ao executar")
                GravaErro(objDOWNLOAD.UltimoErro)
        End Select
        GravaLog(msgerro)
        Select Case servico_online.SalvarLog(servico_id_upload, inicio_upload, Now(), msgerro, ServicosOnline.TipoServicoOnline.BackupRemoto)
            Case ServicosOnline.ResultadoSalvarLogRemoto.FalhaAutenticacao
                msgerro = DLLSessao.TraduzPalavra("Não foi possível salvar o log remoto da utilização do serviço devido à um erro na autenticação com o servidor.")
                GravaErro(New Exception(msgerro))
            Case ServicosOnline.ResultadoSalvarLogRemoto.FalhaConexao
                msgerro = DLLSessao.TraduzPalavra("Não foi possível conectar ao servidor para salvar o log remoto da utilização do serviço. Verifique sua conexão com a internet.")
                GravaErro(New Exception(msgerro))
        End Select

        If erro Then
            DLLSessao.SalvarConfig("BackupErro", "True")
            stuAvisoSeta.ResultadoExecucao = msgerro
        End If
        DLLSeta.AtualizaUltimaExecucao(stuAvisoSeta)
    End Sub

    ''' <summary>
    ''' Works only for equipment that is found and whose type uses digital data. It reads the
    ''' device's template list and, when somenteNovas is set, drops entries already stored. The rest
    ''' go to RecebeDigitais. It uses objCOMU, so it depends on the communication task that calls
    ''' it. Its log texts are not translated.
    ''' </summary>
    Private Sub ReceberBiometrias(ByVal equipamentoId As Integer, ByVal somenteNovas As Boolean)
        Dim DLLEquipamento As New Equipamentos(DLLSessao)
        Dim stuEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim dtDigitaisRecebeu As New DataTableListaDigitais With {.minhaSESSAO = DLLSessao}
        Dim DLLEquipsPermitidos As New ListaEquipamentosDisponiveis(DLLSessao)
        Dim dtDigitaisFiltrou As New DataTableListaDigitais With {.minhaSESSAO = DLLSessao}
        Dim DLLPessoasDigitais As New PessoasDigitais(DLLSessao)
        Dim dtDigitaisCadastrados As New DataTable
        Dim DLLConsultas As New Consultas(DLLSessao)
        Dim retorno As New stuRESPOSTA_OFFLINE

        If DLLEquipamento.LocalizarEquipamento(equipamentoId, stuEquipamento) AndAlso DLLEquipsPermitidos.UsaDigital(stuEquipamento.Tipo) Then
            Dim tipoBiometia As ScannersDigitais.TiposBiometrias = DLLEquipamento.RetornaTipoBiometria(equipamentoId)
            retorno = objCOMU.RecebeListaDigitais(equipamentoId, dtDigitaisRecebeu)

            If retorno.ErroComunicacao Then
                GravaLog("Houve um erro na comunicacao")
                GravaLog(retorno.MensagemErro)
            Else
                If somenteNovas Then
                    ' The stored templates get a key of n_identificador and dedo_nome so that
                    ' Rows.Find can look up one entry.
                    dtDigitaisCadastrados = DLLPessoasDigitais.RetornaListaManutencaoDigitais(equipamentoId, tipoBiometia, False, False)
                    dtDigitaisCadastrados.PrimaryKey = {dtDigitaisCadastrados.Columns("n_identificador"), dtDigitaisCadastrados.Columns("dedo_nome")}
                End If

                For Each L As DataRow In dtDigitaisRecebeu.Rows

                    Dim bolInserir As Boolean = True
                    If somenteNovas Then
                        ' For the Digital type, a person who also has a Face biometric stored is
                        ' compared by count. Example: two stored and two received for that
                        ' identifier, so the row is skipped; one stored and two received, so it is
                        ' kept. Other people are looked up by identifier and finger.
                        If tipoBiometia = ScannersDigitais.TiposBiometrias.Digital Then
                            If DLLConsultas.TemRegistros("select id from pessoas_digitais where matricula_digital = '" & L("n_identificador").ToString.Replace("'", "''") & "' and tipo_biometria = " & ScannersDigitais.TiposBiometrias.Face, 1) Then
                                ' A RowFilter changes only DefaultView. The Rows collection being
                                ' iterated keeps all received rows.
                                dtDigitaisCadastrados.DefaultView.RowFilter = "n_identificador = '" & L("n_identificador").ToString & "'"
                                dtDigitaisRecebeu.DefaultView.RowFilter = "n_identificador = '" & L("n_identificador").ToString & "'"
                                If dtDigitaisCadastrados.DefaultView.Count = dtDigitaisRecebeu.DefaultView.Count Then
                                    bolInserir = False
                                End If
                            Else
                                If Not dtDigitaisCadastrados.Rows.Find({L("n_identificador"), L("dedo")}) Is Nothing Then
                                    bolInserir = False
                                End If
                            End If
                            dtDigitaisCadastrados.DefaultView.RowFilter = ""
                        ElseIf tipoBiometia = ScannersDigitais.TiposBiometrias.Face Then
                            bolInserir = True
                        Else
                            If Not dtDigitaisCadastrados.Rows.Find({L("n_identificador"), L("dedo")}) Is Nothing Then
                                bolInserir = False
                            End If
                        End If
                    End If

                    ' ItemArray copies values by position. Both tables are DataTableListaDigitais,
                    ' so their column layouts match.
                    If bolInserir Then dtDigitaisFiltrou.Rows.Add(L.ItemArray)
                Next
                retorno = objCOMU.RecebeDigitais(equipamentoId, dtDigitaisFiltrou)
                If retorno.ErroComunicacao Then
                    GravaLog("Houve um erro na comunicacao")
                    GravaLog(retorno.MensagemErro)
                Else
                    GravaLog("Concluido.")
                End If
            End If
        End If

        ' When somenteNovas is off, dtDigitaisCadastrados is still the empty table created above,
        ' so disposing it is harmless.
        dtDigitaisRecebeu.Dispose()
        dtDigitaisCadastrados.Dispose()
        dtDigitaisFiltrou.Dispose()
    End Sub

End Class
