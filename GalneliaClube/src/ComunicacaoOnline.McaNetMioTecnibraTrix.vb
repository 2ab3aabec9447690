' Handles events from several access-control device families and exposes the service's device
' operations. All of them share two collections, lstEQUIPAMENTOS and arrCONFIGS, addressed with
' the same index, so a device found at position idx in the list has its runtime state in
' arrCONFIGS(idx). A connection change looks up that index, records Conectado, and runs the
' process configured for connecting or disconnecting through Processos. An online access record is
' logged, turned into a reply by ProcessaAcessoOnline and sent back to the device. Turnstile turns
' go to GravaGiro, and offline records are passed to ComunicacaoOffline.ProcessaRegistrosOffline.
Imports System.ServiceModel
Imports System.Threading
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.DigiconMcaNet
Imports Galnelia.Comum.CommboxMIO
Imports System.Text
Imports Galnelia.Comum

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

#Region "EVENTOS"

    ''' <summary>
    ''' Handles a connection change from the MCA-net link. It logs the change, marks the device in
    ''' arrCONFIGS, then runs the device's connected or disconnected process. Any failure raises
    ''' GerouException and restarts the online service.
    ''' </summary>
    Private Sub objMCANET_MudouEstadoOnline(ByVal conectado As Boolean, ByVal equipamentoId As Integer) Handles objMCANET.MudouEstadoOnline
        Try
            ' Starts at the list count as a not-found marker. If no ID matches, idx stays at
            ' Count, and the arrCONFIGS.Length check below ends the handler. For example, with 3
            ' devices and 3 configs, an unknown ID leaves idx = 3, and 3 >= 3 returns.
            Dim idx As Integer = lstEQUIPAMENTOS.Count
            Dim i As Integer

            Dim status As String
            If conectado Then
                status = " - " & minhaSESSAO.TraduzPalavra("Conectado")
            Else
                status = " - " & minhaSESSAO.TraduzPalavra("Desconectado")
            End If

            ' Logged before the lookup, so changes from IDs that are not in the list are still
            ' recorded. The "000" format pads to at least three digits: ID 7 gives "007" and ID
            ' 1234 stays "1234".
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema, equipamentoId.ToString("000") & status)

            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = equipamentoId Then
                    idx = i
                    Exit For
                End If
            Next

            ' Guards both the not-found case and a config array shorter than the device list.
            If idx >= arrCONFIGS.Length Then Return

            ' The flag is stored before any process runs, so a process started below already sees
            ' the new state.
            arrCONFIGS(idx).Conectado = conectado

            Dim objPRC As New Processos(minhaSESSAO)

            ' A process ID of 0 means no process is configured for that transition, so nothing
            ' runs.
            If arrCONFIGS(idx).Conectado Then
                If lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                    objPRC.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me)
                End If
            End If

            If Not arrCONFIGS(idx).Conectado Then
                If lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                    objPRC.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me)
                End If
            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Answers one online access request from an MCA-net device. The reply starts as a denial ("Sem
    ''' resposta / Tente novamente", time 3). If ProcessaAcessoOnline throws, the device still
    ''' receives that denial. The send is in its own Try, so it runs even after the first block
    ''' failed. Each failure raises GerouException and restarts the service.
    ''' </summary>
    Private Sub objMCANET_RecebeuRegistroOnline(ByVal registro As DigiconMcaNet.DadosAcessoOnline) Handles objMCANET.RecebeuRegistroOnline
        Dim resposta As New stuRESPOSTA_ONLINE
        resposta.Liberacao = TiposRespostaOnline.NaoLibera
        resposta.Mensagem = modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True)) & modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente"))
        resposta.TempoMensagem = 3

        ' The raw record is saved first, so it is kept even if processing below fails. The sentido
        ' is passed as a Boolean that is True only for Saida.
        Try
            'Salva o registro na tabela de "registros origem"
            log_comu.SalvarLinha(registro.Matricula.ToString, Now.Date, Now.ToString("HH:mm"), "", False, 0, False,
                                 registro.Sentido = TiposRegistroAcesso.Saida, False, registro.EquipamentoDados.ID, 0, registro.Periferico,
                                 "")

            ' Replaces the whole default reply with the computed one, including its release type,
            ' message and display time.
            resposta = ProcessaAcessoOnline(registro.Matricula.ToString,
                                           registro.EquipamentoDados.ID, registro.Sentido = TiposRegistroAcesso.Saida,
                                           255, False, Date.MinValue, registro.Periferico, False, registro.Urna)

            ' A computed time of 0 is replaced by the same 3 used for the default reply.
            If resposta.TempoMensagem = 0 Then resposta.TempoMensagem = 3
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

        Try
            ' The reply is addressed with the device's Codigo rather than its ID, together with
            ' the reader, peripheral and badge number from the original record.
            objMCANET.ResponderAcessoOnline(resposta, registro.EquipamentoDados.Codigo,
                                            registro.LeitoraId, registro.Periferico, registro.Matricula.ToString)

            ' Logs the sent reply as the ID padded to five digits, the release value as its
            ' integer, and the message. For example, device 12 gives a line starting "00012 ".
            log_comu.SalvarLinha(TipoPacoteRegistro.Enviados, registro.EquipamentoDados.ID.ToString("00000") & " " &
                                 CInt(resposta.Liberacao).ToString & " " & resposta.Mensagem)
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Logs an MCA-net turnstile turn and stores it through GravaGiro. The direction is reduced to
    ''' one character: "S" for Saida and "E" for any other value. For example, device 42 turning out
    ''' logs "00042 - " followed by the uppercased translation of "Giro" and ": S".
    ''' </summary>
    Private Sub objMCANET_GirouBracoCatraca(ByVal dadosGiro As DigiconMcaNet.DadosGiro) Handles objMCANET.GirouBraco
        Dim msg As New StringBuilder
        Dim Sentido As Char
        If dadosGiro.Sentido = TiposRegistroAcesso.Saida Then
            Sentido = "S"c
        Else
            Sentido = "E"c
        End If

        msg.Append(dadosGiro.EquipamentoID.ToString("00000"))
        msg.Append(" - ")
        msg.Append(minhaSESSAO.TraduzPalavra("Giro").ToUpper)
        msg.Append(": ")
        msg.Append(Sentido)

        log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema, msg.ToString)

        GravaGiro(dadosGiro.EquipamentoID, Sentido)
    End Sub

    ''' <summary>
    ''' Runs a process requested by the device. The Processos object is created on the event thread
    ''' and captured by the lambda.
    ''' </summary>
    Private Sub objMCANET_ExecutarProcesso(ByVal processoId As Integer) Handles objMCANET.ExecutarProcesso

        Dim objPRC As New Processos(minhaSESSAO)
        ' The process runs on its own thread, so the event handler returns without waiting for it.
        ' Its errors are logged, as the sensor processes' thread does, instead of ending the service.
        Dim thdProcesso As New Thread(Sub()
                                          Try
                                              objPRC.ExecutaProcesso(processoId, Me)
                                          Catch ex As Exception
                                              modPUBLICO.GravaErro(minhaSESSAO, ex)
                                          End Try
                                      End Sub)
        ' The thread is started without setting IsBackground, so it is a foreground thread and
        ' keeps the process alive until it finishes.
        thdProcesso.Start()
    End Sub
#End Region

#Region "Equipamentos Offline"

    ''' <summary>
    ''' Each service operation in this region follows the same pattern. It builds a fresh
    ''' ComunicacaoOffline for the session and gives it the live objMCANET connection. It then calls
    ''' the matching offline method with a final True, and returns that method's result unchanged.
    ''' </summary>
    Public Function EnviarConfiguracoes(ByVal IdEquipamento As Integer) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.EnviarConfiguracoes
        Dim online As New ComunicacaoOffline(minhaSESSAO)
        online.objMCANET_ONLINE = objMCANET
        Return online.EnviaConfiguracoes(IdEquipamento, True)
    End Function

    Public Function EnviaComandoEquipamento(ByVal IDEquipamento As Integer, ByVal comando As TipoComando) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.EnviaComandoEquipamento
        Dim online As New ComunicacaoOffline(minhaSESSAO)
        online.objMCANET_ONLINE = objMCANET
        Return online.EnviaComandoEquipamento(IDEquipamento, comando, True)
    End Function

    Public Function AtualizarFirmware(ByVal IDEquipamento As Integer, ByVal caminho As String) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.AtualizarFirmware
        Dim online As New ComunicacaoOffline(minhaSESSAO)
        online.objMCANET_ONLINE = objMCANET
        Return online.AtualizarFirmware(IDEquipamento, caminho, True)
    End Function

    Public Function SolicitarBackupDeAcessos(ByVal IdEquipamento As Integer, ByVal dataInicial As Date, ByVal dataFim As Date, ByVal datatableRejeitados As Comum.DataTableRejeitados) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.SolicitarBackupDeAcessos
        Dim online As New ComunicacaoOffline(minhaSESSAO)
        online.objMCANET_ONLINE = objMCANET
        Return online.SolicitarBackupAcessos(IdEquipamento, dataInicial, dataFim, datatableRejeitados,
                                             True)
    End Function

    Public Function EnviarListaFeriados(ByVal IdEquipamento As Integer) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.EnviarListaFeriados
        Dim online As New ComunicacaoOffline(minhaSESSAO)
        online.objMCANET_ONLINE = objMCANET
        Return online.EnviarListaFeriados(IdEquipamento, True)
    End Function


    ''' <summary>
    ''' Returns Nothing when the offline call reports ErroComunicacao. Otherwise it returns whatever
    ''' dstabelaMSG holds after the call. The same applies to RetornarListaEquipamento below.
    ''' </summary>
    Public Function ReceberStatusEquipamento(ByVal IdEquipamento As Integer) As DataTable Implements IWCFServicoOnline.ReceberStatusEquipamento
        Dim online As New ComunicacaoOffline(minhaSESSAO)
        online.objMCANET_ONLINE = objMCANET

        Dim dstabelaMSG As DataTable = Nothing
        If online.ReceberStatusEquipamento(IdEquipamento, dstabelaMSG, True).ErroComunicacao = True Then
            Return Nothing
        End If
        Return dstabelaMSG
    End Function
    Public Function RetornarListaEquipamento(ByVal IdEquipamento As Integer) As DataTable Implements IWCFServicoOnline.RetornarListaEquipamento
        Dim online As New ComunicacaoOffline(minhaSESSAO)
        online.objMCANET_ONLINE = objMCANET

        Dim dstabelaMSG As DataTable = Nothing
        If online.RetornarListaEquipamento(IdEquipamento, dstabelaMSG, True).ErroComunicacao = True Then
            Return Nothing
        End If
        Return dstabelaMSG
    End Function
    Public Function ApagarLista(ByVal IdEquipamento As Integer, ByVal tipo As TipoLista) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.ApagarLista
        Dim online As New ComunicacaoOffline(minhaSESSAO)
        online.objMCANET_ONLINE = objMCANET
        Return online.ApagarLista(IdEquipamento, tipo, True)
    End Function

    ''' <summary>
    ''' The cancellation's outcome is not returned to the service caller.
    ''' </summary>
    Public Sub CancelarComunicacaoOffline(ByVal IdEquipamento As Integer) Implements IWCFServicoOnline.CancelarComunicacaoOffline
        Dim online As New ComunicacaoOffline(minhaSESSAO)
        online.objMCANET_ONLINE = objMCANET
        online.CancelarComunicacao(IdEquipamento, True)
    End Sub

#End Region

#Region "Coleta Biométrias Via WCF"
    ''' <summary>
    ''' Biometric-collection progress messages are only written to the communication log as system
    ''' records.
    ''' </summary>
    Private Sub objMCANET_MensagemColetaBiometrias(ByVal Texto As String) Handles objMCANET.MensagemColetaBiometrias
        log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema, Texto)
    End Sub
#End Region

#Region "COMMBOX MIO Series"
    ''' <summary>
    ''' Maps a Commbox MIO sensor change to a configured process. Each board in mMIOSeries whose
    ''' equipment ID matches is checked. Sensors 1 to 24 choose the Ativar process when the input is
    ''' Aberto and the Desativar process otherwise. For example, sensor 3 going Aberto picks
    ''' Sensor3ProcessoAtivar, and if that is 0 nothing runs. The loop does not stop at the first
    ''' match, so if several boards share the ID, the last one's choice wins. Errors are logged with
    ''' GravaErro and the service is not restarted.
    ''' </summary>
    Private Sub mMIOSeries_MudouEstadoSensor(ByVal Estado As CommboxMIO.EstadoInput, ByVal Id_Equip As Integer, ByVal NumSensor As Integer)

        ' The state is logged as its integer value before any lookup, so events from unknown
        ' boards are recorded too.
        SalvarLog(TipoPacoteRegistro.DadosRecebidos, minhaSESSAO.TraduzPalavra("Estado") & "=" & CInt(Estado) & " IdEquip=" & Id_Equip.ToString & " NumSensor=" & NumSensor.ToString)
        Try
            Dim IDProcesso As Integer = 0
            For i As Integer = 0 To mMIOSeries.Length - 1
                If mMIOSeries(i).DadosEquipamento.ID = Id_Equip Then
                    Dim Conf As stuConfiguracoes = mMIOSeries(i).ConfigPlaca
                    Select Case NumSensor
                        Case 1
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor1ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor1ProcessoDesativar
                            End If
                        Case 2
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor2ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor2ProcessoDesativar
                            End If
                        Case 3
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor3ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor3ProcessoDesativar
                            End If
                        Case 4
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor4ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor4ProcessoDesativar
                            End If
                        Case 5
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor5ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor5ProcessoDesativar
                            End If
                        Case 6
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor6ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor6ProcessoDesativar
                            End If
                        Case 7
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor7ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor7ProcessoDesativar
                            End If
                        Case 8
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor8ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor8ProcessoDesativar
                            End If
                        Case 9
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor9ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor9ProcessoDesativar
                            End If
                        Case 10
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor10ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor10ProcessoDesativar
                            End If
                        Case 11
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor11ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor11ProcessoDesativar
                            End If
                        Case 12
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor12ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor12ProcessoDesativar
                            End If
                        Case 13
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor13ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor13ProcessoDesativar
                            End If
                        Case 14
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor14ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor14ProcessoDesativar
                            End If
                        Case 15
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor15ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor15ProcessoDesativar
                            End If
                        Case 16
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor16ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor16ProcessoDesativar
                            End If
                        Case 17
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor17ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor17ProcessoDesativar
                            End If
                        Case 18
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor18ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor18ProcessoDesativar
                            End If
                        Case 19
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor19ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor19ProcessoDesativar
                            End If
                        Case 20
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor20ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor20ProcessoDesativar
                            End If
                        Case 21
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor21ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor21ProcessoDesativar
                            End If
                        Case 22
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor22ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor22ProcessoDesativar
                            End If
                        Case 23
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor23ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor23ProcessoDesativar
                            End If
                        Case 24
                            If Estado = EstadoInput.Aberto Then
                                IDProcesso = Conf.Sensor24ProcessoAtivar
                            Else
                                IDProcesso = Conf.Sensor24ProcessoDesativar
                            End If
                        ' A sensor number outside 1 to 24 logs an error with the number appended
                        ' and leaves IDProcesso unchanged. It stays 0 unless an earlier matching
                        ' board set it.
                        Case Else
                            modPUBLICO.GravaErro(minhaSESSAO, New Exception(minhaSESSAO.TraduzPalavra("Sensor não esperado foi acionado.") & NumSensor.ToString))
                    End Select
                End If
            Next

            ' The chosen process runs synchronously on the event's thread, unlike the threaded run
            ' in objMCANET_ExecutarProcesso.
            If IDProcesso <> 0 Then
                SalvarLog(TipoPacoteRegistro.RegistroSistema, minhaSESSAO.TraduzPalavra("Evento/Processo para equipamento") & " " & Id_Equip.ToString())
                Dim objprc As New Processos(minhaSESSAO)
                objprc.ExecutaProcesso(IDProcesso, Me)
            End If

        Catch ex As Exception
            modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try
    End Sub
#End Region


#Region "Tecnibra"
    ''' <summary>
    ''' Logs a Tecnibra turn with a literal, untranslated "GIRO". The side character is passed to
    ''' GravaGiro as received, without the S/E mapping used for MCA-net turns.
    ''' </summary>
    Private Sub objTEC_Girou(ByVal Lado As Char, ByVal Id_Equipamento As Integer)
        log_comu.SalvarLinha(TipoPacoteRegistro.DadosRecebidos, Id_Equipamento.ToString("00000") & " - GIRO " & Lado.ToString)
        GravaGiro(Id_Equipamento, Lado)
    End Sub

    ''' <summary>
    ''' A card deposit is only logged. No record or process follows from it.
    ''' </summary>
    Private Sub objTEC_DepositouCartao(ByVal Id_Equipamento As Integer)
        log_comu.SalvarLinha(TipoPacoteRegistro.DadosRecebidos, Id_Equipamento.ToString("00000") & " - DEPOSITOU CARTAO NO COFRE")
    End Sub

    ''' <summary>
    ''' Tecnibra errors follow the MCA-net path: the error is raised to listeners, then the online
    ''' service restarts.
    ''' </summary>
    Private Sub objTEC_Erro(ByVal Erro As Exception)
        RaiseEvent GerouException(Erro)
        ReiniciarServicoOnline()
    End Sub

    ''' <summary>
    ''' Handles a Tecnibra connection change. The device must be in both lstEQUIPAMENTOS and objTEC,
    ''' or the handler returns without acting. Unlike the MCA-net handler, the connect or disconnect
    ''' process runs before arrCONFIGS(idx).Conectado is updated, so it still sees the previous
    ''' state. On connect, it also collects offline records from the device while the config is
    ''' marked Processando.
    ''' </summary>
    Private Sub objTEC_MudouEstadoComunicacao(ByVal Conectado As Boolean, ByVal IDEquipamento As Integer)
        Dim i As Integer
        Dim idx As Integer = lstEQUIPAMENTOS.Count
        ' Created before the Try, so a failure in its constructor is not caught by this handler.
        Dim objOffline As New ComunicacaoOffline(minhaSESSAO)
        Try
            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = IDEquipamento Then
                    idx = i
                    Exit For
                End If
            Next

            If idx >= arrCONFIGS.Length Then Return

            ' The counter i is reused as the objTEC index. When nothing matches, a VB For loop
            ' leaves it at objTEC.Count, which the next check uses. For example, with 2 entries
            ' and no match, i = 2 and the handler returns.
            For i = 0 To objTEC.Count - 1
                If objTEC(i).EquipamentoID = IDEquipamento Then
                    Exit For
                End If
            Next

            If i >= objTEC.Count Then Return

            Dim objPRC As New Processos(minhaSESSAO)

            If Conectado Then
                If lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                    objPRC.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me)
                End If
            End If

            If Not Conectado Then
                If lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                    objPRC.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me)
                End If
            End If

            arrCONFIGS(idx).Conectado = Conectado

            Dim status As String
            If Conectado Then
                status = " - " & minhaSESSAO.TraduzPalavra("Conectado")
            Else
                status = " - " & minhaSESSAO.TraduzPalavra("Desconectado")
            End If
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema, IDEquipamento.ToString("00000") & status)

            If Conectado Then
                ' Processando is set for the whole collection, and
                ' NaoAlterarComunicacaoOnline(True) is called on the offline helper before reading
                ' records.
                arrCONFIGS(idx).Processando = True
                objOffline.NaoAlterarComunicacaoOnline(True)

                With objTEC(i)

                    ' Polls up to five times for offline records, sleeping 3000 ms after each
                    ' miss. A device that never becomes ready blocks this thread for about 15
                    ' seconds in total. The first ready poll processes the list, clears it on the
                    ' device object and stops polling.
                    For x As Integer = 1 To 5
                        If .RecebeRegistrosOffline Then
                            objOffline.ProcessaRegistrosOffline(.RetornaListaDadosOffline())
                            .ApagaListaDadosOffline()
                            Exit For
                        Else
                            Thread.Sleep(3000)
                        End If
                    Next
                End With

                arrCONFIGS(idx).Processando = False
            End If
        Catch ex As Exception
            modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Logs a Tecnibra reconnection with accents stripped from the translated text and marks the
    ''' device connected again. No connect process runs and no offline records are collected.
    ''' </summary>
    Private Sub objTEC_HouveReconexao(ByVal IDEquipamento As Integer)
        Try
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema, IDEquipamento.ToString("00000") &
                                " - " & modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("Houve Reconexão")))

            Dim idx As Integer
            ' When no ID matches, idx ends at lstEQUIPAMENTOS.Count, and the length check below
            ' returns for it.
            For idx = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(idx).ID = IDEquipamento Then Exit For
            Next

            If idx >= arrCONFIGS.Length Then Return
            arrCONFIGS(idx).Conectado = True

        Catch ex As Exception
            modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try
    End Sub

#End Region


#Region "Trix XTM"

    ''' <summary>
    ''' Handles a Trix notice that offline records exist. It logs the notice and the start of
    ''' collection, then counts the device's offline records. Only when the count is positive are
    ''' they logged, processed through ComunicacaoOffline and cleared. Failures raise GerouException
    ''' and restart the service.
    ''' </summary>
    Private Sub objTRIX_ColetouOff(ByVal equipamentoId As Integer) Handles objTRIX.ColetouOff
        Try
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema,
                                 minhaSESSAO.TraduzPalavra("Existem Registros Offline") & " - " &
                                 minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & equipamentoId.ToString("00000"))

            Dim objOffline As New ComunicacaoOffline(minhaSESSAO)
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema,
                                 minhaSESSAO.TraduzPalavra("Coletar Registros Offline") & " - " &
                                 minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & equipamentoId.ToString("00000"))

            ' The list is fetched here only for its count. It is fetched again below for
            ' processing.
            Dim acessos As Integer = objTRIX.RetornaListaDadosOffline(equipamentoId).Count

            If (acessos > 0) Then
                log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema,
                                     minhaSESSAO.TraduzPalavra("Coletados") & " " & acessos.ToString() & " " &
                                     minhaSESSAO.TraduzPalavra("registros").ToLower() & " - " &
                                     minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & equipamentoId.ToString("00000"))

                ' Clearing happens after processing, so records are deleted only when
                ' ProcessaRegistrosOffline returned without throwing.
                objOffline.ProcessaRegistrosOffline(objTRIX.RetornaListaDadosOffline(equipamentoId))
                objTRIX.ApagaListaDadosOffline(equipamentoId)
            End If

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Handles a Trix connection change. It logs the change, runs the connect or disconnect
    ''' process, then stores the flag. As in the Tecnibra handler, processes see the previous state.
    ''' There is no Try here, so any exception goes back to whatever raised objTRIX.MudouEstado.
    ''' </summary>
    Private Sub objTrix_MudouEstado(ByVal Conectado As Boolean, ByVal EquipamentoId As Integer) Handles objTRIX.MudouEstado
        If Conectado Then
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema, minhaSESSAO.TraduzPalavra("EquipamentoId") & ": " & EquipamentoId.ToString() & " - Status: " & minhaSESSAO.TraduzPalavra("Conectado"))
        Else
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroSistema, minhaSESSAO.TraduzPalavra("EquipamentoId") & ": " & EquipamentoId.ToString() & " - Status: " & minhaSESSAO.TraduzPalavra("Desconectado"))
        End If

        Dim idx As Integer
        ' If no device matches, idx finishes at the list count and the length check ends the
        ' handler.
        For idx = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS(idx).ID = EquipamentoId Then Exit For
        Next

        If idx >= arrCONFIGS.Length Then Return

        Dim objPRC As New Processos(minhaSESSAO)

        If Conectado Then
            If lstEQUIPAMENTOS(idx).ProcessoConectadoID <> 0 Then
                objPRC.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoConectadoID, Me)
            End If
        End If

        If Not Conectado Then
            If lstEQUIPAMENTOS(idx).ProcessoDesconectadoID <> 0 Then
                objPRC.ExecutaProcesso(lstEQUIPAMENTOS(idx).ProcessoDesconectadoID, Me)
            End If
        End If

        arrCONFIGS(idx).Conectado = Conectado
    End Sub

    ''' <summary>
    ''' Logs a Trix turn with an untranslated format string and stores it through GravaGiro. The
    ''' device's Sentido is passed as received.
    ''' </summary>
    Private Sub objTRIX_GirouBraco(ByVal DadosGiro As TrixXTM.stDadosGiro) Handles objTRIX.Girou
        Dim detalhes As String = String.Format("Giro - EquipamentoId: {0} - Sentido: {1}", DadosGiro.id_Equip, DadosGiro.Sentido)
        log_comu.SalvarLinha(TipoPacoteRegistro.DadosRecebidos, detalhes)
        GravaGiro(DadosGiro.id_Equip, DadosGiro.Sentido)
    End Sub

#End Region

End Class
