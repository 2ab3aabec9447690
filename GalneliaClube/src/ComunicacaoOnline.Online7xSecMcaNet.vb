' Handles live events from two device families: controllers driven through mKernel (Kernel7x) and
' SecMCANet/MCANET devices. For a read, the code finds the equipment's position y, which indexes
' both lstEQUIPAMENTOS and arrCONFIGS. It reads and logs the record, then either records a
' turnstile rotation or asks ProcessaAcessoOnline for an access decision, and sends the verdict
' back through mKernel or the matching SecMCANet object. Status and connection handlers update
' arrCONFIGS(y).Conectado and run the Processos configured for each event. Offline batches go to
' ComunicacaoOffline, and most failures raise GerouException and then call ReiniciarServicoOnline.
Imports System.ServiceModel
Imports System.Data.SqlClient
Imports System.ServiceModel.Description
Imports System.Text
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum
Imports Kernel7x

Partial Public Class ComunicacaoOnline
    Implements Galnelia.Comum.IWCFServicoOnline

#Region "MCANET"
#Region "THREAD de processo online para 7x"
    Private Sub ProcessaOnline7x(ByVal objINDICE As Object)
        ' The kernel device index arrives as Object and is converted implicitly to Integer; the
        ' code then uses it to find the equipment and to address every call back to mKernel.
        Dim mDeviceID As Integer = objINDICE
        Dim y As Integer, i As Integer

        Dim n As SAcessoOnline

        Dim wPeriferico As TiposPerifericos
        Dim objCONSULTAS As Consultas
        Dim wRESPOSTA_ONLINE As stuRESPOSTA_ONLINE
        Dim CodigoEquipamento As Integer
        Dim wRealizeiConsulta As Boolean
        Dim wRegistroPassagem As Boolean
        Dim wRelOff As Boolean
        Dim Estado7 As Byte = 0
        Dim byEstado As Byte
        Dim bAux As Byte
        Dim objHENRY As Henry7x
        Dim ConFigRELs As Henry7x.Config7xControladora
        Dim dtFUNCIONARIOS As DataTable

        objHENRY = New Henry7x(minhaSESSAO)
        Dim wCartao As String = ""

        ' The default reply is a denial whose text is two lines, each centred to 16 characters. It
        ' is the reply that goes out if a path exits early or an exception is caught.
        wRESPOSTA_ONLINE.Liberacao = TiposRespostaOnline.NaoLiberado
        wRESPOSTA_ONLINE.Mensagem = modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True, False), 16) & modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente", False, False), 16)
        wRESPOSTA_ONLINE.TempoMensagem = 3

        n = SAcessoOnline.DeniedNoResponse

        Try
            Dim DataRegistro As DateTime
            Dim FlagRegistro As SFlagRegistro

            Dim bNumRel As Byte
            Dim Comando As Byte
            Dim bIDEntrada As Boolean
            Dim bMultiCampos As Boolean
            Dim bReservado As Boolean
            Dim FonteEntrada As SFonteEntrada
            Dim bEhEntrada As Boolean
            Dim cEhEntrada As Char
            Dim bLiberarAmbos As Boolean
            Dim wNIdentificador As String = ""
            Dim TipoNegado As STipoNegado
            Dim strFlagRegistro As String

            wPeriferico = Nothing

            ' Finds the equipment whose kernel index matches mDeviceID. The loop bound comes from
            ' lstEQUIPAMENTOS while the test reads arrCONFIGS, so both collections must hold the
            ' same equipment at the same positions.
            For y = 0 To lstEQUIPAMENTOS.Count - 1
                If arrCONFIGS(y).H7xIndice = mDeviceID Then
                    CodigoEquipamento = lstEQUIPAMENTOS(y).ID
                    Exit For
                End If
            Next

            ' Tipo 9 equipment is read with RegistroOnExt, which also returns byEstado. wRelOff
            ' routes the reply through RespostaOnB further down.
            If lstEQUIPAMENTOS(y).Tipo = 9 Then
                wRelOff = True

                mKernel.RegistroOnExt(mDeviceID, bNumRel, Comando, wNIdentificador, DataRegistro, FlagRegistro, bEhEntrada, bIDEntrada, FonteEntrada, bReservado, bMultiCampos, TipoNegado, byEstado, Estado7)

                ' Switches CodigoEquipamento from the controller to its child equipment: the entry
                ' whose ControladorID is the controller found above and whose Codigo parses to
                ' byEstado. For example, Codigo "3" matches byEstado 3.
                For y = 0 To lstEQUIPAMENTOS.Count - 1
                    bAux = 0
                    ' When Codigo is not a valid byte, TryParse leaves bAux at 0, so such an entry
                    ' can only match byEstado 0.
                    Byte.TryParse(lstEQUIPAMENTOS(y).Codigo, bAux)
                    If lstEQUIPAMENTOS(y).ControladorID = CodigoEquipamento And byEstado = bAux Then
                        CodigoEquipamento = lstEQUIPAMENTOS(y).ID
                        Exit For
                    End If
                Next

                ' y equal to Count means the loop ended without Exit For, which is the not-found
                ' case. wRealizeiConsulta then skips all processing and keeps the prepared denial.
                If y = lstEQUIPAMENTOS.Count Then
                    wRESPOSTA_ONLINE.Liberacao = TiposRespostaOnline.NaoLiberado
                    wRESPOSTA_ONLINE.Mensagem = modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Equipamento", False, False), 16) & modPUBLICO.CentralizaTexto(modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("não encontrado", False, False).ToLower), 16)
                    wRESPOSTA_ONLINE.TempoMensagem = 3

                    n = SAcessoOnline.DeniedNoResponse
                    wRealizeiConsulta = True
                End If

            Else

                mKernel.RegistroOn(mDeviceID, bNumRel, Comando, wNIdentificador, DataRegistro, FlagRegistro, bEhEntrada, bIDEntrada, bReservado, bMultiCampos, FonteEntrada, TipoNegado)
                ' On an RS-485 line several devices share one kernel index, so bNumRel from the
                ' record picks the equipment by its Codigo. y then points at that equipment for
                ' every later lookup.
                If arrCONFIGS(y).H7xConfig.Serial485 Then
                    For y = 0 To lstEQUIPAMENTOS.Count - 1
                        bAux = 0
                        Byte.TryParse(lstEQUIPAMENTOS(y).Codigo, bAux)

                        If bNumRel = bAux Then
                            CodigoEquipamento = lstEQUIPAMENTOS(y).ID
                            Exit For
                        End If
                    Next

                    If y = lstEQUIPAMENTOS.Count Then
                        wRESPOSTA_ONLINE.Liberacao = TiposRespostaOnline.NaoLiberado
                        wRESPOSTA_ONLINE.Mensagem = modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Equipamento", False, False), 16) & modPUBLICO.CentralizaTexto(modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("não encontrado", False, False).ToLower), 16)
                        wRESPOSTA_ONLINE.TempoMensagem = 3

                        n = SAcessoOnline.DeniedNoResponse
                        wRealizeiConsulta = True
                    End If
                End If
            End If


            If Not wRealizeiConsulta Then
                ' For Tipo 4 and 7, a reader configured as 3 on the port that produced the read
                ' forces bEhEntrada to True. Port1 is checked against Leitor1; Port2 and Port3 are
                ' both checked against Leitor3.
                If lstEQUIPAMENTOS(y).Tipo = 4 Or lstEQUIPAMENTOS(y).Tipo = 7 Then

                    If FonteEntrada = SFonteEntrada.Port1 Then
                        If arrCONFIGS(y).H7xConfig.Leitor1 = 3 Then
                            bEhEntrada = True
                        End If
                    ElseIf (FonteEntrada = SFonteEntrada.Port2) Or (FonteEntrada = SFonteEntrada.Port3) Then
                        If arrCONFIGS(y).H7xConfig.Leitor3 = 3 Then
                            bEhEntrada = True
                        End If
                    End If

                End If


                ' The input port decides the peripheral type passed to logging and to
                ' ProcessaAcessoOnline. Any port other than 0 to 3 is treated as Virtual.
                Select Case FonteEntrada
                    Case SFonteEntrada.Port1
                        wPeriferico = TiposPerifericos.Relogio

                    Case SFonteEntrada.Port2, SFonteEntrada.Port3
                        wPeriferico = TiposPerifericos.Catraca

                    Case SFonteEntrada.Port0
                        wPeriferico = TiposPerifericos.Fisico
                    Case Else
                        wPeriferico = TiposPerifericos.Virtual
                End Select

                ' The flag is logged as a two-digit number; for example, flag value 5 becomes
                ' "05".
                strFlagRegistro = CInt(FlagRegistro).ToString("00")

                ' The ninth argument is False only when the equipment is a turnstile and the
                ' record's flag is something other than Catraca.
                log_comu.SalvarLinha(wNIdentificador, DataRegistro.Date, DataRegistro.ToString("HH:mm:ss"), lstEQUIPAMENTOS(y).Codigo, bIDEntrada, Comando, bMultiCampos, bEhEntrada, Not (lstEQUIPAMENTOS(y).Catraca AndAlso FlagRegistro <> SFlagRegistro.Catraca), lstEQUIPAMENTOS(y).ID, mDeviceID, wPeriferico, strFlagRegistro)

                'Processamento do giro
                If bEhEntrada Then
                    ' bEhEntrada True is written as "S" and False as "E" in the rotation record.
                    cEhEntrada = "S"c
                Else
                    cEhEntrada = "E"c
                End If


                bAux = 0
                ' bAux is reused here as a flag: it is 1 only for a Catraca-flagged record on
                ' equipment marked as a turnstile, meaning a rotation report rather than a
                ' credential read.
                If FlagRegistro = SFlagRegistro.Catraca And lstEQUIPAMENTOS(y).Catraca Then bAux = 1


                ' This test depends on the enum order: every flag value from Desbloqueado upward
                ' counts as an event. Setting wRegistroPassagem suppresses both the reply and the
                ' ServerOnline log after the Try.
                If FlagRegistro >= SFlagRegistro.Desbloqueado Then
                    'Se foi Descadastro, bloqueio , desbloqueo ou alarme, não tem giro
                    wRegistroPassagem = True
                ElseIf bAux = 1 Then
                    ' A rotation is recorded only while rotation control is enabled and the
                    ' current time is past DataHoraControlarGiro. Otherwise wRegistroPassagem
                    ' stays False and the default denial is sent back.
                    If arrCONFIGS(y).NaoControlarGiro = False Then
                        If Now > arrCONFIGS(y).DataHoraControlarGiro Then
                            wRegistroPassagem = True
                            GravaGiro(CodigoEquipamento, cEhEntrada, wNIdentificador)
                            ' Under ESPECIAL_CYLANEX, an identifier ending in "99999998" still
                            ' gets an answer after its rotation is recorded.
                            If modPUBLICO.ESPECIAL_CYLANEX = True AndAlso wNIdentificador.EndsWith("99999998") Then
                                wRegistroPassagem = False
                                wRESPOSTA_ONLINE.Liberacao = TiposRespostaOnline.NaoLiberado
                                wRESPOSTA_ONLINE.Mensagem = "Resposta Controle de giro"
                                wRESPOSTA_ONLINE.TempoMensagem = 1
                                ' Exit Try skips ProcessaAcessoOnline. mKernel.RespostaOn receives
                                ' n, so the device gets LiberadoGiro even though Liberacao is
                                ' NaoLiberado.
                                n = SAcessoOnline.LiberadoGiro
                                Exit Try
                            End If

                        End If
                    End If

                Else

                    ' Card-then-fingerprint pairing: lstSENHAS holds pending card reads per
                    ' equipment. Any pending entry for this equipment is removed here whatever the
                    ' current read turns out to be, so a card is paired with at most one following
                    ' read.
                    If modPUBLICO.ESPECIAL_RALVIRO And arrCONFIGS(y).H7xConfig.BiometriaOnline Then
                        For i = 0 To lstSENHAS.Count - 1
                            If lstSENHAS(i).IDEquipamento = CodigoEquipamento Then
                                wCartao = lstSENHAS(i).Senha
                                lstSENHAS.RemoveAt(i)
                                Exit For
                            End If
                        Next

                        bAux = 0

                        objCONSULTAS = New Consultas(minhaSESSAO)
                        ' Looks up the person's sem_digital flag by the identifier without leading
                        ' zeros, in either n_identificador or n_provisorio. Single quotes are
                        ' doubled inside the literal. If the first row's flag is True, bAux
                        ' becomes 1 and the pairing is skipped.
                        dtFUNCIONARIOS = objCONSULTAS.RetornaTabela("select sem_digital from pessoas where n_identificador = '" & Replace(modPUBLICO.TiraZerosEsquerda(wNIdentificador), "'", "''") & "' or n_provisorio = '" & Replace(modPUBLICO.TiraZerosEsquerda(wNIdentificador), "'", "''") & "'", 0, False)

                        If dtFUNCIONARIOS.Rows.Count Then
                            If CBool(dtFUNCIONARIOS.Rows(0).Item(0)) = True Then bAux = 1
                        End If

                        dtFUNCIONARIOS.Dispose()

                        If bAux = 0 Then
                            ' A Port1 read is taken as the card. It is stored as pending, and the
                            ' device shows the 8 characters from index 12 plus a prompt for 5
                            ' seconds. No access decision is made, so n stays DeniedNoResponse.
                            If FonteEntrada = SFonteEntrada.Port1 Then
                                lstSENHAS.Add(New stuCTRL_SENHA With {.IDEquipamento = CodigoEquipamento, .Senha = wNIdentificador})

                                wRESPOSTA_ONLINE.Mensagem = "    " & wNIdentificador.Substring(12, 8) & "    Informe digital "
                                wRESPOSTA_ONLINE.TempoMensagem = 5
                                Exit Try
                            ElseIf wCartao <> wNIdentificador Then
                                If wCartao.Length = 0 Then
                                    wRESPOSTA_ONLINE.Mensagem = "  Use antes o       cracha      "
                                Else
                                    wRESPOSTA_ONLINE.Mensagem = "Digital e cracha sao diferentes "
                                End If
                                wRESPOSTA_ONLINE.TempoMensagem = 5
                                Exit Try
                            End If
                        End If

                    End If

                    ' Only reads that pass the checks above reach the access decision. Its reply
                    ' replaces the default response completely.
                    wRESPOSTA_ONLINE = ProcessaAcessoOnline(wNIdentificador, CodigoEquipamento, bEhEntrada, Comando, bIDEntrada, DateTime.MinValue, wPeriferico, False, False)


                    ' Maps the decision to the kernel's reply code. Any Liberacao value not listed
                    ' leaves n at DeniedNoResponse.
                    Select Case wRESPOSTA_ONLINE.Liberacao
                        Case TiposRespostaOnline.NaoLiberado
                            n = SAcessoOnline.DeniedNoResponse
                        Case TiposRespostaOnline.LiberadoComRelogio
                            n = SAcessoOnline.Allowed
                        Case TiposRespostaOnline.LiberadoSemRelogio
                            n = SAcessoOnline.LiberadoSemRelogio
                        Case TiposRespostaOnline.LiberadoComRelogioBloqueado
                            n = SAcessoOnline.AllowedLockScreen
                    End Select

                    ' A zero display time from the decision would give no visible message, so it
                    ' falls back to 3 seconds.
                    If wRESPOSTA_ONLINE.TempoMensagem = 0 Then wRESPOSTA_ONLINE.TempoMensagem = 3

                    ' For a granted read with LiberarAmbos enabled, n becomes AllowedLockScreen
                    ' unless an exception applies. One exception is a Port1 or Port0 read when
                    ' LeitorasNDigitais is set without AmbosLadosLeitoras; the other is a visitor
                    ' when AmbosLadosExcetoVisitantes is set. For example, a staff read on Port2
                    ' gets AllowedLockScreen.
                    If wRESPOSTA_ONLINE.Liberacao <> TiposRespostaOnline.NaoLiberado Then
                        If arrCONFIGS(y).H7xConfig.LiberarAmbos Then
                            bLiberarAmbos = True
                            If arrCONFIGS(y).H7xConfig.LeitorasNDigitais And arrCONFIGS(y).H7xConfig.AmbosLadosLeitoras = False Then
                                If FonteEntrada = SFonteEntrada.Port1 Or FonteEntrada = SFonteEntrada.Port0 Then
                                    bLiberarAmbos = False
                                End If
                            End If

                            If wRESPOSTA_ONLINE.EhVisitante And arrCONFIGS(y).H7xConfig.AmbosLadosExcetoVisitantes Then
                                bLiberarAmbos = False
                            End If
                        End If

                        If bLiberarAmbos Then
                            n = SAcessoOnline.AllowedLockScreen
                        End If
                    End If

                End If
            End If


        Catch ex As Exception
            ' After an error the service is restarted, but execution continues below. The device
            ' still receives whatever response and code were set before the failure.
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

        ' Event records and recorded rotations get no reply and no ServerOnline log line.
        If Not wRegistroPassagem Then
            Try
                ' Tipo 9 equipment gets a yes/no grant addressed to byEstado, with the three relay
                ' settings parsed from the equipment's Config. The configuration is not read when
                ' the equipment was not found. Other equipment gets the code, message and display
                ' time.
                If wRelOff Then
                    If wRealizeiConsulta = False Then
                        ConFigRELs = objHENRY.RetornaConfig7xControladora(lstEQUIPAMENTOS(y).Config)
                    End If
                    mKernel.RespostaOnB(mDeviceID, n <> SAcessoOnline.DeniedNoResponse, byEstado, ConFigRELs.Rele1, ConFigRELs.Rele2, ConFigRELs.Rele3)
                Else
                    mKernel.RespostaOn(mDeviceID, n, wRESPOSTA_ONLINE.Mensagem, wRESPOSTA_ONLINE.TempoMensagem)
                End If
            Catch ex As Exception
                RaiseEvent GerouException(ex)
                ReiniciarServicoOnline()
            End Try

            Try
                ' For example, equipment ID 42, code 1 and device index 3 produce "ID:00042 ...
                ' 001 KIndex:003".
                log_comu.SalvarLinha(TipoPacoteRegistro.ServerOnline, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & CodigoEquipamento.ToString("00000") & " " & wRESPOSTA_ONLINE.Mensagem & " " & wRESPOSTA_ONLINE.TempoMensagem.ToString & " " & CInt(n).ToString("000") & " KIndex:" & mDeviceID.ToString("000"))
            Catch ex As Exception
                RaiseEvent GerouException(ex)
                ReiniciarServicoOnline()
            End Try
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Turns kernel status codes into log text and configured processes: 0 connected, 1
    ''' disconnected, 2 door open, 3 button, 4 door broken, 5 door forced. Any other code is logged
    ''' as its number.
    ''' </summary>
    Private Sub mKernel_OnStatus(ByVal pThreadIndex As Integer, ByVal pDeviceID As Integer, ByVal pStatus As Integer)
        Dim y As Integer, wEVENTO_CONFIG As String
        Dim objPROCESSOS As Processos
        Try
            y = RetornaPosicaoIndiceKernel(pThreadIndex, CByte(pDeviceID))

            ' A position past the end of arrCONFIGS is how RetornaPosicaoIndiceKernel reports no
            ' match.
            If y >= arrCONFIGS.Length Then Exit Sub

            ' On RS-485, statuses 0 and 1 are dropped when they match the stored state. This keeps
            ' repeated reports from a shared line from logging again or re-running processes.
            ' Other connections process every status.
            If arrCONFIGS(y).H7xConfig.Serial485 Then
                If pStatus = 0 And arrCONFIGS(y).Conectado = True Then
                    Exit Sub
                ElseIf pStatus = 1 And arrCONFIGS(y).Conectado = False Then
                    Exit Sub
                End If
            End If

            If pStatus = 0 Then 'conectado
                arrCONFIGS(y).Conectado = True
                wEVENTO_CONFIG = minhaSESSAO.TraduzPalavra("Conectado", False, False)
            ElseIf pStatus = 1 Then
                arrCONFIGS(y).Conectado = False
                wEVENTO_CONFIG = minhaSESSAO.TraduzPalavra("Desconectado", False, False)
            ElseIf pStatus = 3 Then
                wEVENTO_CONFIG = modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("Botão", False, False))
            ElseIf pStatus = 2 Then
                wEVENTO_CONFIG = minhaSESSAO.TraduzPalavra("Porta aberta", False, False)
            ElseIf pStatus = 4 Then
                wEVENTO_CONFIG = minhaSESSAO.TraduzPalavra("Porta arrombada", False, False)
            ElseIf pStatus = 5 Then
                wEVENTO_CONFIG = modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("Porta forçada", False, False))
            Else
                wEVENTO_CONFIG = pStatus.ToString()
            End If

            log_comu.SalvarLinha(TipoPacoteRegistro.ServidorEquipamentos, minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & lstEQUIPAMENTOS(y).ID.ToString("00000") & " - KIndex:" & pThreadIndex.ToString("000") & " - Status: " & wEVENTO_CONFIG & " - " & pDeviceID.ToString)

            ' Each status runs its process only when the configured ID is nonzero. Connection
            ' processes come from lstEQUIPAMENTOS and door or button processes from H7xConfig.
            objPROCESSOS = New Processos(minhaSESSAO)

            If pStatus = 0 And lstEQUIPAMENTOS(y).ProcessoConectadoID <> 0 Then
                objPROCESSOS.ExecutaProcesso(lstEQUIPAMENTOS(y).ProcessoConectadoID, Me)
            End If

            If pStatus = 1 And lstEQUIPAMENTOS(y).ProcessoDesconectadoID <> 0 Then
                objPROCESSOS.ExecutaProcesso(lstEQUIPAMENTOS(y).ProcessoDesconectadoID, Me)
            End If

            If pStatus = 2 And arrCONFIGS(y).H7xConfig.ProcessoPortaAbertaID <> 0 Then
                objPROCESSOS.ExecutaProcesso(arrCONFIGS(y).H7xConfig.ProcessoPortaAbertaID, Me)
            End If

            If pStatus = 4 And arrCONFIGS(y).H7xConfig.ProcessoPortaArrombadaID <> 0 Then
                objPROCESSOS.ExecutaProcesso(arrCONFIGS(y).H7xConfig.ProcessoPortaArrombadaID, Me)
            End If

            If pStatus = 3 And arrCONFIGS(y).H7xConfig.ProcessoBotoeiraID <> 0 Then
                objPROCESSOS.ExecutaProcesso(arrCONFIGS(y).H7xConfig.ProcessoBotoeiraID, Me)
            End If
            If pStatus = 5 And arrCONFIGS(y).H7xConfig.ProcessoPortaForcadaID <> 0 Then
                objPROCESSOS.ExecutaProcesso(arrCONFIGS(y).H7xConfig.ProcessoPortaForcadaID, Me)
            End If

        Catch ex As Exception
            ' Status errors are only recorded with GravaErro; unlike the record path, the online
            ' service is not restarted.
            GravaErro(minhaSESSAO, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Returns a position shared by arrCONFIGS and lstEQUIPAMENTOS. Without RS-485 it is the first
    ''' config with a matching kernel index, or arrCONFIGS.Length when there is none. With RS-485 it
    ''' is the first equipment whose Codigo parses to pNumRel, or lstEQUIPAMENTOS.Count when there
    ''' is none.
    ''' </summary>
    Private Function RetornaPosicaoIndiceKernel(ByVal IndiceKernel As Integer, ByVal pNumRel As Byte) As Integer
        Dim y As Integer
        Dim Num485 As Boolean
        Dim bNumRel As Byte

        For y = 0 To arrCONFIGS.Length - 1
            If arrCONFIGS(y).H7xIndice = IndiceKernel Then
                If arrCONFIGS(y).H7xConfig.Serial485 = False Then
                    Exit For
                End If

                Num485 = True
                Exit For
            End If
        Next

        If Num485 Then
            For y = 0 To lstEQUIPAMENTOS.Count - 1
                ' A Codigo that fails to parse sets bNumRel to 0, so it matches only device number
                ' 0.
                Byte.TryParse(lstEQUIPAMENTOS(y).Codigo, bNumRel)
                If bNumRel = pNumRel Then Exit For
            Next
        End If

        Return y
    End Function

#Region "Classe SecMCAnet"

    ''' <summary>
    ''' Any SecMCANet failure is reported and followed by a restart of the online service.
    ''' </summary>
    Private Sub objSECMCANET_GerouException(ByVal ex As Exception)
        RaiseEvent GerouException(ex)
        ReiniciarServicoOnline()
    End Sub

    ''' <summary>
    ''' Handles one SecMCANet read. It finds the SecMCANet object for the record's equipment, maps
    ''' the peripheral, logs the read and gets a decision from ProcessaAcessoOnline. The reply goes
    ''' out even when processing threw, carrying the default denial.
    ''' </summary>
    Private Sub objSECMCANET_RegistroOnline(ByVal Registro As SecMCANet.McaNetRegistro)
        Dim y As Integer
        Dim wRESPOSTA_ONLINE As stuRESPOSTA_ONLINE
        Dim TipoPeriferico As TiposPerifericos
        wRESPOSTA_ONLINE.Liberacao = TiposRespostaOnline.NaoLiberado
        wRESPOSTA_ONLINE.Mensagem = modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Sem resposta", True, False), 16) & modPUBLICO.CentralizaTexto(minhaSESSAO.TraduzPalavra("Tente novamente", False, False), 16)
        wRESPOSTA_ONLINE.TempoMensagem = 3

        For y = 0 To objSECMCANET.Count - 1
            If objSECMCANET(y).EquipamentoID = Registro.EquipamentoID Then
                Exit For
            End If
        Next

        Try
            TipoPeriferico = Nothing

            Select Case Registro.Periferico
                Case SecMCANet.McaNetTipoPeriferico.Catraca
                    TipoPeriferico = TiposPerifericos.Catraca
                Case SecMCANet.McaNetTipoPeriferico.Leitora
                    TipoPeriferico = TiposPerifericos.Relogio
                Case SecMCANet.McaNetTipoPeriferico.Digital
                    TipoPeriferico = TiposPerifericos.LeitorBiometrico
                Case SecMCANet.McaNetTipoPeriferico.Teclado
                    TipoPeriferico = TiposPerifericos.TecladoLocal
                Case SecMCANet.McaNetTipoPeriferico.Fisico
                    TipoPeriferico = TiposPerifericos.Fisico
                Case Else
                    TipoPeriferico = TiposPerifericos.Virtual
            End Select

            ' The read is logged with the server's current date and HH:mm time, not a time taken
            ' from the record.
            log_comu.SalvarLinha(Registro.NIdentificador, Now.Date, Now.ToString("HH:mm"), "", False, 0, False, Registro.EhSaida, False, Registro.EquipamentoID, 0, TipoPeriferico, "")

            ' Command 255 is passed where the 7x path passes the device's own command byte.
            wRESPOSTA_ONLINE = ProcessaAcessoOnline(Registro.NIdentificador, Registro.EquipamentoID, Registro.EhSaida, 255, False, DateTime.MinValue, TipoPeriferico, False, False)

            TipoPeriferico = Nothing
            If wRESPOSTA_ONLINE.TempoMensagem = 0 Then wRESPOSTA_ONLINE.TempoMensagem = 3
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

        Try
            ' The Liberacao value is sent as it is, with no translation to kernel codes as in the
            ' 7x path.
            objSECMCANET(y).EnviaRespostaOnline(wRESPOSTA_ONLINE.Liberacao, wRESPOSTA_ONLINE.Mensagem, wRESPOSTA_ONLINE.TempoMensagem)
            log_comu.SalvarLinha(TipoPacoteRegistro.ServerOnline, Registro.EquipamentoID.ToString("00000") & " " & CInt(wRESPOSTA_ONLINE.Liberacao).ToString() & " " & wRESPOSTA_ONLINE.Mensagem)
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try
    End Sub

    ''' <summary>
    ''' A turnstile sensor pulse records a rotation with an empty identifier, marked "S" for exit
    ''' and "E" otherwise. The log line looks like "00042 - GIRO: S".
    ''' </summary>
    Private Sub objSECMCANET_SensorGiroCatraca(ByVal EquipamentoID As Integer, ByVal EhSaida As Boolean)
        Dim Sts As Char
        Dim Texto As Text.StringBuilder = New Text.StringBuilder

        If EhSaida Then
            Sts = "S"c
        Else
            Sts = "E"c
        End If

        Texto.Append(EquipamentoID.ToString("00000"))
        Texto.Append(" - ")
        Texto.Append(minhaSESSAO.TraduzPalavra("Giro", False, False).ToUpper)
        Texto.Append(": ")
        Texto.Append(Sts)

        log_comu.SalvarLinha(TipoPacoteRegistro.ServidorEquipamentos, Texto.ToString)

        GravaGiro(EquipamentoID, Sts, "")
    End Sub

    Private Sub objSECMCANET_MudouEstadoOnline(ByVal Conectado As Boolean, ByVal EquipamentoID As Integer)
        Dim y As Integer
        ' EquipamentoIndice starts at lstEQUIPAMENTOS.Count as the not-found value. The log line
        ' is written before the search, so it appears even for unknown equipment.
        Dim EquipamentoIndice As Integer = lstEQUIPAMENTOS.Count
        Dim Texto As Text.StringBuilder = New Text.StringBuilder
        Dim objPROCESSOS As Processos

        Texto.Append(EquipamentoID.ToString("00000"))
        Texto.Append(" - ")
        If Conectado Then
            Texto.Append(minhaSESSAO.TraduzPalavra("Conectado", False, False))
        Else
            Texto.Append(minhaSESSAO.TraduzPalavra("Desconectado", False, False))
        End If

        log_comu.SalvarLinha(TipoPacoteRegistro.ServidorEquipamentos, Texto.ToString())

        Try
            For y = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(y).ID = EquipamentoID Then
                    EquipamentoIndice = y
                    Exit For
                End If
            Next


            If EquipamentoIndice >= arrCONFIGS.Length Then Exit Sub

            ' The stored state is updated first, and the connected or disconnected process chosen
            ' from it then runs, when its ID is nonzero.
            arrCONFIGS(EquipamentoIndice).Conectado = Conectado
            objPROCESSOS = New Processos(minhaSESSAO)

            If arrCONFIGS(EquipamentoIndice).Conectado Then
                If lstEQUIPAMENTOS(EquipamentoIndice).ProcessoConectadoID <> 0 Then
                    objPROCESSOS.ExecutaProcesso(lstEQUIPAMENTOS(EquipamentoIndice).ProcessoConectadoID, Me)
                End If
            End If

            If arrCONFIGS(EquipamentoIndice).Conectado = False Then
                If lstEQUIPAMENTOS(EquipamentoIndice).ProcessoDesconectadoID <> 0 Then
                    objPROCESSOS.ExecutaProcesso(lstEQUIPAMENTOS(EquipamentoIndice).ProcessoDesconectadoID, Me)
                End If
            End If

        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
        End Try
    End Sub

    ''' <summary>
    ''' An offline batch from SecMCANet is processed at once by a new ComunicacaoOffline, with
    ''' Nothing as the second argument.
    ''' </summary>
    Private Sub objSECMCANET_ReceberRegistrosOff(ByVal RegistrosOff As List(Of stuDADOSOFFLINE))
        Dim comOff As ComunicacaoOffline
        comOff = New ComunicacaoOffline(minhaSESSAO)
        comOff.ProcessaRegistrosOffline(RegistrosOff, Nothing)
    End Sub

    Private Sub objSECMCANET_LogComunicacao(ByVal Texto As String)
        log_comu.SalvarLinha(TipoPacoteRegistro.ServidorEquipamentos, Texto)
    End Sub
#End Region

    ''' <summary>
    ''' Collects offline records from MCANET. The count is taken before processing, and the start
    ''' line lists the equipment IDs. The completion line is written only when records existed.
    ''' ApagarListaDadosOffline runs last, so if processing throws, the list is not cleared.
    ''' </summary>
    Private Sub objMCANET_RecebeuRegistrosOffline(ByVal EquipamentosOnline As List(Of Integer)) Handles objMCANET.RecebeuRegistrosOffline
        Dim Total As Integer
        Dim objCOMUNICACAO As ComunicacaoOffline
        Dim lstDados As List(Of Galnelia.Comum.stuDADOSOFFLINE)

        objCOMUNICACAO = New ComunicacaoOffline(minhaSESSAO)

        lstDados = objMCANET.RetornarListaDadosOffline()
        Total = lstDados.Count

        log_comu.SalvarLinha(TipoPacoteRegistro.ServidorEquipamentos, minhaSESSAO.TraduzPalavra("Inicia coleta registros offline", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamentos", False, False) & " :" & String.Join(", ", EquipamentosOnline.ToArray()))

        objCOMUNICACAO.ProcessaRegistrosOffline(lstDados, Nothing)

        If Total > 0 Then
            log_comu.SalvarLinha(TipoPacoteRegistro.ServidorEquipamentos, minhaSESSAO.TraduzPalavra("Coletados", False, False) & " " & Total.ToString & " " & minhaSESSAO.TraduzPalavra("registros", False, False).ToLower & " - " & minhaSESSAO.TraduzPalavra("Equipamentos", False, False) & " :" & String.Join(",", EquipamentosOnline.ToArray()))
        End If

        objMCANET.ApagarListaDadosOffline()
    End Sub

#End Region

End Class
