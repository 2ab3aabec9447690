' Handles events from four kinds of access-control device driver (objPROVEU, objSECBIO, objCQSTCA
' and the objVETRONIC collection) for the ComunicacaoOnline class. Most handlers follow the same
' path. They find the device by ID in lstEQUIPAMENTOS and log the event through log_comu. Access
' requests go to ProcessaAcessoOnline, and the device receives the resulting stuRESPOSTA_ONLINE.
' Turnstile turns go to GravaGiro. Connection changes update arrCONFIGS at the same index as
' lstEQUIPAMENTOS and run the device's configured Processos. Offline batches go to
' ComunicacaoOffline. The ProveuAcesso, BiometriaGalnelia and Vetronic-offline handlers catch
' errors, raise GerouException and call ReiniciarServicoOnline; the other CqsTca and Vetronic
' handlers let exceptions escape to the caller.
Option Strict Off
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum
Imports Galnelia.Comum.ProveuAcesso
Imports Galnelia.DBA.ModuloDBA
Imports System.ServiceModel

Partial Public Class ComunicacaoOnline
    Implements Galnelia.Comum.IWCFServicoOnline

#Region " ProveuAcesso "

    ''' <summary>
    ''' Recebe notifica e alerta dos registros onlines
    ''' </summary>
    Private Sub objPROVEU_RegistroOnline(ByVal indiceProveu As Integer, ByVal idEquipamento As Integer, ByVal numeroCracha As String, ByVal periferico As TiposPerifericos, ByVal operacao As TipoSentidoProveu, ByVal dataHora As String, ByVal crachaMestre As String) Handles objPROVEU.RegistroOnline
        ' Handles an online access request from a ProveuAcesso device and answers it through
        ' objPROVEU.RespondeOnline with an action and a two-line, 16-character-per-line message.
        Dim resposta As stuRESPOSTA_ONLINE
        Dim acao As TipoAcaoAcesso
        ' Starting indice at Count marks "not found"; the loop lowers it only on an ID match, so
        ' the check after the loop can detect an unknown device.
        Dim indice As Integer = lstEQUIPAMENTOS.Count

        ' The default response is kept if ProcessaAcessoOnline throws, so the device still gets an
        ' answer. It is "Sem resposta" and "Tente novamente", each centred to 16 characters,
        ' making the 32-character message that the Substring calls below split into two lines.
        resposta.Liberacao = TiposRespostaOnline.Nenhum
        resposta.Mensagem = modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True, False), 16) & _
                            modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente", False, False), 16)
        resposta.TempoMensagem = 3

        Try
            For i = 0 To lstEQUIPAMENTOS.Count - 1
                With lstEQUIPAMENTOS(i)
                    If .ID = idEquipamento Then
                        indice = i
                        Exit For
                    End If
                End With
            Next

            ' An unknown device ID leaves without logging and without sending any response to the
            ' device.
            If indice >= lstEQUIPAMENTOS.Count Then Exit Sub

            log_comu.SalvarLinha(numeroCracha, Now.Date, Now.ToString("HH:mm"), _
                                 lstEQUIPAMENTOS(indice).Codigo, False, 0, False, operacao = TipoSentidoProveu.Saida, _
                                 False, idEquipamento, 0, periferico, "")

            resposta = ProcessaAcessoOnline(numeroCracha, idEquipamento, (operacao = TipoSentidoProveu.Saida), &HFF, False, Nothing, periferico, False, False)

            ' A display time of zero from ProcessaAcessoOnline is replaced by the default 3 before
            ' it is sent to the device.
            If resposta.TempoMensagem = 0 Then
                resposta.TempoMensagem = 3
            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

        ' This block is separate from the one above, so it still runs after a processing failure
        ' and sends the default rejection.
        Try
            ' The checks run in order. A Nenhum result is always a rejection. A Cancelamento
            ' operation then overrides every other result. Remaining results map as Liberacao to
            ' Liberacao, SemResposta to Suspensao and Rejeicao to Cancelamento. Any other value
            ' leaves acao at its default of zero.
            If resposta.Liberacao = TiposRespostaOnline.Nenhum Then
                acao = TipoAcaoAcesso.Rejeicao
            ElseIf operacao = TipoSentidoProveu.Cancelamento Then
                acao = TipoAcaoAcesso.Cancelamento
            ElseIf resposta.Liberacao = TiposRespostaOnline.Liberacao Then
                acao = TipoAcaoAcesso.Liberacao
            ElseIf resposta.Liberacao = TiposRespostaOnline.SemResposta Then
                acao = TipoAcaoAcesso.Suspensao
            ElseIf resposta.Liberacao = TiposRespostaOnline.Rejeicao Then
                acao = TipoAcaoAcesso.Cancelamento
            End If

            ' Characters 0-15 and 16-31 of Mensagem go to the two display lines. A message shorter
            ' than 32 characters makes Substring throw, which the Catch below handles.
            objPROVEU.RespondeOnline(indiceProveu, acao, TipoAcaoBiometria.Online, _
                                     resposta.Mensagem.Substring(0, 16), _
                                     resposta.Mensagem.Substring(16, 16), _
                                     resposta.TempoMensagem)

            ' Logs the numeric Liberacao code with the message and display time, for example "1 -
            ' <message> - 3".
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOnline, _
                (CType(resposta.Liberacao, Integer).ToString & " - " & resposta.Mensagem & " - " & resposta.TempoMensagem.ToString))
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Notifica e alerta sobre o status onlines
    ''' </summary>
    Private Sub objPROVEU_StatusOnline(ByVal EquipamentoID As Integer, ByVal status As TipoStatusProveu) Handles objPROVEU.StatusOnline
        ' Handles turnstile and verification status reports from a ProveuAcesso device.
        Dim sentidoGiro As Char
        Dim indice As Integer
        Try
            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = EquipamentoID Then
                    indice = i
                    Exit For
                End If
            Next

            ' Only Entrada and Saida record a turn through GravaGiro, as 'E' or 'S'. Desistencia,
            ' unrecognised biometrics and Semgiro are only logged, and any other status is
            ' ignored.
            If status = TipoStatusProveu.Entrada Or status = TipoStatusProveu.Saida Then
                If status = TipoStatusProveu.Entrada Then
                    sentidoGiro = "E"
                ElseIf status = TipoStatusProveu.Saida Then
                    sentidoGiro = "S"
                End If

                log_comu.SalvarLinha(TipoPacoteRegistro.EstadoComunicacao, "GIRO " & EquipamentoID.ToString & " " & sentidoGiro.ToString)

                GravaGiro(EquipamentoID, sentidoGiro, "")
            ElseIf status = TipoStatusProveu.Desistencia Then
                log_comu.SalvarLinha(TipoPacoteRegistro.EstadoComunicacao, EquipamentoID.ToString & " - Desistencia de Acesso")
            ElseIf status = TipoStatusProveu.BiometriaNaoReconhecida Then
                log_comu.SalvarLinha(TipoPacoteRegistro.EstadoComunicacao, EquipamentoID.ToString & " - Falha na Verificação Biometrica")
            ElseIf status = TipoStatusProveu.Semgiro Then
                log_comu.SalvarLinha(TipoPacoteRegistro.EstadoComunicacao, EquipamentoID.ToString & " - Nao Girou")
            End If

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Identifica se existe registro offline no equipamento
    ''' </summary>
    Private Sub objPROVEU_ExistemRegistrosOffline(ByVal EquipamentoID As Integer) Handles objPROVEU.ExistemRegistrosOffline
        ' Called when a ProveuAcesso device reports stored offline records; collects them,
        ' processes them and clears them from the driver.
        Dim qtdOffline As Integer
        Dim objCOMOFF As ComunicacaoOffline

        Try
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOffline, minhaSESSAO.TraduzPalavra("Existem Registros Offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & EquipamentoID.ToString("00000"))

            objCOMOFF = New ComunicacaoOffline(minhaSESSAO)

            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOffline, minhaSESSAO.TraduzPalavra("Coletar Registros Offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & EquipamentoID.ToString("00000"))

            ' The list is read once here only to count it and read again for processing; when it
            ' is empty, processing and clearing are skipped.
            qtdOffline = objPROVEU.RetornaListaDadosOffline(EquipamentoID).Count

            If qtdOffline > 0 Then
                log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOffline, minhaSESSAO.TraduzPalavra("Coletados") & " " & qtdOffline.ToString & " " & minhaSESSAO.TraduzPalavra("registros").ToLower & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & EquipamentoID.ToString("00000"))

                objCOMOFF.ProcessaRegistrosOffline(objPROVEU.RetornaListaDadosOffline(EquipamentoID))
                ' Clearing happens only after processing returns. If ProcessaRegistrosOffline
                ' throws, the Catch is reached first and the records stay in the driver.
                objPROVEU.ApagaListaDadosOffline(EquipamentoID)
            End If

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

#End Region

#Region " BiometriaGalnelia "

    ''' <summary>
    ''' Notifica nova leitura de digital.
    ''' </summary>
    Private Sub objGRIAULE_AcessoOnline(ByVal pessoaId As Integer, ByVal matricula As String, ByVal equipamentoId As Integer,
                                     ByVal sentido As BiometriaGalnelia.Sentido, ByVal semDigital As Boolean, periferico As TiposPerifericos) Handles objSECBIO.AcessoOnline

        ' Handles a fingerprint or identification request from a BiometriaGalnelia device and
        ' answers through objSECBIO.ResponderOnline.
        Dim ind As Integer
        Dim resposta As stuRESPOSTA_ONLINE
        Dim aceInc As Acessos
        Dim Acesso As Acessos.stuACESSO

        Try
            ' -1 marks "not found"; an unknown device exits before logging or answering.
            ind = -1

            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = equipamentoId Then
                    ind = i
                    Exit For
                End If
            Next

            If ind = -1 Then Exit Sub

            ' Non-turnstile devices are flagged with Not Catraca.
            log_comu.SalvarLinha(matricula, Now.Date, Now.ToString("HH:mm:ss"), _
                                 lstEQUIPAMENTOS(ind).Codigo, False, &HFF, Not semDigital, _
                                 sentido = BiometriaGalnelia.Sentido.Saida, Not lstEQUIPAMENTOS(ind).Catraca, _
                                 equipamentoId, 0, periferico, "0")

            ' Resetting the structure gives every response field its default value; the semDigital
            ' branch sets only the message and display time.
            resposta = Nothing

            ' When the reader reports no fingerprint, ProcessaAcessoOnline is skipped. A denied,
            ' confirmed access is written directly through Acessos.IncluirAcessos, and the device
            ' receives that denial text.
            If semDigital Then
                aceInc = New Acessos(minhaSESSAO, False)
                Acesso = New Acessos.stuACESSO

                With Acesso
                    .PessoaID = pessoaId
                    .Data = Now.Date
                    .Hora = modPUBLICO.Segundos(Now.ToString("HH:mm:ss"))
                    ' Builds the 32-character two-line text: "ACESSO  NEGADO" centred to 16
                    ' characters, followed by "Não permitido" padded on the right to 16.
                    .Descricao = modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("ACESSO", False, False).ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO", False, False).ToUpper, 16) &
                                 minhaSESSAO.TraduzPalavra("Não permitido", False, False).PadRight(16)
                    .EquipamentoID = equipamentoId
                    .Periferico = periferico

                    Select Case sentido
                        Case BiometriaGalnelia.Sentido.Entrada
                            .TipoAcesso = TiposRegistroAcesso.Entrada
                        Case BiometriaGalnelia.Sentido.Saida
                            .TipoAcesso = TiposRegistroAcesso.Saida
                        ' Any sentido other than Entrada or Saida is recorded as Liberado.
                        Case Else
                            .TipoAcesso = TiposRegistroAcesso.Liberado
                    End Select

                    .Confirmado = True
                    .Negado = True
                    .Descricao.TrimStart()

                    ' The display time stays zero on this path; unlike the ProveuAcesso, CqsTca
                    ' and Vetronic handlers, there is no substitution of 3 before the response is
                    ' sent.
                    resposta.TempoMensagem = Nothing
                    resposta.Mensagem = .Descricao

                    aceInc.IncluirAcessos(Acesso)
                End With
            Else
                resposta = ProcessaAcessoOnline(matricula, equipamentoId, sentido = BiometriaGalnelia.Sentido.Saida, &HFF, False, Nothing, periferico, False, False)
            End If

            objSECBIO.ResponderOnline(equipamentoId, resposta)

            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOnline, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & equipamentoId.ToString("00000") & " " & resposta.Mensagem & " " & resposta.TempoMensagem)
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

    End Sub

    ''' <summary>
    ''' Notifica o estado da comunicação.
    ''' </summary>
    Private Sub objSECBIO_EstadoComunicacao(ByVal equipamentoId As Integer, ByVal conectado As Boolean) Handles objSECBIO.EstadoComunicacao

        ' Updates the connection flag of a BiometriaGalnelia device and runs the process
        ' configured for the new state.
        Dim ind As Integer
        Dim Processos As Processos

        Try
            ind = -1

            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(i).ID = equipamentoId Then
                    ind = i
                    Exit For
                End If
            Next

            If ind = -1 Then Exit Sub

            ' arrCONFIGS is indexed by the same position as lstEQUIPAMENTOS, so both must hold
            ' devices in the same order.
            arrCONFIGS(ind).Conectado = conectado

            Processos = New Processos(minhaSESSAO)

            If arrCONFIGS(ind).Conectado Then
                ' A process ID of zero means no process is configured for that state, so nothing
                ' runs.
                If lstEQUIPAMENTOS(ind).ProcessoConectadoID <> 0 Then
                    Processos.ExecutaProcesso(lstEQUIPAMENTOS(ind).ProcessoConectadoID, Me)
                End If
            End If

            If Not arrCONFIGS(ind).Conectado Then
                If lstEQUIPAMENTOS(ind).ProcessoDesconectadoID <> 0 Then
                    Processos.ExecutaProcesso(lstEQUIPAMENTOS(ind).ProcessoDesconectadoID, Me)
                End If
            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Notifica o giro de catraca.
    ''' </summary>
    Private Sub objGRIAULE_GirouBraco(ByVal equipamentoId As Integer, ByVal sentido As Char?) Handles objSECBIO.GirouBraco
        ' Records a turnstile turn reported by a BiometriaGalnelia device.
        Dim sent As Char

        Try
            ' A turn with no direction is logged and recorded with a space as its direction.
            sent = If(sentido.HasValue, sentido.Value, " "c)

            log_comu.SalvarLinha(TipoPacoteRegistro.EstadoComunicacao, minhaSESSAO.TraduzPalavra("Giro", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " Id: " & equipamentoId & " - " & minhaSESSAO.TraduzPalavra("Sentido", False, False) & ": " & sent)

            GravaGiro(equipamentoId, sent, "")
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

#End Region

#Region " CqsTca "

    ''' <summary>
    ''' Notifica sobre o estado da conexão
    ''' </summary>
    Private Sub objCQSTCA_MudouEstado(ByVal conectado As Boolean, ByVal equipamentoID As Integer) Handles objCQSTCA.AlterouEstadoOnline
        ' Logs the connection change first, so unknown IDs are still logged, then updates
        ' arrCONFIGS and runs the configured process.
        Dim indice As Integer
        Dim Processos As Processos

        If conectado Then
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOffline, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & equipamentoID & " - Status: " & minhaSESSAO.TraduzPalavra("Conectado", False, False))
        Else
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOffline, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & equipamentoID & " - Status: " & minhaSESSAO.TraduzPalavra("Desconectado", False, False))
        End If

        ' When no ID matches, the loop ends with indice equal to Count. With 3 devices and an
        ' unknown ID, indice is 3, and 3 >= arrCONFIGS.Length (3) exits below.
        For indice = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS(indice).ID = equipamentoID Then Exit For
        Next

        If indice >= arrCONFIGS.Length Then Exit Sub

        arrCONFIGS(indice).Conectado = conectado

        Processos = New Processos(minhaSESSAO)

        If conectado Then
            If lstEQUIPAMENTOS(indice).ProcessoConectadoID <> 0 Then
                Processos.ExecutaProcesso(lstEQUIPAMENTOS(indice).ProcessoConectadoID, Me)
            End If
        End If

        If Not conectado Then
            If lstEQUIPAMENTOS(indice).ProcessoDesconectadoID <> 0 Then
                Processos.ExecutaProcesso(lstEQUIPAMENTOS(indice).ProcessoDesconectadoID, Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Notifica o giro de catraca
    ''' </summary>
    Private Sub objCQSTCA_GirouBraco(ByVal dadosGiro As CqsTca.DadosGiro) Handles objCQSTCA.GirouBracoCatraca
        ' Logs a CqsTca turnstile turn with its device ID and direction, then records it through
        ' GravaGiro.
        Dim linha As String = String.Format("Giro - Equipamento ID: {0} - Sentido: {1}",
                                            dadosGiro.EquipamentoID, dadosGiro.Sentido)

        log_comu.SalvarLinha(TipoPacoteRegistro.EstadoComunicacao, linha)
        GravaGiro(dadosGiro.EquipamentoID, dadosGiro.Sentido, "")
    End Sub

    ''' <summary>
    ''' Evento de registro de pessoa chamado pelo Equipamento.
    ''' </summary>
    Private Sub objCQSTCA_RecebeuRegistroOn(ByVal dadosRecebidos As CqsTca.DadosAcesso) Handles objCQSTCA.RecebeuDadosOnline
        ' Handles an online access request from a CqsTca device; no Try is present, so exceptions
        ' reach the component that raised the event.
        Dim linha As String
        Dim resposta As stuRESPOSTA_ONLINE

        resposta = Nothing

        ' The access line is logged only when the device is found, but the request is still
        ' processed and answered for an unknown ID.
        For i = 0 To lstEQUIPAMENTOS.Count - 1
            With lstEQUIPAMENTOS(i)
                If .ID = dadosRecebidos.EquipamentoID Then
                    log_comu.SalvarLinha(dadosRecebidos.Matricula, dadosRecebidos.DataHora.Date, dadosRecebidos.DataHora.ToString("HH:mm:ss"), dadosRecebidos.EquipamentoCodigo, _
                                         False, &HFF, False, dadosRecebidos.SentidoSaida, Not lstEQUIPAMENTOS(i).Catraca, dadosRecebidos.EquipamentoID, 0, dadosRecebidos.Periferico, "0")
                    Exit For
                End If
            End With
        Next

        resposta = ProcessaAcessoOnline(dadosRecebidos.Matricula, dadosRecebidos.EquipamentoID, dadosRecebidos.SentidoSaida, &HFF, False, Nothing, dadosRecebidos.Periferico, False, False)

        ' The response is sent before the default display time is applied, so the substitution of
        ' 3 below affects only the log line.
        objCQSTCA.EnviarRespostaOnline(resposta, dadosRecebidos.EquipamentoCodigo)

        If resposta.TempoMensagem = 0 Then
            resposta.TempoMensagem = 3
        End If

        linha = String.Format(minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & dadosRecebidos.EquipamentoID & " " & resposta.Mensagem & " " & resposta.TempoMensagem)

        log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOnline, linha)
    End Sub

    ''' <summary>
    ''' Recebe notificações de log do componente.
    ''' </summary>
    Public Sub objCQSTCA_SalvarLog(ByVal tipo As TipoPacoteRegistro, ByVal linha As String) Handles objCQSTCA.GerouLog
        ' Forwards the component's own log lines to log_comu unchanged.
        log_comu.SalvarLinha(tipo, linha)
    End Sub

#End Region

#Region "Vetronic"

    ''' <summary>
    ''' Evento de registro de pessoa chamado pelo Equipamento.
    ''' </summary>
    Private Sub objVETRONIC_RegistroOnline(ByVal Equipamento As stuEQUIPAMENTO, ByVal dadosAcesso As Vetronic.DadosAcesso)
        ' Handles an online access request from a Vetronic device. It processes the request, then
        ' finds the matching driver in objVETRONIC to answer it.
        Dim linha As String
        Dim resposta As stuRESPOSTA_ONLINE
        Dim indice As Integer

        resposta = Nothing

        For i = 0 To lstEQUIPAMENTOS.Count - 1
            With lstEQUIPAMENTOS(i)
                If .ID = Equipamento.ID Then
                    log_comu.SalvarLinha(dadosAcesso.NIdentificador, dadosAcesso.DataHora.Date, dadosAcesso.DataHora.ToString("HH:mm:ss"), Equipamento.Codigo, _
                                         False, &HFF, False, dadosAcesso.Saida, Not lstEQUIPAMENTOS(i).Catraca, Equipamento.ID, 0, dadosAcesso.Periferico, "0")
                    Exit For
                End If
            End With
        Next

        resposta = ProcessaAcessoOnline(dadosAcesso.NIdentificador, Equipamento.ID, dadosAcesso.Saida, &HFF, False, Nothing, dadosAcesso.Periferico, False, False)

        ' objVETRONIC holds one driver per device. The loop finds the driver whose EquipamentoId
        ' matches, and indice ends at Count when none does.
        For indice = 0 To objVETRONIC.Count - 1
            If objVETRONIC(indice).EquipamentoId = Equipamento.ID Then
                Exit For
            End If
        Next

        ' A response is sent only when a matching driver was found. It is sent before the zero
        ' display time is replaced, so the 3 appears only in the log.
        If indice < objVETRONIC.Count Then objVETRONIC(indice).ResponderAcesso(resposta, dadosAcesso.NIdentificador)

        If resposta.TempoMensagem = 0 Then
            resposta.TempoMensagem = 3
        End If

        linha = String.Format(minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & Equipamento.ID & " " & resposta.Mensagem & " " & resposta.TempoMensagem)

        log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOnline, linha)
    End Sub

    Private Sub objVETRONIC_GirouBraco(ByVal dadosGiro As Vetronic.DadosGiro)
        ' Logs a Vetronic turnstile turn, then records it through GravaGiro.
        Dim linha As String = String.Format("Giro - Equipamento ID: {0} - Sentido: {1}",
                                            dadosGiro.EquipamentoId, dadosGiro.Sentido)

        log_comu.SalvarLinha(TipoPacoteRegistro.EstadoComunicacao, linha)
        GravaGiro(dadosGiro.EquipamentoId, dadosGiro.Sentido, "")
    End Sub

    ''' <summary>
    ''' Altera o estado da comunicação.
    ''' </summary>
    Private Sub objVETRONIC_MudouEstado(ByVal Equipamento As stuEQUIPAMENTO, ByVal conectado As Boolean)
        ' Same steps as the CqsTca state handler, but the device arrives as a stuEQUIPAMENTO and
        ' is matched by its ID.
        Dim indice As Integer
        Dim Processos As Processos

        If conectado Then
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOffline, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & Equipamento.ID & " - Status: " & minhaSESSAO.TraduzPalavra("Conectado", False, False))
        Else
            log_comu.SalvarLinha(TipoPacoteRegistro.RegistroOffline, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & Equipamento.ID & " - Status: " & minhaSESSAO.TraduzPalavra("Desconectado", False, False))
        End If

        For indice = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS(indice).ID = Equipamento.ID Then Exit For
        Next

        ' If no ID matched, indice equals Count; the bound is checked against arrCONFIGS, which
        ' relies on both collections having the same length.
        If indice >= arrCONFIGS.Length Then Exit Sub

        arrCONFIGS(indice).Conectado = conectado

        Processos = New Processos(minhaSESSAO)

        If conectado Then
            If lstEQUIPAMENTOS(indice).ProcessoConectadoID <> 0 Then
                Processos.ExecutaProcesso(lstEQUIPAMENTOS(indice).ProcessoConectadoID, Me)
            End If
        End If

        If Not conectado Then
            If lstEQUIPAMENTOS(indice).ProcessoDesconectadoID <> 0 Then
                Processos.ExecutaProcesso(lstEQUIPAMENTOS(indice).ProcessoDesconectadoID, Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recebe registros Offline
    ''' </summary>
    Private Sub objVETRONIC_ReceberRegistrosOffline(ByVal registrosOff As List(Of stuDADOSOFFLINE))
        ' Offline records from a Vetronic device arrive already collected and are passed straight
        ' to ComunicacaoOffline; this handler does not clear them from the driver.
        Dim objCOMOFF As ComunicacaoOffline

        Try
            objCOMOFF = New ComunicacaoOffline(minhaSESSAO)

            objCOMOFF.ProcessaRegistrosOffline(registrosOff, Nothing)
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

#End Region

End Class
