' Connects events from several access-control device drivers (Trix, IR, Maxtel, Henry6x, Primme,
' Proveu) to the shared online access logic of ComunicacaoOnline. A typical registration handler
' logs the raw record through log_comu and asks ProcessaAcessoOnline for a decision. It then sends
' that reply to the device object whose ID matches and logs the reply. State-change handlers set
' the Conectado flag in arrCONFIGS, which is indexed in step with lstEQUIPAMENTOS, and run the
' configured connect or disconnect process. Offline collection either pauses and resumes a Henry6x
' device around ComunicacaoOffline or waits for a Primme device to hand over its buffered list.
' Handlers wrapped in Try raise GerouException and then call ReiniciarServicoOnline.
Imports Galnelia.Comum
Imports Galnelia.Comum.FuncoesBancoDados
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.DBA

Partial Public Class ComunicacaoOnline
    Implements Galnelia.Comum.IWCFServicoOnline

#Region "Henry"

#Region "Eventos"

#End Region

#Region "HenryPrimmeAcesso"

#End Region

#Region "Henry6x"

#End Region

#End Region

#Region "Trix"

    'uso do registro xtm online
    Private Sub objTRIX_RecebeuRegistroOn(ByVal DadosRecebidos As TrixXTM.stDadosAcesso) Handles objTRIX.RegistroOnline

        Dim IndiceEquip As Integer = 0
        Dim Mensagem As String

        Dim RespInfo As stuRESPOSTA_ONLINE

        Dim Liberacao As Byte = 0

        ' Writes the raw record once for each lstEQUIPAMENTOS entry whose ID matches, with 255 as
        ' the function byte and the inverted Catraca flag. If no entry matches, nothing is logged
        ' here, but the access is still processed below.
        For IndiceEquip = 0 To lstEQUIPAMENTOS.Count - 1
            If lstEQUIPAMENTOS.Item(IndiceEquip).ID = DadosRecebidos.Equipamento_id Then
                log_comu.SalvarLinha(DadosRecebidos.Matricula,
                                     DadosRecebidos.DataHora.Date,
                                     DadosRecebidos.DataHora.ToString("HH:mm:ss"),
                                     DadosRecebidos.Equipamento_codigo,
                                     False,
                                     255,
                                     False,
                                     DadosRecebidos.EhSaida,
                                     Not lstEQUIPAMENTOS.Item(IndiceEquip).Catraca,
                                     DadosRecebidos.Equipamento_id,
                                     0,
                                     DadosRecebidos.Periferico,
                                     "0")
            End If
        Next

        ' Passes &HFF in the argument where the Henry6x handler passes the device's function byte.
        ' The Trix record supplies its own peripheral, unlike the IR and Maxtel paths.
        RespInfo = ProcessaAcessoOnline(DadosRecebidos.Matricula, DadosRecebidos.Equipamento_id, DadosRecebidos.EhSaida, &HFF, False, Nothing, DadosRecebidos.Periferico, False, False)

        ' The reply goes to the device before the zero-time default is applied. The device
        ' therefore receives the original TempoMensagem, and the 3-second substitution only
        ' changes the logged text.
        objTRIX.EnviarRespostaOnline(RespInfo, CByte(DadosRecebidos.Equipamento_codigo))

        If RespInfo.TempoMensagem = 0 Then
            RespInfo.TempoMensagem = 3
        End If

        ' Builds a line such as the translated word for equipment, then " ID:12 ", the reply
        ' message, and the display time.
        Mensagem = String.Format(minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & DadosRecebidos.Equipamento_codigo & " " & RespInfo.Mensagem & " " & CStr(RespInfo.TempoMensagem))

        log_comu.SalvarLinha(TipoPacoteRegistro.Resposta, Mensagem)

    End Sub

    ''' <summary>
    ''' Forwards log lines produced inside the Trix driver to the same communication log used by
    ''' this class.
    ''' </summary>
    Public Sub objTRIX_SalvarLog(ByVal Tipo As Comum.TipoPacoteRegistro, ByVal Linha As String) Handles objTRIX.SalvarLog

        log_comu.SalvarLinha(Tipo, Linha)

    End Sub

#End Region

#Region "IR"

    Private Sub objIR_RegistroOn(ByVal NIdentificador As String, ByVal EquipID As Integer)

        Dim IndexIR As Integer

        ' Pads both values for a fixed-width log line. For example, identifier "123" and equipment
        ' 7 become "00000000000000000123 - 00007".
        log_comu.SalvarLinha(TipoPacoteRegistro.Registro, NIdentificador.ToString.PadLeft(20, "0"c) & " - " & EquipID.ToString.PadLeft(5, "0"c))

        Dim RespInfo As stuRESPOSTA_ONLINE = ProcessaAcessoOnline(NIdentificador, EquipID, False, &HFF, False, Nothing, TiposPerifericos.Nenhum, False, False)

        'envia resposta
        For IndexIR = 0 To objIR.Count - 1
            If objIR(IndexIR).EquipamentoID = EquipID Then
                log_comu.SalvarLinha(TipoPacoteRegistro.Resposta, RespInfo.Mensagem & " - " & CInt(RespInfo.Liberacao).ToString)
                objIR(IndexIR).ResponderOnline(RespInfo)
            End If
        Next
    End Sub

#End Region

#Region "Maxtel"

    Private Sub objMAXTEL_RegistroOn(ByVal Cartao As String, ByVal EquipamentoID As Integer, ByVal Saida As Boolean)
        Dim RespMaxtel As stuRESPOSTA_ONLINE

        ' Same fixed-width layout as the IR path, plus the direction as True or False.
        log_comu.SalvarLinha(TipoPacoteRegistro.Registro, Cartao.ToString.PadLeft(20, "0"c) & " - " & EquipamentoID.ToString.PadLeft(5, "0"c) & " - " & Saida.ToString)

        RespMaxtel = ProcessaAcessoOnline(Cartao, EquipamentoID, Saida, &HFF, False, Nothing, TiposPerifericos.Nenhum, False, False)

        ' Sends the reply to each Maxtel object whose EquipamentoID matches. The scan does not
        ' stop at the first match.
        For I = 0 To objMAXTEL.Count - 1
            If objMAXTEL(I).EquipamentoID = EquipamentoID Then
                log_comu.SalvarLinha(TipoPacoteRegistro.Resposta, RespMaxtel.Mensagem & " - " & CInt(RespMaxtel.Liberacao).ToString)
                objMAXTEL(I).ResponderOnline(RespMaxtel)
            End If
        Next
    End Sub

#End Region

#Region "Primme e Henry6x"

    ''' <summary>
    ''' Finalizar stops the device's online session before RecebeRegistros reads its stored records.
    ''' Iniciar resumes it only after the result has been logged. If an exception occurs, Iniciar is
    ''' skipped and ReiniciarServicoOnline handles the restart instead.
    ''' </summary>
    Private Sub objHENRY6x_ExistemRegistrosOff(ByVal DadosEquip As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO)
        Dim objColeta As ComunicacaoOffline
        Dim RespInfo As Galnelia.Comum.stuRESPOSTA_OFFLINE

        Try

            objColeta = New ComunicacaoOffline(minhaSESSAO)

            Finalizar(DadosEquip.ID)

            log_comu.SalvarLinha(TipoPacoteRegistro.Estado, minhaSESSAO.TraduzPalavra("Inicia coleta registros offline") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & DadosEquip.ID.ToString("00000"))

            ' The offline reply reports failure through ErroComunicacao and MensagemErro rather
            ' than by throwing, so both outcomes reach Iniciar.
            RespInfo = objColeta.RecebeRegistros(DadosEquip.ID)

            If RespInfo.ErroComunicacao Then
                log_comu.SalvarLinha(TipoPacoteRegistro.Estado, minhaSESSAO.TraduzPalavra("Coleta offline concluída com erros") & ": " & RespInfo.MensagemErro & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & DadosEquip.ID.ToString("00000"))
            Else
                log_comu.SalvarLinha(TipoPacoteRegistro.Estado, minhaSESSAO.TraduzPalavra("Coleta offline concluída com êxito") & " - " & minhaSESSAO.TraduzPalavra("Equipamento") & " ID:" & DadosEquip.ID.ToString("00000"))
            End If

            Iniciar(DadosEquip.ID)

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

    Private Sub objHENRY6x_MudouEstado(ByVal Equip As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, ByVal Conectado As Boolean)
        ' Starting at lstEQUIPAMENTOS.Count means an unknown ID leaves an index one past the list.
        ' The arrCONFIGS length check below then rejects it whenever arrCONFIGS is no longer than
        ' the list.
        Dim IndexEquip As Integer = lstEQUIPAMENTOS.Count
        Dim IndexArryConf As Integer
        Dim Estado As String

        Try

            If Conectado Then
                Estado = " - " & minhaSESSAO.TraduzPalavra("Conectado", False, False)
            Else
                Estado = " - " & minhaSESSAO.TraduzPalavra("Desconectado", False, False)
            End If

            log_comu.SalvarLinha(TipoPacoteRegistro.Estado, Equip.ID.ToString("000") & Estado)

            For IndexArryConf = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(IndexArryConf).ID = Equip.ID Then
                    IndexEquip = IndexArryConf
                    Exit For
                End If
            Next

            If IndexEquip >= arrCONFIGS.Length Then
                Exit Sub
            End If

            arrCONFIGS(IndexEquip).Conectado = Conectado

            Dim objProcessos As New Processos(minhaSESSAO)

            If arrCONFIGS(IndexEquip).Conectado Then
                ' The process ID is tested as a Boolean, so any nonzero ID runs the process and
                ' zero skips it. Only one of the two blocks can run, because Conectado was just
                ' set.
                If lstEQUIPAMENTOS(IndexEquip).ProcessoConectadoID Then
                    objProcessos.ExecutaProcesso(lstEQUIPAMENTOS(IndexEquip).ProcessoConectadoID, Me)
                End If
            End If

            If arrCONFIGS(IndexEquip).Conectado = False Then
                If lstEQUIPAMENTOS(IndexEquip).ProcessoDesconectadoID Then
                    objProcessos.ExecutaProcesso(lstEQUIPAMENTOS(IndexEquip).ProcessoDesconectadoID, Me)
                End If
            End If

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub


    Private Sub objHENRY6x_RegistroOnline(ByVal Equip As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Master As Boolean, ByVal Funcao As Byte)
        Dim I As Integer
        Dim RespInfo As stuRESPOSTA_ONLINE

        Try

            ' Presets a "try again" reply made of two phrases, each centred by CentralizaTexto to
            ' 16 characters, with a 3-second display time. ProcessaAcessoOnline replaces it below.
            RespInfo.Liberacao = TiposRespostaOnline.Tente_Novamente
            RespInfo.Mensagem = CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True, False), 16) & CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente", False, False), 16)
            RespInfo.TempoMensagem = 3

            For I = 0 To objHENRY6x.Count - 1
                If objHENRY6x(I).EquipamentoID = Equip.ID Then
                    Exit For
                End If
            Next

            If I >= objHENRY6x.Count Then Exit Sub

            'salva informacao do registro feito
            log_comu.SalvarLinha(Matricula, Now.Date, Now.ToString("HH:mm"), Equip.Codigo, False, Funcao, False, Saida, False, Equip.ID, 0, TiposPerifericos.Nenhum, "")

            RespInfo = ProcessaAcessoOnline(Matricula, Equip.ID, Saida, Funcao, Master, Nothing, TiposPerifericos.Nenhum, False, False)

            'envia resposta
            objHENRY6x.Item(I).ResponderOnline(RespInfo)

            log_comu.SalvarLinha(TipoPacoteRegistro.Resposta, CInt(RespInfo.Liberacao).ToString & " - " & RespInfo.Mensagem)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

    End Sub

    Private Sub objHENRY6x_GirouBraco(ByVal Equip As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)

        Try

            ' Logs "GIRO 00012 S" for an exit turn of equipment 12, or "E" for an entry turn.
            log_comu.SalvarLinha(TipoPacoteRegistro.Registro, "GIRO " & Equip.ID.ToString("00000") & " " & If(Saida, "S", "E"))

            ' An arm turn from this device has no NSR, so an empty string is recorded.
            GravaGiro(Equip.ID, If(Saida, "S"c, "E"c), "")

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

    Private Sub objPRIMME_RegistroOnline(ByVal Registro As HenryPrimmeAcesso.sAcessoOnline)
        Dim I As Integer
        Dim RespInfo As stuRESPOSTA_ONLINE
        Dim Template As ScannersDigitais.TemplateScanner

        Try
            'encontra equipamento que enviou registro
            For I = 0 To objPRIMME.Count - 1
                Dim Equip As stuEQUIPAMENTO = objPRIMME.Item(I).DadosEquipamentoOnline
                If Equip.ID = Registro.EquipamentoID Then
                    Exit For
                End If
            Next

            If I >= objPRIMME.Count Then Exit Sub

            'salva informacao do registro feito
            log_comu.SalvarLinha(Registro.Matricula, Now.Date, Now.ToString("HH:mm"), objPRIMME.Item(I).DadosEquipamentoOnline.Codigo, False, 0, False, Registro.EhSaida, False, Registro.EquipamentoID, 0, TiposPerifericos.Nenhum, "")

            ' A record carrying a biometric template replaces the received Matricula with the
            ' person found by ProcuraPessoaTemplate, before the access decision.
            If Registro.Biometria IsNot Nothing Then
                Template = New ScannersDigitais.TemplateScanner
                Template.Template = Registro.Biometria
                Registro.Matricula = ProcuraPessoaTemplate(Template, ScannersDigitais.TiposBiometrias.Padrao)
            End If
            RespInfo = ProcessaAcessoOnline(Registro.Matricula, Registro.EquipamentoID, Registro.EhSaida, &HFF, Registro.EhMaster, Nothing, Registro.Periferico, False, False)

            ' For a visitor on a device flagged IgnorarAmbosLadosVisitante, a "dependency not
            ' allowed" result is turned into Autorizado. Every other combination keeps the
            ' original result.
            If RespInfo.EhVisitante AndAlso Registro.IgnorarAmbosLadosVisitante AndAlso RespInfo.Liberacao = TiposRespostaOnline.Dependencia_nao_permitida Then
                RespInfo.Liberacao = TiposRespostaOnline.Autorizado
            End If

        Catch ex As Exception
            'envia resposta de tente novamente em caso de problemas no programa e reinicia comunicacao
            RespInfo.Liberacao = TiposRespostaOnline.Tente_Novamente
            RespInfo.Mensagem = CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True, False), 16) & CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente", False, False), 16)
            RespInfo.TempoMensagem = 3
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

        'envia resposta
        Try

            ' The reply is sent with the peripheral that produced the record, so it returns
            ' through the same reader.
            objPRIMME.Item(I).RespostaOnline(RespInfo, Registro.Periferico)
            log_comu.SalvarLinha(TipoPacoteRegistro.Resposta, CInt(RespInfo.Liberacao).ToString & " - " & RespInfo.Mensagem & " - " & RespInfo.TempoMensagem.ToString)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try


    End Sub

    ''' <summary>
    ''' Follows the same steps as the Henry6x state handler, but the ID arrives on its own rather
    ''' than inside a stuEQUIPAMENTO.
    ''' </summary>
    Private Sub objPRIMME_MudouEstadoOnline(ByVal Conectado As Boolean, ByVal EquipamentoID As Integer)

        Dim IndexEquip As Integer = lstEQUIPAMENTOS.Count
        Dim IndexArryConf As Integer
        Dim Estado As String

        Try

            If Conectado Then
                Estado = " - " & minhaSESSAO.TraduzPalavra("Conectado", False, False)
            Else
                Estado = " - " & minhaSESSAO.TraduzPalavra("Desconectado", False, False)
            End If

            log_comu.SalvarLinha(TipoPacoteRegistro.Estado, EquipamentoID.ToString("000") & Estado)

            For IndexArryConf = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(IndexArryConf).ID = EquipamentoID Then
                    IndexEquip = IndexArryConf
                    Exit For
                End If
            Next

            If IndexEquip >= arrCONFIGS.Length Then
                Exit Sub
            End If

            arrCONFIGS(IndexEquip).Conectado = Conectado

            Dim objProcessos As New Processos(minhaSESSAO)

            If arrCONFIGS(IndexEquip).Conectado Then
                If lstEQUIPAMENTOS(IndexEquip).ProcessoConectadoID Then
                    objProcessos.ExecutaProcesso(lstEQUIPAMENTOS(IndexEquip).ProcessoConectadoID, Me)
                End If
            End If

            If arrCONFIGS(IndexEquip).Conectado = False Then
                If lstEQUIPAMENTOS(IndexEquip).ProcessoDesconectadoID Then
                    objProcessos.ExecutaProcesso(lstEQUIPAMENTOS(IndexEquip).ProcessoDesconectadoID, Me)
                End If
            End If

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

    ''' <summary>
    ''' Forwards a driver-side Primme exception to this class's listeners and restarts the online
    ''' service.
    ''' </summary>
    Private Sub objPRIMME_GerouException(ByVal ex As System.Exception)
        RaiseEvent GerouException(ex)
        ReiniciarServicoOnline()
    End Sub


    ''' <summary>
    ''' Only marks the device for collection when it reports more than zero pending records. A count
    ''' of zero leaves the flag unchanged, and ColetarRegistrosOffPrimme performs the actual
    ''' collection.
    ''' </summary>
    Private Sub objPRIMME_ExistemRegistrosOffline(ByVal equipamentoID As Integer, ByVal quantidade As Integer)
        Try
            Dim IndiceEquip As Integer
            For IndiceEquip = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(IndiceEquip).ID = equipamentoID Then
                    Exit For
                End If
            Next

            ' This guard uses the lstEQUIPAMENTOS count, and the index is then used directly on
            ' arrCONFIGS, which relies on the two being parallel.
            If IndiceEquip >= lstEQUIPAMENTOS.Count Then Exit Sub

            If quantidade > 0 Then
                arrCONFIGS(IndiceEquip).ColetarRegsOffline = True
            End If
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' Takes an index into lstEQUIPAMENTOS, not an equipment ID, and exits quietly when no Primme
    ''' object has that equipment's ID.
    ''' </summary>
    Private Sub ColetarRegistrosOffPrimme(ByVal indiceEquipamento As Integer)
        Dim RespInfo As Galnelia.Comum.stuRESPOSTA_OFFLINE
        Dim objColeta As ComunicacaoOffline
        Dim IdEquipamentoPrimme As Integer
        Dim indiceServidor As Integer = -1
        Try
            For i = 0 To objPRIMME.Count - 1
                If objPRIMME(i).DadosEquipamentoOnline.ID = lstEQUIPAMENTOS(indiceEquipamento).ID Then
                    indiceServidor = i
                    Exit For
                End If
            Next
            If indiceServidor = -1 Then Exit Sub

            objColeta = New ComunicacaoOffline(minhaSESSAO)

            IdEquipamentoPrimme = objPRIMME(indiceServidor).DadosEquipamentoOnline.ID
            log_comu.SalvarLinha(TipoPacoteRegistro.Estado, minhaSESSAO.TraduzPalavra("Inicia coleta registros offline", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & IdEquipamentoPrimme.ToString("00000"))

            ' After requesting collection, the calling thread is blocked and polls every 100 ms
            ' until the Primme object clears ColetaOffEmEspera.
            objPRIMME.Item(indiceServidor).SolicitarInicioColetaOff()
            While objPRIMME.Item(indiceServidor).ColetaOffEmEspera
                Threading.Thread.Sleep(100)
            End While

            ' The buffered list is processed first and only then erased, so records already
            ' processed are not handed over again.
            objColeta.ProcessaRegistrosOffline(objPRIMME.Item(indiceServidor).RetornaListaDadosOffline, Nothing)
            objPRIMME.Item(indiceServidor).ApagaListaDadosOffline()

            If RespInfo.ErroComunicacao Then
                log_comu.SalvarLinha(TipoPacoteRegistro.Estado, minhaSESSAO.TraduzPalavra("Coleta offline concluída com erros", False, False) & ": " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & IdEquipamentoPrimme.ToString("00000"))
            Else
                log_comu.SalvarLinha(TipoPacoteRegistro.Estado, minhaSESSAO.TraduzPalavra("Coleta offline concluída com êxito", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & IdEquipamentoPrimme.ToString("00000"))
            End If

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    Private Sub objPRIMME_EventoOnline(ByVal equipamentoID As Integer, ByVal dados As String)
        Dim Linha() As String
        Dim Sentido As Char
        Dim nsr As String

        log_comu.SalvarLinha(TipoPacoteRegistro.Estado, equipamentoID.ToString("000") & " " & dados)

        ' Splits the event on ']' into fields: field 0 is the event code, field 1 the NSR and
        ' field 3 the direction. For example, "81]000123]x]2" gives code 81, NSR "000123" and
        ' direction 'S'.
        Linha = dados.ToString.Split("]"c)

        'Sentido-> 2:Saida,3:Entrada
        If Linha(0) = "81" Or Linha(0) = "84" Then
            If Linha(3) = "2" Then
                Sentido = "S"c
            Else
                Sentido = "E"c
            End If

            nsr = Linha(1)
            'tem evento de NSR tem que gravar
            GravaGiro(equipamentoID, Sentido, nsr)
        End If

    End Sub

#End Region

#Region "Henry Proveu"

    ''' <summary>
    ''' Declared with Handles, unlike the Primme state handler. It follows the same flow: log the
    ''' state, find the parallel index, set Conectado, and run the matching connect or disconnect
    ''' process.
    ''' </summary>
    Private Sub objPROVEU_MudouEstadoOnline(ByVal Conectado As Boolean, ByVal EquipamentoID As Integer) Handles objPROVEU.MudouEstadoOnline
        Dim I As Integer
        Dim IndexEquip As Integer = lstEQUIPAMENTOS.Count
        Dim Estado As String

        Try

            If Conectado Then
                Estado = " - " & minhaSESSAO.TraduzPalavra("Conectado", False, False)
            Else
                Estado = " - " & minhaSESSAO.TraduzPalavra("Desconectado", False, False)
            End If

            log_comu.SalvarLinha(TipoPacoteRegistro.Estado, EquipamentoID.ToString("000") & Estado)

            For I = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(I).ID = EquipamentoID Then
                    IndexEquip = I
                    Exit For
                End If
            Next

            If IndexEquip >= arrCONFIGS.Length Then
                Exit Sub
            End If

            arrCONFIGS(IndexEquip).Conectado = Conectado

            Dim objProcessos As New Processos(minhaSESSAO)

            If arrCONFIGS(IndexEquip).Conectado Then
                If lstEQUIPAMENTOS(IndexEquip).ProcessoConectadoID Then
                    objProcessos.ExecutaProcesso(lstEQUIPAMENTOS(IndexEquip).ProcessoConectadoID, Me)
                End If
            End If

            If arrCONFIGS(IndexEquip).Conectado = False Then
                If lstEQUIPAMENTOS(IndexEquip).ProcessoDesconectadoID Then
                    objProcessos.ExecutaProcesso(lstEQUIPAMENTOS(IndexEquip).ProcessoDesconectadoID, Me)
                End If
            End If

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()

        End Try

    End Sub

#End Region

End Class
