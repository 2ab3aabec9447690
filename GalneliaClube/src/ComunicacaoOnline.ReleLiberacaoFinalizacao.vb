' Relay triggering, access release and shutdown for connected access-control equipment, within the
' ComunicacaoOnline class that serves IWCFServicoOnline. Each operation finds a device by its ID
' in lstEQUIPAMENTOS and reads its connection state from arrCONFIGS at the same index. It then
' dispatches on the brand name from ListaEquipamentosDisponiveis to the brand handler objects and
' lists held by the class. Finalizar stops one device, or with ID 0 every device, the batch
' dictionary, the relay boards and the service host. The template queries turn a fingerprint into
' a person number and an access decision.
Imports Galnelia.Comum
Imports Galnelia.Comum.Biometria
Imports System.Threading
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.Impressao.Relatorios


Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline


#Region "Definições de variáveis"


#End Region

#Region "Acionadores de equipamentos secundários"

    ''' <summary>
    ''' Fires relays on every secondary board whose IDEquipEspecial equals EquipEspecialID.
    ''' TemposReles is a semicolon-separated list with one time per relay: the first three go to the
    ''' first matching mHPlaca board and up to twenty-four go to each matching mMIOSeries board.
    ''' Both arrays are searched, so an ID present in both fires both.
    ''' </summary>
    Sub EquipEspeciasAcionarRele(ByVal EquipEspecialID As Int32, ByVal TemposReles As String)

        Dim i As Int32 = 0
        ' Splits on ';'. For example "5;0;2" gives three entries, so relays 1 and 3 get times 5
        ' and 2 and relay 2 gets 0.
        Dim VetTemposReles As String() = TemposReles.Split(";")
        Dim _tempo1, _tempo2, _tempo3 As Byte

        If Not IsNothing(mHPlaca) Then
            'Se estiver encerrada conexão ou se ainda vai tentar conectar

            For i = 0 To mHPlaca.Length - 1

                ' Stops at the first match, so only one board of this kind fires. When none
                ' matches, the loop ends with i equal to the array length.
                If mHPlaca(i).IDEquipEspecial = EquipEspecialID Then
                    Exit For
                End If

            Next

            ' i equal to Length means no board matched, and indexing with it would go past the end
            ' of the array.
            If Not i = mHPlaca.Length Then
                ' Each string converts to Byte implicitly. A missing entry, a non-numeric entry or
                ' a value above 255 throws, and the exception is swallowed. The assignments stop
                ' there and the later times keep their zero default, so "5" alone fires relay 1
                ' for 5 and leaves relays 2 and 3 at 0.
                Try
                    _tempo1 = VetTemposReles(0)
                    _tempo2 = VetTemposReles(1)
                    _tempo3 = VetTemposReles(2)
                Catch ex As Exception

                End Try

                mHPlaca(i).AcionaReles(_tempo1, _tempo2, _tempo3)

            End If

        End If

        If Not IsNothing(mMIOSeries) Then
            'Se estiver encerrada conexão ou se ainda vai tentar conectar

            For i = 0 To mMIOSeries.Length - 1

                ' Unlike the mHPlaca search there is no Exit For, so every MIO board carrying this
                ' ID is fired.
                If mMIOSeries(i).DadosEquipamento.IDEquipEspecial = EquipEspecialID Then

                    Dim TemposRele As Galnelia.Comum.CommboxMIO.stuRelesAcionar

                    ' A fresh structure is built per board, so times left unset by a short list
                    ' stay at their default instead of carrying over from another board.
                    TemposRele = New Galnelia.Comum.CommboxMIO.stuRelesAcionar()

                    Try 'CommboxMobileComando - pode mandar até 24 tempos de rele

                        ' Same partial fill as above. With "3;3" only Tempo1 and Tempo2 are set,
                        ' the read of index 2 throws, Tempo3 to Tempo24 keep their defaults, and
                        ' AcionaRele is still called.
                        TemposRele.Tempo1 = VetTemposReles(0)
                        TemposRele.Tempo2 = VetTemposReles(1)
                        TemposRele.Tempo3 = VetTemposReles(2)
                        TemposRele.Tempo4 = VetTemposReles(3)
                        TemposRele.Tempo5 = VetTemposReles(4)
                        TemposRele.Tempo6 = VetTemposReles(5)
                        TemposRele.Tempo7 = VetTemposReles(6)
                        TemposRele.Tempo8 = VetTemposReles(7)
                        TemposRele.Tempo9 = VetTemposReles(8)
                        TemposRele.Tempo10 = VetTemposReles(9)
                        TemposRele.Tempo11 = VetTemposReles(10)
                        TemposRele.Tempo12 = VetTemposReles(11)
                        TemposRele.Tempo13 = VetTemposReles(12)
                        TemposRele.Tempo14 = VetTemposReles(13)
                        TemposRele.Tempo15 = VetTemposReles(14)
                        TemposRele.Tempo16 = VetTemposReles(15)
                        TemposRele.Tempo17 = VetTemposReles(16)
                        TemposRele.Tempo18 = VetTemposReles(17)
                        TemposRele.Tempo19 = VetTemposReles(18)
                        TemposRele.Tempo20 = VetTemposReles(19)
                        TemposRele.Tempo21 = VetTemposReles(20)
                        TemposRele.Tempo22 = VetTemposReles(21)
                        TemposRele.Tempo23 = VetTemposReles(22)
                        TemposRele.Tempo24 = VetTemposReles(23)

                    Catch ex As Exception

                    End Try

                    mMIOSeries(i).AcionaRele(TemposRele)

                End If

            Next
        End If


    End Sub


#End Region

    ''' <summary>
    ''' Receives the SalvarLog event raised by objTOPDATA and writes the line to the shared
    ''' communication log, so Topdata messages land in the same log as the rest of this class.
    ''' </summary>
    Private Sub SalvarLog(ByVal Tipo As TipoPacoteRegistro, ByVal Linha As String) Handles objTOPDATA.SalvarLog
        log_comu.SalvarLinha(Tipo, Linha)
    End Sub

#Region "Liberação de acesso"

    ''' <summary>
    ''' Releases access on one device and returns whether anything was actually fired. The first
    ''' lstEQUIPAMENTOS entry with this ID decides the brand, and arrCONFIGS is read at the same
    ''' index, so both lists must stay aligned. Brands or models without a branch here return False
    ''' without error. Any exception raises GerouException and restarts the online service.
    ''' </summary>
    Public Function LiberarAcesso(IDEquipamento As Int32, respostaOnline As Galnelia.Comum.stuRESPOSTA_ONLINE) As Boolean Implements IWCFServicoOnline.LiberarAcesso

        Try
            Dim Tempo As Byte

            'Se seriais estiverem Fechadas ou fechando sai fora.
            If lstEQUIPAMENTOS Is Nothing Then
                Return False
            End If

            'Passei lista para verificar a que pertence o IDEquipamento é do mesmo tipo que ta escutando (era para acionar a catraca ou a fechadura)
            Dim ListaEquipDisp As New ListaEquipamentosDisponiveis(minhaSESSAO)
            Dim Acionou As Boolean = False

            Dim marcaequip As String

            For i As Int32 = 0 To lstEQUIPAMENTOS.Count - 1

                If lstEQUIPAMENTOS(i).ID = IDEquipamento Then

                    Tempo = lstEQUIPAMENTOS(i).TempoMsg
                    ' A TempoMsg of zero falls back to 3, so the Henry 7x release time and the
                    ' Topdata and Tecnibra message time are never zero.
                    If Tempo = 0 Then
                        Tempo = 3
                    End If


                    ' Upper-cased so the Case labels match whatever casing RetornaMarca returns.
                    marcaequip = ListaEquipDisp.RetornaMarca(lstEQUIPAMENTOS(i).Tipo).ToUpper()

                    ' A denied answer stops every brand except Galnelia before any device is
                    ' touched. Galnelia receives respostaOnline itself and can show the
                    ' denial.
                    If marcaequip <> "GALNELIA" AndAlso respostaOnline.Liberacao = TiposRespostaOnline.NaoAutorizado Then
                        Return False
                    End If

                    Select Case marcaequip

                        Case "HENRY"
                            ' Henry devices are only driven while the parallel config says they
                            ' are connected; otherwise Acionou stays False.
                            If arrCONFIGS(i).Conectado Then
                                If lstEQUIPAMENTOS(i).Tipo = TipoHenry.HenryPrimme Then

                                    ' Looks up the Primme handler by device ID. If none exists, no
                                    ' release is sent and Acionou stays False.
                                    For i2 = 0 To objPRIMME.Count - 1

                                        If objPRIMME(i2).DadosEquipamentoOnline.ID = lstEQUIPAMENTOS(i).ID Then
                                            objPRIMME(i2).EnviarLiberacaoCatracaUnica()
                                            Acionou = True
                                            Exit For
                                        End If
                                    Next

                                Else

                                    'Verificando se eh um Henry 7x
                                    If lstEQUIPAMENTOS(i).VersaoEpron = 7 Then

                                        ' Only version 7 has a path here; Henry devices that are
                                        ' neither Primme nor version 7 fall through with Acionou
                                        ' False. The turnstile command carries the release time,
                                        ' and the steps below run only when the kernel accepts it.
                                        If mKernel.EnviaTipoCatraca(arrCONFIGS(i).H7xIndice, Kernel7x.SStatusGiro.gsSentido, Tempo) = True Then

                                            'Pode liberar, manda liberacao (causando giro de 180 graus)
                                            Dim indiceGiro As Int32

                                            ' Deadline for the return-control step. With Tempo 3
                                            ' it is now plus three seconds.
                                            arrCONFIGS(i).DataHoraControlarGiro = Now.AddSeconds(Tempo)

                                            Acionou = True

                                            ' Copied into a variable declared in this block so the
                                            ' thread's lambda captures this index rather than the
                                            ' loop variable.
                                            indiceGiro = i

                                            'Thread de controle de retorno da catraca
                                            Dim x As New Threading.Thread(Sub() ControlarTrava(indiceGiro, Tempo))
                                            ' ControlarTrava runs on its own thread so
                                            ' LiberarAcesso returns at once instead of waiting out
                                            ' the release time.
                                            x.Start()

                                        End If

                                    End If

                                End If

                            End If

                        Case "TOPDATA"

                            If arrCONFIGS(i).Conectado Then
                                'Topdata, não manda pra catraca, mas monta string de acesso liberado 
                                Dim respOnline As Galnelia.Comum.stuRESPOSTA_ONLINE
                                ' Topdata gets a fresh release response rather than the caller's
                                ' respostaOnline. Each word is padded to 16 characters, so
                                ' "Acesso" and "Liberado" give a 32-character message made of two
                                ' 16-character fields.
                                respOnline = New Galnelia.Comum.stuRESPOSTA_ONLINE
                                respOnline.Mensagem = minhaSESSAO.TraduzPalavra("Acesso").PadRight(16, " ") + minhaSESSAO.TraduzPalavra("Liberado").PadRight(16, " ")
                                respOnline.Liberacao = TiposRespostaOnline.Liberado
                                respOnline.TempoMensagem = Tempo

                                objTOPDATA.ResponderOnline(lstEQUIPAMENTOS(i), respOnline, False)
                                Acionou = True

                            End If

                        Case "GALNELIA"

                            ' For Galnelia the handler decides whether triggering is enabled for
                            ' this ID. Only then is the caller's respostaOnline passed on, which
                            ' may be the denial let through above.
                            Acionou = objSECBIO.AcionamentoAtivado(IDEquipamento)

                            If Acionou Then
                                objSECBIO.LiberarAcesso(IDEquipamento, Galnelia.Comum.BiometriaGalnelia.TipoLiberacao.Padrao, respostaOnline)
                            End If

                        Case "PROVEU"

                            ' The handler's own result is returned. The time argument is the
                            ' constant 3, not Tempo.
                            Acionou = objPROVEU.LiberarAcesso(IDEquipamento, 3)

                        Case "TRIX"

                            ' Trix needs the full equipment record, so it is reloaded by ID
                            ' instead of using the list entry.
                            Dim equip As New Equipamentos(minhaSESSAO)
                            Dim dadosEq As New Equipamentos.stuEQUIPAMENTO
                            equip.LocalizarEquipamento(IDEquipamento, dadosEq)
                            Acionou = objTRIX.LiberarAcesso(dadosEq, TrixXTM.TipoLiberacao.Padrao)

                        Case "DIGICON"

                            If lstEQUIPAMENTOS(i).Tipo = TipoEquipamento.mcaNet OrElse lstEQUIPAMENTOS(i).Tipo = TipoEquipamento.mcaNetIDF Then
                                ' Success is read as the absence of a communication error in the
                                ' handler's result. Other Digicon types leave Acionou False.
                                Acionou = Not objMCANET.LiberarAcesso(lstEQUIPAMENTOS(i)).ErroComunicacao
                            End If

                        Case "TECNIBRA"

                            ' Only the TTCA_IHM model is released. It gets the same padded
                            ' 32-character message built for Topdata, sent to the objTEC handler
                            ' whose EquipamentoID matches.
                            If lstEQUIPAMENTOS(i).Tipo = EqGalnelia.TTCA_IHM Then

                                Dim respOnline As Galnelia.Comum.stuRESPOSTA_ONLINE
                                respOnline = New Galnelia.Comum.stuRESPOSTA_ONLINE
                                respOnline.Mensagem = minhaSESSAO.TraduzPalavra("Acesso").PadRight(16, " ") + minhaSESSAO.TraduzPalavra("Liberado").PadRight(16, " ")
                                respOnline.Liberacao = TiposRespostaOnline.Liberado
                                respOnline.TempoMensagem = Tempo

                                For i2 = 0 To objTEC.Count - 1

                                    If lstEQUIPAMENTOS(i).ID = objTEC(i2).EquipamentoID Then
                                        objTEC(i2).LiberarAcesso(respOnline)
                                        Acionou = True
                                        Exit For
                                    End If

                                Next

                            End If

                    End Select


                    ' Only releases that fired are written to the log.
                    If Acionou = True Then
                        log_comu.SalvarLinha(Galnelia.Comum.TipoPacoteRegistro.Manual, _
                                             minhaSESSAO.TraduzPalavra("Libera acesso") + " - " + minhaSESSAO.TraduzPalavra("Equipamento") + " ID: " + IDEquipamento.ToString())
                    End If
                    ' Returns inside the loop, so later entries with the same ID are never tried.
                    Return Acionou

                End If
            Next

        Catch ex As Exception

            RaiseEvent GerouException(ex)

            ' After an exception the whole online service is restarted before failure is reported.
            ReiniciarServicoOnline()

            Return False

        End Try

        ' Reached only when no equipment in the list has this ID.
        Return False

    End Function

#End Region

#Region "Controlador Sub Finalizar"

    ''' <summary>
    ''' Stops communication with one device, or with every device when IDEquipamento is 0. The
    ''' result starts True; only a failed RemoveCard on a Henry 7x turns it False, and an exception
    ''' returns False after raising GerouException. A full stop also finalizes the batch dictionary,
    ''' marks the server inactive in the saved config, closes the service host and disconnects the
    ''' relay boards. A single stop instead waits one second at the end.
    ''' </summary>
    Public Function Finalizar(Optional IDEquipamento As Int32 = 0) As Boolean Implements IWCFServicoOnline.Finalizar

        Finalizar = True

        Try
            Dim ContinuaFinalizacao As Boolean

            Dim ListaEquipDisp As New ListaEquipamentosDisponiveis(minhaSESSAO)

            ' lstEQUIPAMENTOS is used without a null check, so calling this before the list exists
            ' lands in the Catch and returns False.
            For cont As Int32 = 0 To lstEQUIPAMENTOS.Count - 1

                ContinuaFinalizacao = True

                ' With a specific ID every other entry is skipped; ID 0 processes all of them.
                If IDEquipamento <> 0 AndAlso lstEQUIPAMENTOS(cont).ID <> IDEquipamento Then ContinuaFinalizacao = False

                Dim equipamento As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO = lstEQUIPAMENTOS(cont)

                ' With a specific ID, entries configured for serial 485 are also skipped,
                ' including the requested one, so those are only stopped by a full stop.
                If IDEquipamento <> 0 AndAlso arrCONFIGS(cont).H7xConfig.Serial485 Then
                    ContinuaFinalizacao = False
                End If

                If ContinuaFinalizacao Then

                    log_comu.SalvarLinha(Galnelia.Comum.TipoPacoteRegistro.Manual, _
                                         minhaSESSAO.TraduzPalavra("Finaliza") + " - " + minhaSESSAO.TraduzPalavra("Equipamento") + " ID:" + _
                                         lstEQUIPAMENTOS(cont).ID.ToString("00000"))


                    'parou de processar
                    'Se não estiver processando por 5 segundos segue a vida
                    For i As Int32 = 1 To 10
                        ' Waits up to 10 × 500 ms = 5 s for the entry's processing flag to clear,
                        ' then continues whether or not it did.
                        If Not arrCONFIGS(cont).Processando Then Exit For
                        Threading.Thread.Sleep(500)
                    Next

                    Dim marcaequip As String = ListaEquipDisp.RetornaMarca(equipamento.Tipo)

                    'Finaliza conforme a marca do servidor
                    If marcaequip = "Henry" And Not equipamento.Tipo = 10 Then

                        'Não é primme
                        If equipamento.Tipo <> TipoHenry.HenryPrimme Then

                            'Checa se eh Paradigma
                            If equipamento.VersaoEpron = 7 Then

                                'Seta Conectado = False para nao chamar o bizarro la dentro do Henry7x.VB
                                mKernel.SetConectado(arrCONFIGS(cont).H7xIndice, False)

                                Try
                                    ' RemoveCard reports failure through its return value, which
                                    ' becomes the method's result. An exception is only logged by
                                    ' GravaErro and leaves the result True.
                                    If mKernel.RemoveCard(arrCONFIGS(cont).H7xIndice) = False Then
                                        Finalizar = False
                                    End If

                                    ' The index is set to -99 only when RemoveCard returned
                                    ' without throwing.
                                    arrCONFIGS(cont).H7xIndice = -99

                                Catch ex As Exception

                                    GravaErro(minhaSESSAO, ex)

                                End Try

                                ' The connection flags are cleared even when RemoveCard failed or
                                ' threw.
                                arrCONFIGS(cont).Conectado = False
                                arrCONFIGS(cont).TentouConectar = False

                            ElseIf equipamento.VersaoEpron = 6 Then


                                ' The upper bound is fixed when the loop starts, so the Exit For
                                ' right after RemoveAt keeps the shortened list from being indexed
                                ' past its end. The same pattern recurs for each handler list
                                ' below.
                                For ih6x As Int32 = 0 To objHENRY6x.Count - 1
                                    If objHENRY6x(ih6x).EquipamentoID = equipamento.ID Then

                                        'Liberação do serial
                                        objHENRY6x(ih6x).PararPoolingOnline()
                                        objHENRY6x.RemoveAt(ih6x)
                                        Exit For

                                    End If
                                Next


                                arrCONFIGS(cont).Conectado = False
                                arrCONFIGS(cont).TentouConectar = False

                            End If
                        Else 'Código abaixo é pra primme


                            ' Primme handlers are finalized and removed from objPRIMME by device
                            ' ID. A Primme without a handler still has its flags cleared.
                            For ipm As Int32 = 0 To objPRIMME.Count - 1
                                If objPRIMME(ipm).DadosEquipamentoOnline.ID = equipamento.ID Then
                                    objPRIMME(ipm).FinalizaOnline()
                                    objPRIMME.RemoveAt(ipm)
                                    Exit For
                                End If
                            Next

                            arrCONFIGS(cont).Conectado = False
                            arrCONFIGS(cont).TentouConectar = False

                        End If

                    ElseIf marcaequip.ToUpper() = "TOPDATA" Then

                        ' A single-ID stop only pauses that device when it communicates through
                        ' the server. Otherwise, even for a single ID, FinalizarOnline stops the
                        ' Topdata handler as a whole.
                        If IDEquipamento <> 0 AndAlso lstEQUIPAMENTOS(cont).ComunicarServidor Then
                            objTOPDATA.PausarComunicacao(IDEquipamento)
                        Else
                            objTOPDATA.FinalizarOnline()
                        End If

                        arrCONFIGS(cont).Conectado = False
                        arrCONFIGS(cont).TentouConectar = False

                    ElseIf marcaequip.ToUpper() = "DIGICON" Then

                        ' MCALAN devices have their own handler per device in objSECMCANET.
                        If equipamento.Tipo = enumTIPO_EQUIPAMENTO.MCALAN Then

                            For imcn As Int32 = 0 To objSECMCANET.Count - 1
                                If objSECMCANET(imcn).EquipamentoID = equipamento.ID Then
                                    objSECMCANET(imcn).FinalizaOnline()
                                    objSECMCANET.RemoveAt(imcn)
                                    Exit For
                                End If
                            Next

                            arrCONFIGS(cont).Conectado = False
                            arrCONFIGS(cont).TentouConectar = False

                        End If

                        ' mcaNet devices share objMCANET, which is only finalized on a full stop.
                        ' A single-ID stop leaves them running and their flags untouched.
                        If equipamento.Tipo = TipoEquipamento.mcaNet OrElse equipamento.Tipo = TipoEquipamento.mcaNetIDF Then
                            If IDEquipamento = 0 Then
                                objMCANET.FinalizarOnline()
                            End If
                        End If

                    ElseIf marcaequip.ToUpper() = "TECNIBRA" Then

                        ' Tecnibra handlers are disconnected and removed; this branch does not
                        ' change the connection flags in arrCONFIGS.
                        For itec As Int32 = 0 To objTEC.Count - 1
                            If objTEC(itec).EquipamentoID = equipamento.ID Then
                                objTEC(itec).Desconectar()
                                objTEC.RemoveAt(itec)
                                Exit For
                            End If
                        Next

                    ElseIf marcaequip.ToUpper() = "TRIX" OrElse marcaequip.ToUpper() = "CONTROL ID" Then

                        arrCONFIGS(cont).Conectado = False
                        arrCONFIGS(cont).TentouConectar = False

                        If equipamento.Tipo = enumTIPO_EQUIPAMENTO.TRIX Then 'TRIX XTM
                            If IDEquipamento = 0 Then
                                objTRIX.FinalizarOnline()
                            Else
                                objTRIX.FinalizarOnline(IDEquipamento)
                            End If
                        ElseIf equipamento.Tipo = enumTIPO_EQUIPAMENTO.TRIXZK OrElse equipamento.Tipo = 26 Then
                            ' Every Trix ZK handler is disconnected, not just the one with this
                            ' ID.
                            For itrxzk As Int32 = 0 To objTRIXZK.Count - 1
                                objTRIXZK(itrxzk).Desconectar()
                            Next
                        End If

                    ElseIf marcaequip.ToUpper() = "IR/Schlage".ToUpper() Then

                        arrCONFIGS(cont).Conectado = False
                        arrCONFIGS(cont).TentouConectar = False

                        ' Polling is stopped before Dispose, and then the handler is dropped from
                        ' objIR.
                        For ii As Int32 = 0 To objIR.Count - 1
                            If objIR(ii).EquipamentoID = equipamento.ID Then
                                objIR(ii).PararPooling()
                                objIR(ii).Dispose()
                                objIR.RemoveAt(ii)
                                Exit For
                            End If
                        Next

                    ElseIf marcaequip.ToUpper() = "MAXTEL" Then

                        arrCONFIGS(cont).Conectado = False
                        arrCONFIGS(cont).TentouConectar = False

                        For ii As Int32 = 0 To objMAXTEL.Count - 1
                            If objMAXTEL(ii).EquipamentoID = equipamento.ID Then
                                objMAXTEL(ii).PararOnline()
                                objMAXTEL.RemoveAt(ii)
                                Exit For
                            End If
                        Next

                    ElseIf marcaequip.ToUpper() = "PROVEU" Then

                        ' Proveu is only stopped on a full stop, so the ID passed to
                        ' FinalizaOnline is always 0. A single-ID stop leaves Proveu untouched.
                        If IDEquipamento = 0 Then
                            arrCONFIGS(cont).Conectado = False
                            arrCONFIGS(cont).TentouConectar = False
                            objPROVEU.FinalizaOnline(IDEquipamento)
                        End If


                    ElseIf marcaequip.ToUpper() = "GALNELIA" Then

                        arrCONFIGS(cont).Conectado = False
                        arrCONFIGS(cont).TentouConectar = False

                        ' Stops the whole Galnelia handler whatever ID was given.
                        objSECBIO.PararOnline()

                    ElseIf marcaequip.ToUpper() = "CQS" Then
                        arrCONFIGS(cont).Conectado = False
                        arrCONFIGS(cont).TentouConectar = False
                        ' CQS takes either a full stop or a per-device stop, depending on the ID.
                        If IDEquipamento = 0 Then
                            objCQSTCA.FinalizarOnline()
                        Else
                            objCQSTCA.FinalizarOnline(IDEquipamento)
                        End If
                    ElseIf marcaequip.ToUpper() = "VETRONIC" Then

                        ' Vetronic and Dimep follow the same find, stop and remove pattern, then
                        ' clear the flags.
                        For iv As Integer = 0 To objVETRONIC.Count - 1
                            If objVETRONIC(iv).EquipamentoId = equipamento.ID Then
                                objVETRONIC(iv).FinalizarOnline()
                                objVETRONIC.RemoveAt(iv)
                                Exit For
                            End If
                        Next

                        arrCONFIGS(cont).Conectado = False
                        arrCONFIGS(cont).TentouConectar = False

                    ElseIf marcaequip.ToUpper() = "DIMEP" Then

                        For id1 As Int32 = 0 To objDIMEP.Count - 1
                            If objDIMEP(id1).EquipamentoId = equipamento.ID Then
                                objDIMEP(id1).Desconectar()
                                objDIMEP.RemoveAt(id1)
                                Exit For
                            End If
                        Next

                        arrCONFIGS(cont).Conectado = False
                        arrCONFIGS(cont).TentouConectar = False

                    End If

                End If

            Next

            'Se é equipamento em lote (novos.vb) finalizar todos

            If Not objEQUIP_ONLINE Is Nothing Then
                If IDEquipamento = 0 Then
                    ' On a full stop every batch device is finalized first, and the dictionary is
                    ' cleared after the loop, because removing entries inside For Each would break
                    ' the enumeration.
                    For Each equipOnline In objEQUIP_ONLINE.Values
                        equipOnline.Finalizar()
                    Next
                    objEQUIP_ONLINE.Clear()
                ElseIf objEQUIP_ONLINE.ContainsKey(IDEquipamento) Then
                    ' Only an ID that is in the batch is stopped and removed here. Any other
                    ' ID was already handled by the loop above.
                    objEQUIP_ONLINE(IDEquipamento).Finalizar()
                    objEQUIP_ONLINE.Remove(IDEquipamento)
                End If
            End If

            If IDEquipamento = 0 Then
                ' Persisting the flag as False records that the online server is no longer active.
                minhaSESSAO.SalvarConfig("ServidorOnline_Ativo", "False")

                If Not IsNothing(mSERVICE_HOST) Then
                    'tentar finalizar o servidor Web/WCF
                    Try

                        ' A failure while closing the host is ignored, so the relay boards below
                        ' are still disconnected.
                        mSERVICE_HOST.Close()

                    Catch ex As Exception

                    End Try
                End If

                'Finaliza placa henry
                If Not mHPlaca Is Nothing Then

                    'Se estiver encerrada conexão ou se ainda vai tentar conectar
                    For iHP As Int32 = 0 To mHPlaca.Length - 1
                        mHPlaca(iHP).Desconectar()
                    Next

                End If

                If Not mMIOSeries Is Nothing Then

                    'Se estiver encerrada conexão ou se ainda vai tentar conectar
                    For iHP As Int32 = 0 To mMIOSeries.Length - 1
                        mMIOSeries(iHP).Desconectar()
                    Next

                End If
            Else 'Temos que baixar 1 ciclo a finalização para não dar estouro se estiver rodando uma thread
                Threading.Thread.Sleep(1000)
            End If

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Looks up the person matching a fingerprint template. On any exception it raises
    ''' GerouException, restarts the online service and returns an empty string.
    ''' </summary>
    Public Function ConsultaTemplateServidor(ByVal DadosTemplate As Galnelia.Comum.ScannersDigitais.TemplateScanner, ByVal tipoDigital As Galnelia.Comum.ScannersDigitais.TiposBiometrias) As String Implements IWCFServicoOnline.ConsultaTemplateServidor
        Try
            Return ProcuraPessoaTemplate(DadosTemplate, tipoDigital)

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Answers a Suprema reader. The template is matched to a person number, the access rules run
    ''' for that equipment and direction, and the reply carries the message, the person ID and
    ''' whether access was denied. Unlike the other lookup, exceptions are not caught here.
    ''' </summary>
    Public Function ConsultaTemplateAcessoSuprema(ByVal Dados As stuACESSO_SUPREMA) As stuRESPOSTA_ACESSO_SUPREMA Implements IWCFServicoOnline.ConsultaTemplateAcessoSuprema

        ' Only the template is set on the scanner object, and no biometric type is passed.
        Dim Numero As String = ProcuraPessoaTemplate(New ScannersDigitais.TemplateScanner() With {.Template = Dados.Template})
        Dim respAcessoSum As New stuRESPOSTA_ACESSO_SUPREMA
        Dim objCons As New Consultas(minhaSESSAO)
        respAcessoSum.DataHora = Now

        If Not String.IsNullOrEmpty(Numero) Then

            Dim respOn As stuRESPOSTA_ONLINE = ProcessaAcessoOnline(Numero, Dados.EquipamentoID, Dados.Saida)

            ' Single quotes in the number are doubled so it stays inside the SQL string literal. A
            ' number with no person row gives PessoaID 0.
            Using tempTAB As DataTable = objCons.RetornaTabela("select id from pessoas where n_identificador = '" & Numero.Replace("'", "''") & "'")
                If tempTAB.Rows.Count > 0 Then
                    respAcessoSum.PessoaID = tempTAB.Rows(0)("id")
                Else
                    respAcessoSum.PessoaID = 0
                End If
            End Using

            respAcessoSum.Resposta = respOn.Mensagem
            ' Only NaoAutorizado is treated as a denial.
            respAcessoSum.Negado = (respOn.Liberacao = TiposRespostaOnline.NaoAutorizado)

        Else
            ' With translations that return each word unchanged, the reply reads "ACESSO NEGADO
            ' Digital não encontrada".
            respAcessoSum.Resposta = minhaSESSAO.TraduzPalavra("ACESSO").ToUpper() & " " & minhaSESSAO.TraduzPalavra("NEGADO").ToUpper() & " " & _
                                     minhaSESSAO.TraduzPalavra("Digital") & " " & minhaSESSAO.TraduzPalavra("não encontrada").ToLower()
            respAcessoSum.Negado = True
        End If

        Return respAcessoSum

    End Function

    Public Function PararEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean Implements IWCFServicoOnline.PararEquipamentoServidor
        ' Called with 0 this stops every device, since Finalizar treats 0 as all.
        Return Me.Finalizar(IDEquipamento)
    End Function

    Public Function ConectarOnlineEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean Implements IWCFServicoOnline.ConectarOnlineEquipamentoServidor
        Return Me.Iniciar(IDEquipamento)
    End Function

    ''' <summary>
    ''' Reports the connection flag of the first entry with this ID. When the list is missing or no
    ''' entry matches, the function ends without Return and yields False, the Boolean default.
    ''' </summary>
    Public Function VerificaStatusEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean Implements IWCFServicoOnline.VerificaStatusEquipamentoServidor
        If Not lstEQUIPAMENTOS Is Nothing Then
            For a = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(a).ID = IDEquipamento Then
                    Return arrCONFIGS(a).Conectado
                End If
            Next
        End If
    End Function

#End Region

End Class
