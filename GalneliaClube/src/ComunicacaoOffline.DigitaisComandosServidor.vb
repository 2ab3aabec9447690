' Reads and writes biometric templates between the program and access-control devices, and sends
' pause and resume commands to a separate communication service over net.tcp. RecebeDigitais and
' EnviaDigitais follow one sequence. They look up the device, claim it with MarcaComunicando
' unless the call already comes from the service, and pause its online session through
' EnviaComandoDescontectar. They then either forward the whole request to the service or pick a
' vendor driver by brand name, and finally resume with EnviaComandoConectar and release the claim.
' Driver instances are class fields: some are reused from the online session, some are cached
' across calls and others are created and cleared per call. Results travel back in
' stuRESPOSTA_OFFLINE, whose ErroComunicacao and MensagemErro carry the failures caught here.
Imports Galnelia.Comum

Partial Public Class ComunicacaoOffline

    Implements IDisposable

#Region "Receber Digitais"

    ''' <summary>
    ''' Reads templates from a device into Lista, which is passed on to the service or the chosen
    ''' driver. With ComunicandoServidor True, the claim, pause and resume are all skipped and the
    ''' device is handled directly, so a call coming from the service does not loop back to it. The
    ''' claim is taken before the Try, so a device already claimed returns MSG_JA_COMUNICANDO
    ''' without the Finally releasing a claim this call never took. Driver exceptions are not caught
    ''' here: the Finally still resumes and releases, then the exception reaches the caller.
    ''' </summary>
    Public Function RecebeDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais, _
                                   Optional ByVal ComunicandoServidor As Boolean = False) As Comum.stuRESPOSTA_OFFLINE

        Dim objEQUIP As New Comum.Equipamentos(minhaSESSAO)
        Dim Equipamento As New Comum.Equipamentos.stuEQUIPAMENTO
        Dim ListaEquipamento As New Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim Retorno As New Comum.stuRESPOSTA_OFFLINE

        objEQUIP.LocalizarEquipamento(IDEquipamento, Equipamento)

        'So pode marcar o equipamento como sendo comunicado
        'através de um servico proprio.
        If Not ComunicandoServidor Then
            If Not objEQUIP.MarcaComunicando(IDEquipamento, True) Then
                Retorno.ErroComunicacao = True
                Retorno.MensagemErro = MSG_JA_COMUNICANDO
                Return Retorno
            End If

            'Parar de comunicar online para cadastrar as digitais
            If Equipamento.Online Then EnviaComandoDescontectar(Equipamento.ID, True)
        End If

        Try
        'Tem que ser comunicado pelo servidor de comunicações
        If ComunicarPeloServidor(Equipamento) And Not ComunicandoServidor Then

            ' The factory is declared outside the inner Try so that the Finally can abort it
            ' whichever way the call ends.
            Dim canal As System.ServiceModel.ChannelFactory(Of IWCFServicoOnline) = Nothing
            Try
                Dim tcp As New System.ServiceModel.NetTcpBinding
                tcp.Security.Mode = System.ServiceModel.SecurityMode.None
                ' Opening gives up after 3 seconds, while send and receive have no limit, so a
                ' long read from the device is not cut off.
                tcp.OpenTimeout = New System.TimeSpan(0, 0, 3)
                tcp.SendTimeout = System.TimeSpan.MaxValue
                tcp.ReceiveTimeout = System.TimeSpan.MaxValue

                canal = New System.ServiceModel.ChannelFactory(Of IWCFServicoOnline)(tcp, "net.tcp://" & ip_servidor & ":" & porta)
                Dim objOnline As IWCFServicoOnline = canal.CreateChannel

                ' The service's answer replaces Retorno entirely, including its error fields.
                Retorno = objOnline.RecebeDigitais(IDEquipamento, Lista)
                canal.Close()

            Catch ex As System.ServiceModel.EndpointNotFoundException
                Retorno.ErroComunicacao = True
                ' An unreachable endpoint gets its own translated message and is not logged,
                ' unlike the other errors below.
                Retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                Retorno.ErroComunicacao = True
                Retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            Finally
                ' Abort runs after a successful Close as well; on the error paths it drops the
                ' factory without waiting for a graceful close.
                If canal IsNot Nothing Then canal.Abort()
            End Try

        Else
            ' The brand text is upper-cased, so each Case label must be upper case;
            ' "IR/Schlage".ToUpper yields "IR/SCHLAGE". A brand with no Case leaves Retorno at its
            ' default values, which report no error.
            Select Case ListaEquipamento.RetornaMarca(Equipamento.Tipo, False, True).ToUpper

                Case "HENRY"

                    ' Primme uses the instance prepared by CriarInstanciaHenryPrimme. When an
                    ' online session instance exists, ContinuarComunicacaoOnline is called after
                    ' the read so that session carries on.
                    If Equipamento.Tipo = TipoHenry.HenryPrimme Then
                        Me.CriarInstanciaHenryPrimme()
                        Retorno = objPRIMME.RecebeDigitais(Equipamento, Lista)

                        If Not objPRIMME_ONLINE Is Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If

                    Else

                        ' Other Henry models reuse the online session's driver and flag it
                        ' ComunicandoServidor. Otherwise an existing objHENRY7x is kept, and a new
                        ' one is built only when the field is empty, so the field outlives the
                        ' call.
                        If Not (Me.objHENRY7X_ONLINE Is Nothing) Then
                            objHENRY7x = Me.objHENRY7X_ONLINE
                            Me.objHENRY7x.ComunicandoServidor = True
                        End If

                        If (objHENRY7x Is Nothing) Then
                            objHENRY7x = New Comum.Henry7x(minhaSESSAO)
                        End If
                        Retorno = objHENRY7x.RecebeDigitais(Equipamento, Lista)

                    End If

                Case "TOPDATA"

                    'Recria oobjeto se esta conectando online
                    If Not Me.objTOPDATA_ONLINE Is Nothing Then
                        Me.objTOPDATA = Me.objTOPDATA_ONLINE
                    Else
                        Me.objTOPDATA = New Comum.Inner(minhaSESSAO)
                    End If

                    Retorno = objTOPDATA.RecebeDigitais(Equipamento, Lista)

                    ' Clearing the field drops only this reference; an online instance stays
                    ' referenced by objTOPDATA_ONLINE.
                    objTOPDATA = Nothing

                Case "IR/Schlage".ToUpper
                    objIR = New Comum.IRHandKey(minhaSESSAO)
                    Retorno = objIR.RecebeDigitais(Equipamento, Lista)
                    ' The IR driver is disposed right after the read and the field is cleared, so
                    ' each call works with a fresh driver.
                    objIR.Dispose()
                    objIR = Nothing

                Case "DIGICON"

                    objSECMCANET = New Comum.SecMCANet(minhaSESSAO)
                    Retorno = objSECMCANET.RecebeDigitais(Equipamento, Lista)
                    objSECMCANET = Nothing

                Case "TECNIBRA"
                    objIHM = New Comum.TecnibraTCAIHM(minhaSESSAO)
                    ' The Tecnibra driver is told the device first, then needs Conectar before the
                    ' read and Desconectar after it; its RecebeDigitais takes only Lista.
                    objIHM.InformaEquipamento(Equipamento)
                    objIHM.Conectar()
                    Retorno = objIHM.RecebeDigitais(Lista)
                    objIHM.Desconectar()
                    objIHM = Nothing

                Case "TRIX"
                    ' The TRIX brand covers two types: TRIX gets a fresh TrixXTM per call, and
                    ' TRIXZK gets a TrixZK cached in objTRIXZK. Any other type under this brand
                    ' leaves Retorno unchanged.
                    If Equipamento.Tipo = enumTIPO_EQUIPAMENTO.TRIX Then
                        objTRIX = New Comum.TrixXTM(minhaSESSAO)
                        Retorno = objTRIX.RecebeDigitais(Equipamento, Lista)
                        objTRIX = Nothing

                    ElseIf Equipamento.Tipo = enumTIPO_EQUIPAMENTO.TRIXZK Then
                        If Me.objTRIXZK Is Nothing Then Me.objTRIXZK = New Comum.TrixZK(minhaSESSAO)
                        Retorno = objTRIXZK.RecebeDigitais(Equipamento, Lista)

                    End If
                Case "CONTROL ID"
                    ' CONTROL ID devices are driven by a TrixZK instance cached in its own field,
                    ' objCONTROLID, separate from objTRIXZK.
                    If Me.objCONTROLID Is Nothing Then Me.objCONTROLID = New Comum.TrixZK(minhaSESSAO)
                    Retorno = objCONTROLID.RecebeDigitais(Equipamento, Lista)

                Case "ANVIZ"
                    If Me.objANVIZ Is Nothing Then Me.objANVIZ = New Comum.Anviz(minhaSESSAO)
                    Retorno = objANVIZ.RecebeDigitais(Equipamento, Lista)

                Case "MODELO"
                    ' The MODELO brand is answered with a translated unsupported-operation error
                    ' without contacting the device.
                    Retorno.ErroComunicacao = True
                    Retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação", False, False)

            End Select
        End If

        Finally
        ' Resumes only devices whose record said Online, matching the pause above. Equipamento was
        ' read once at the start, so a change to the record during the transfer is not seen.
        If Not ComunicandoServidor Then
            If Equipamento.Online Then EnviaComandoConectar(Equipamento.ID, True)
            ' The release runs even when the transfer failed or threw.
            objEQUIP.MarcaComunicando(IDEquipamento, False) 'Libera o equipamento
        End If
        End Try

        Return Retorno

    End Function

#End Region

#Region "Enviar Digitais"

    ''' <summary>
    ''' Writes templates to a device. An empty list returns a default answer without marking the
    ''' device. Any exception is logged and answered as a communication error.
    ''' </summary>
    Public Function EnviaDigitais(ByVal IDEquipamento As Integer, _
                                  ByRef Lista As DataTableListaDigitais, _
                                  Optional ByVal ComunicandoServidor As Boolean = False) As Comum.stuRESPOSTA_OFFLINE

        Dim objEQUIP As New Comum.Equipamentos(minhaSESSAO)
        Dim objPESSOADIG As New Comum.PessoasDigitais(minhaSESSAO)
        Dim Equipamento As New Comum.Equipamentos.stuEQUIPAMENTO
        Dim ListaEquipamento As New Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim Retorno As New Comum.stuRESPOSTA_OFFLINE

        ' DataEnvio is taken once, before any device work, so every template stamped below gets
        ' the same time however long the transfer lasts.
        Dim DataEnvio As DateTime = Date.Now
        Dim Marcado As Boolean = False
        Dim Pausado As Boolean = False

        Try

            'Retorna o equipamento 
            objEQUIP.LocalizarEquipamento(IDEquipamento, Equipamento)

            'So pode marcar o equipamento como sendo comunicado
            'através de um servico proprio.
            If Not ComunicandoServidor Then

                ' The empty-list shortcut applies only when ComunicandoServidor is False; a call
                ' from the service with an empty list goes on to PreparaListaDigitaisEnvio.
                If Lista.Rows.Count = 0 Then
                    Return Retorno
                Else

                    If Not objEQUIP.MarcaComunicando(IDEquipamento, True) Then
                        Retorno.ErroComunicacao = True
                        Retorno.MensagemErro = MSG_JA_COMUNICANDO
                        Return Retorno
                    End If
                    ' Marcado and Pausado record what this call has done, so the Catch undoes only
                    ' those steps.
                    Marcado = True
                End If

            End If

            ' The list handed to the drivers is built from Lista and the device's biometric type.
            ' If it comes back empty, no pause, transfer or date stamp happens, and only the claim
            ' is released.
            Dim LISTA_ENVIO As DataTableListaDigitais = PreparaListaDigitaisEnvio(Lista, _
                                                        objEQUIP.RetornaTipoBiometria(Equipamento.ID))

            If LISTA_ENVIO.Rows.Count > 0 Then

                'Parar de comunicar online para cadastrar as digitais
                If Not ComunicandoServidor Then
                    ' Pausado keeps Online as read at the start, so the Catch resumes exactly the
                    ' devices paused here.
                    Pausado = Equipamento.Online
                    If Equipamento.Online Then EnviaComandoDescontectar(Equipamento.ID, True)
                End If

                'Tem que ser comunicado pelo servidor de comunicações
                If ComunicarPeloServidor(Equipamento) And Not ComunicandoServidor Then

                    Dim canal As System.ServiceModel.ChannelFactory(Of IWCFServicoOnline) = Nothing
                    Try
                        Dim tcp As New System.ServiceModel.NetTcpBinding
                        tcp.Security.Mode = System.ServiceModel.SecurityMode.None
                        tcp.OpenTimeout = New System.TimeSpan(0, 0, 3)
                        tcp.SendTimeout = System.TimeSpan.MaxValue
                        tcp.ReceiveTimeout = System.TimeSpan.MaxValue
                        ' Buffers and the received-message size are raised to 1024 * 1024 =
                        ' 1,048,576 bytes, above the binding default of 65,536, so a large
                        ' template list fits; the binding in RecebeDigitais keeps the defaults.
                        tcp.MaxBufferSize = 1024 * 1024
                        tcp.MaxReceivedMessageSize = 1024 * 1024

                        canal = New System.ServiceModel.ChannelFactory(Of IWCFServicoOnline)(tcp, "net.tcp://" & ip_servidor & ":" & porta)
                        Dim objOnline As IWCFServicoOnline = canal.CreateChannel

                        ' The service is sent Lista as received, not LISTA_ENVIO; LISTA_ENVIO only
                        ' decided whether this point is reached.
                        Retorno = objOnline.EnviaDigitais(IDEquipamento, Lista)
                        canal.Close()

                    Catch ex As System.ServiceModel.EndpointNotFoundException
                        Retorno.ErroComunicacao = True
                        Retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

                    Catch ex As Exception
                        Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
                        Retorno.ErroComunicacao = True
                        Retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)

                    Finally
                        If canal IsNot Nothing Then canal.Abort()
                    End Try

                Else
                    Select Case ListaEquipamento.RetornaMarca(Equipamento.Tipo, False, True).ToUpper

                        Case "HENRY"
                            If Equipamento.Tipo = TipoHenry.HenryPrimme Then
                                Me.CriarInstanciaHenryPrimme()
                                Retorno = objPRIMME.EnviaDigitais(Equipamento, LISTA_ENVIO)

                                If Not objPRIMME_ONLINE Is Nothing Then
                                    objPRIMME.ContinuarComunicacaoOnline()
                                End If

                            Else
                                If Not (Me.objHENRY7X_ONLINE Is Nothing) Then
                                    objHENRY7x = Me.objHENRY7X_ONLINE
                                    Me.objHENRY7x.ComunicandoServidor = True
                                End If

                                If (objHENRY7x Is Nothing) Then
                                    objHENRY7x = New Comum.Henry7x(minhaSESSAO)
                                End If

                                Retorno = objHENRY7x.EnviaDigitais(Equipamento, LISTA_ENVIO)


                            End If

                        Case "TOPDATA"

                            'Recria o objeto se esta conectando online
                            If Not Me.objTOPDATA_ONLINE Is Nothing Then
                                Me.objTOPDATA = Me.objTOPDATA_ONLINE
                            Else
                                Me.objTOPDATA = New Comum.Inner(minhaSESSAO)
                            End If

                            Retorno = objTOPDATA.EnviaDigitais(Equipamento, LISTA_ENVIO)

                            objTOPDATA = Nothing

                        Case "IR/Schlage".ToUpper
                            objIR = New Comum.IRHandKey(minhaSESSAO)
                            Retorno = objIR.EnviaDigitais(Equipamento, LISTA_ENVIO)
                            objIR.Dispose()
                            objIR = Nothing

                        Case "DIGICON"
                            ' For Digicon, MCALAN gets a fresh SecMCANet per call. mcaNet and
                            ' mcaNetIDF use DigiconMcaNet, reused from the online session when
                            ' present, through EnviarDigitais. Other Digicon types leave Retorno
                            ' unchanged.
                            If Equipamento.Tipo = enumTIPO_EQUIPAMENTO.MCALAN Then
                                objSECMCANET = New Comum.SecMCANet(minhaSESSAO)
                                Retorno = objSECMCANET.EnviaDigitais(Equipamento, LISTA_ENVIO)
                                objSECMCANET = Nothing
                            ElseIf Equipamento.Tipo = TipoEquipamento.mcaNet OrElse Equipamento.Tipo = TipoEquipamento.mcaNetIDF Then

                                'Recria o objeto se esta conectando online
                                If Not Me.objMCANET_ONLINE Is Nothing Then
                                    Me.objMCANET = objMCANET_ONLINE
                                Else
                                    Me.objMCANET = New Comum.DigiconMcaNet(minhaSESSAO)
                                End If

                                Retorno = objMCANET.EnviarDigitais(Equipamento, LISTA_ENVIO)

                                objMCANET = Nothing

                            End If

                        Case "TECNIBRA"
                            objIHM = New Comum.TecnibraTCAIHM(minhaSESSAO)
                            objIHM.InformaEquipamento(Equipamento)
                            objIHM.Conectar()
                            Retorno = objIHM.EnviaDigitais(LISTA_ENVIO)
                            objIHM.Desconectar()
                            objIHM = Nothing

                        Case "TRIX"
                            If Equipamento.Tipo = enumTIPO_EQUIPAMENTO.TRIX Then
                                objTRIX = New Comum.TrixXTM(minhaSESSAO)
                                Retorno = objTRIX.EnviaDigitais(Equipamento, LISTA_ENVIO)
                                objTRIX = Nothing

                            ElseIf Equipamento.Tipo = enumTIPO_EQUIPAMENTO.TRIXZK Then
                                If Me.objTRIXZK Is Nothing Then Me.objTRIXZK = New Comum.TrixZK(minhaSESSAO)
                                Retorno = objTRIXZK.EnviaDigitais(Equipamento, LISTA_ENVIO)

                            End If
                        Case "CONTROL ID"

                            If Me.objCONTROLID Is Nothing Then Me.objCONTROLID = New Comum.TrixZK(minhaSESSAO)
                            Retorno = objCONTROLID.EnviaDigitais(Equipamento, LISTA_ENVIO)

                        Case "ANVIZ"
                            If Me.objANVIZ Is Nothing Then Me.objANVIZ = New Comum.Anviz(minhaSESSAO)
                            Retorno = objANVIZ.EnviaDigitais(Equipamento, LISTA_ENVIO)

                        Case "PROVEU"
                            ' A Proveu online driver is reused and flagged
                            ' ComunicandoOffineDuranteOnline. Either way, Desconectar is called
                            ' after the send and objPROVEU keeps its reference.
                            If Not Me.objPROVEU_ONLINE Is Nothing Then
                                objPROVEU = Me.objPROVEU_ONLINE
                                objPROVEU.ComunicandoOffineDuranteOnline = True
                            Else
                                objPROVEU = New Comum.ProveuAcesso(minhaSESSAO)
                            End If

                            Retorno = objPROVEU.EnviarDigitais(Equipamento, LISTA_ENVIO)
                            objPROVEU.Desconectar()

                        Case "MODELO"
                            Retorno.ErroComunicacao = True
                            Retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação", False, False)

                    End Select
                End If


                If Not ComunicandoServidor Then

                    ' Send dates are stamped only when there was no communication error. Every row
                    ' of Lista is stamped, not only those of LISTA_ENVIO, each one found by its
                    ' template_codigo through RetornaID and written with this device and
                    ' DataEnvio.
                    If Not Retorno.ErroComunicacao Then
                        For Each Registro As System.Data.DataRow In Lista.Rows
                            objPESSOADIG.AtualizaDataEnvio(objPESSOADIG.RetornaID(Registro("template_codigo").ToString), IDEquipamento, DataEnvio)
                        Next
                    End If

                    ' This resume belongs to the normal path; when an exception skips it, the
                    ' Catch resumes through Pausado.
                    If Equipamento.Online Then EnviaComandoConectar(Equipamento.ID, True)

                End If

            End If

            ' Runs also when LISTA_ENVIO was empty. If anything above throws, this line is skipped
            ' and the Catch releases through Marcado instead.
            If Not ComunicandoServidor Then objEQUIP.MarcaComunicando(IDEquipamento, False)

        Catch ex As Exception
            ' Every exception in this method is logged and turned into a generic translated error.
            ' The flags stop the Catch from resuming or releasing a device this call did not pause
            ' or claim.
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Retorno.ErroComunicacao = True
            Retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro na comunicação", False, False)
            If Pausado Then EnviaComandoConectar(Equipamento.ID, True)
            If Marcado Then objEQUIP.MarcaComunicando(IDEquipamento, False)

        End Try

        Return Retorno

    End Function

#End Region

#Region "Comandos para Servidores de Comunicação"

    ''' <summary>
    ''' Asks the service to stop its online session with the device and returns the service's
    ''' answer. It returns False without any call when the service isn't running or
    ''' mNAO_ALTERAR_ONLINE is set. It does the same when DeveManterConectado is True and
    ''' EhHenry7xOu8xComunicarServidor holds. Any exception, a timeout included, aborts the factory
    ''' and returns False, so callers never see an exception from here.
    ''' </summary>
    Public Function EnviaComandoDescontectar(ByVal IDEquipamento As Integer, Optional ByVal DeveManterConectado As Boolean = True) As Boolean

        If Not ServicoRodando(minhaSESSAO) Then
            Exit Function
        End If

        If mNAO_ALTERAR_ONLINE Then
            Exit Function
        End If

        If EhHenry7xOu8xComunicarServidor(IDEquipamento) And DeveManterConectado Then
            Exit Function
        End If

        Dim canal As System.ServiceModel.ChannelFactory(Of IWCFServicoOnline) = Nothing
        Try
            ' The three timeouts and the explicit Open all use 2 seconds, so an unreachable
            ' service delays the transfer that follows only briefly.
            Dim TimeoutPadrao As New System.TimeSpan(0, 0, 2)
            Dim tcp As New System.ServiceModel.NetTcpBinding
            tcp.Security.Mode = System.ServiceModel.SecurityMode.None
            tcp.OpenTimeout = TimeoutPadrao
            tcp.ReceiveTimeout = TimeoutPadrao
            tcp.SendTimeout = TimeoutPadrao

            canal = New System.ServiceModel.ChannelFactory(Of IWCFServicoOnline)(tcp, "net.tcp://" & ip_servidor & ":" & porta)
            canal.Open(TimeoutPadrao)

            Dim objOnline As IWCFServicoOnline = canal.CreateChannel

            Dim Retorno As Boolean = objOnline.PararEquipamentoServidor(IDEquipamento)
            canal.Close()

            Return Retorno

        Catch ex As Exception
            If canal IsNot Nothing Then canal.Abort()
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Mirrors EnviaComandoDescontectar but calls ConectarOnlineEquipamentoServidor, with the same
    ''' early exits returning False. The transfer methods pass True, so devices matched by
    ''' EhHenry7xOu8xComunicarServidor are neither paused nor resumed by them.
    ''' </summary>
    Public Function EnviaComandoConectar(ByVal IDEquipamento As Integer, Optional ByVal DeveManterDesconectado As Boolean = True) As Boolean
        If Not ServicoRodando(minhaSESSAO) Then
            Exit Function
        End If

        If mNAO_ALTERAR_ONLINE Then
            Exit Function
        End If

        If EhHenry7xOu8xComunicarServidor(IDEquipamento) And DeveManterDesconectado Then
            Exit Function
        End If

        Dim canal As System.ServiceModel.ChannelFactory(Of IWCFServicoOnline) = Nothing
        Try
            Dim TimeoutPadrao As New System.TimeSpan(0, 0, 2)
            Dim tcp As New System.ServiceModel.NetTcpBinding
            tcp.Security.Mode = System.ServiceModel.SecurityMode.None
            tcp.OpenTimeout = TimeoutPadrao
            tcp.ReceiveTimeout = TimeoutPadrao
            tcp.SendTimeout = TimeoutPadrao

            canal = New System.ServiceModel.ChannelFactory(Of IWCFServicoOnline)(tcp, "net.tcp://" & ip_servidor & ":" & porta)
            canal.Open(TimeoutPadrao)

            Dim objOnline As IWCFServicoOnline = canal.CreateChannel

            Dim Retorno As Boolean = objOnline.ConectarOnlineEquipamentoServidor(IDEquipamento)
            canal.Close()

            Return Retorno

        Catch ex As Exception
            If canal IsNot Nothing Then canal.Abort()
            Return False

        End Try
    End Function

    ''' <summary>
    ''' True only when the record has ComunicarServidor set, its upper-cased brand is HENRY and
    ''' VersaoEpron is 7 or 0. For example, a Henry device on the server with VersaoEpron 8 gives
    ''' False, so pause and resume commands are sent for it. The brand lookup here passes False as
    ''' the last argument to RetornaMarca, unlike the True used by the transfer methods.
    ''' </summary>
    Private Function EhHenry7xOu8xComunicarServidor(ByVal idEquipamento As Integer) As Boolean

        Dim objEQUIP As New Comum.Equipamentos(minhaSESSAO)
        Dim ListaEquipamento As New Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim Equipamento As New Comum.Equipamentos.stuEQUIPAMENTO

        objEQUIP.LocalizarEquipamento(idEquipamento, Equipamento)
        If Equipamento.ComunicarServidor AndAlso _
            ListaEquipamento.RetornaMarca(Equipamento.Tipo, False, False).ToUpper.Equals("HENRY") AndAlso _
                (Equipamento.VersaoEpron = 7 Or Equipamento.VersaoEpron = 0) Then
            Return True
        End If

        Return False
    End Function

#End Region

End Class
