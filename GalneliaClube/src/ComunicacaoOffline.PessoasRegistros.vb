Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.ServiceModel
Imports Galnelia.Comum

Partial Public Class ComunicacaoOffline
	Implements IDisposable

    ''' <summary>
    ''' Envia lista de pessoas para  o equipamento
    ''' </summary>
    ''' <param name="IDEquipamento">ID do equipamento cadastrado no verde</param>
    ''' <param name="SomenteSemDigital">Se envia somente as pessoas que nao possuem digital</param>
    ''' <param name="SomenteMasters">Se envia somente os usuarios master (equipamentos Henry)</param>
    Public Function EnviarPessoas(ByVal IDEquipamento As Integer, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean, Optional ByVal ComunicandoServidor As Boolean = False, Optional ByVal SomenteMasters As Boolean = False) As stuRESPOSTA_OFFLINE
        ' mRet starts as an empty response; when the brand matches no Case below, or a brand's
        ' Tipo matches none of its branches, this default is what the caller gets back.
        Dim mRet As New stuRESPOSTA_OFFLINE
        Dim objEquip As New Equipamentos(minhaSESSAO)
        Dim stuEquip As New Equipamentos.stuEQUIPAMENTO
        Dim objListaEquip As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        ' Loads the equipment record for IDEquipamento into stuEquip; its Tipo, VersaoEpron and
        ' Online values drive every branch that follows.
        objEquip.LocalizarEquipamento(IDEquipamento, stuEquip)

        'so deixa tentar comunicar se nao estiver comunicando com o verde e se os dados de online foram atualizados na ultima hora ( para caso o windows trave nao deixamos ninguém preso no programa)
        If Not ComunicandoServidor Then
            ' MarcaComunicando(ID, True) works as a per-equipment lock. When it returns False, the
            ' method stops with MSG_JA_COMUNICANDO. This return comes before the Try, so the
            ' Finally does not clear a flag this call never set.
            If Not objEquip.MarcaComunicando(IDEquipamento, True) Then
                mRet.ErroComunicacao = True
                mRet.MensagemErro = MSG_JA_COMUNICANDO
                Return mRet
            End If

            ' An equipment in online mode is told to disconnect so the offline transfer can use
            ' it. The same stuEquip.Online value is read again in the Finally to reconnect, so the
            ' disconnect and the reconnect always pair up.
            If stuEquip.Online Then
                EnviaComandoDescontectar(stuEquip.ID, True)
            End If
        End If

        ' Whichever path runs below, even one that throws, the Finally restores online mode and
        ' releases the lock, but only when this call took them (ComunicandoServidor False).
        Try
        ' Forwards to the central service only when ComunicarPeloServidor says so and this call is
        ' not itself running for the server. A call with ComunicandoServidor True never forwards
        ' again and takes the local driver path. VB's And evaluates ComunicarPeloServidor in both
        ' cases.
        If ComunicarPeloServidor(stuEquip) And Not ComunicandoServidor Then
            Try

                Dim bind As New NetTcpBinding
                bind.Security.Mode = SecurityMode.None
                ' TimeSpan(0, 0, 3) is 0 hours, 0 minutes, 3 seconds, so an unreachable server
                ' fails fast. Send and receive are unlimited so a long transfer to the device is
                ' not cut off mid-way.
                bind.OpenTimeout = New TimeSpan(0, 0, 3)
                bind.SendTimeout = TimeSpan.MaxValue
                bind.ReceiveTimeout = TimeSpan.MaxValue

                Dim canal As New System.ServiceModel.ChannelFactory(Of IWCFServicoOnline)(bind, "net.tcp://" & ip_servidor & ":" & porta)
                Try
                    Dim cliente As IWCFServicoOnline = canal.CreateChannel

                    ' The service's response replaces mRet entirely, including its error flag and
                    ' message.
                    mRet = cliente.EnviarPessoas(IDEquipamento, SomenteSemDigital, IgnorarBloqueados, SomenteMasters)

                    ' The factory is closed only after a successful call. On any failure it is
                    ' aborted, because a faulted WCF channel cannot be closed cleanly, and the
                    ' exception is rethrown to the outer handlers.
                    canal.Close()
                Catch
                    canal.Abort()
                    Throw
                End Try

            Catch ex1 As EndpointNotFoundException
                ' An unreachable server is reported to the user as a connection failure and is not
                ' logged.
                mRet.ErroComunicacao = True
                mRet.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                ' Any other failure is logged through GravaErro before a generic translated
                ' message is returned.
                GravaErro(minhaSESSAO, ex)
                mRet.ErroComunicacao = True
                mRet.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            End Try
        Else
            ' The brand name is uppercased so it can be compared against uppercase Case labels.
            ' Each brand picks its own driver class, and the send flags are passed through to it.
            Select Case objListaEquip.RetornaMarca(stuEquip.Tipo, False, True).ToUpper
                Case "HENRY"

                    ' The Primme driver is prepared by CriarInstanciaHenryPrimme. After the send,
                    ' if an online Primme instance exists, online communication is resumed on
                    ' objPRIMME.
                    If stuEquip.Tipo = TipoHenry.HenryPrimme Then
                        CriarInstanciaHenryPrimme()

                        mRet = objPRIMME.EnviarPessoasHorarios(stuEquip, SomenteSemDigital, IgnorarBloqueados, SomenteMasters)


                        If Not objPRIMME_ONLINE Is Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If
                    Else
                        ' An Epron version of exactly 6 uses a fresh Henry6x that is released
                        ' afterwards. Any other version goes to Henry7x.
                        If stuEquip.VersaoEpron = 6 Then
                            objHENRY6x = New Henry6x(minhaSESSAO)
                            mRet = objHENRY6x.EnviaListaAcesso(stuEquip, SomenteSemDigital, IgnorarBloqueados, SomenteMasters)
                            objHENRY6x = Nothing
                        Else
                            ' An existing online Henry7x instance is reused for the offline send
                            ' and marked with ComunicandoServidor True.
                            If Not objHENRY7X_ONLINE Is Nothing Then
                                objHENRY7x = objHENRY7X_ONLINE
                                objHENRY7x.ComunicandoServidor = True
                            End If
                            ' This method does not clear objHENRY7x afterwards, so an instance
                            ' left in the field is picked up again by the next call.
                            If objHENRY7x Is Nothing Then objHENRY7x = New Henry7x(minhaSESSAO)

                            ' SomenteMasters reaches only the Henry drivers. The other brands
                            ' receive at most SomenteSemDigital and IgnorarBloqueados.
                            mRet = objHENRY7x.EnviarPessoasHorarios(stuEquip, SomenteSemDigital, IgnorarBloqueados, SomenteMasters)

                        End If
                    End If
                Case "TOPDATA"
                    ' Reuses the online Inner instance when there is one. The objTOPDATA field is
                    ' cleared after the send either way.
                    If Not objTOPDATA_ONLINE Is Nothing Then
                        objTOPDATA = objTOPDATA_ONLINE
                    Else
                        objTOPDATA = New Inner(minhaSESSAO)
                    End If
                    mRet = objTOPDATA.EnviaPessoasHorarios(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                    objTOPDATA = Nothing
                Case "MODELO"
                    ' MODELO equipment is handled inside this class by EnviaDadosModelo.
                    mRet = EnviaDadosModelo(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                Case "TRIX"
                    ' TRIX covers two driver classes chosen by Tipo. A TRIX brand with any other
                    ' Tipo leaves mRet at its default.
                    If stuEquip.Tipo = enumTIPO_EQUIPAMENTO.TRIX Then
                        objTRIX = New TrixXTM(minhaSESSAO)
                        mRet = objTRIX.EnviarPessoasHorarios(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                    ElseIf stuEquip.Tipo = enumTIPO_EQUIPAMENTO.TRIXZK Then
                        objTRIXZK = New TrixZK(minhaSESSAO)
                        mRet = objTRIXZK.EnviarPessoas(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                    End If
                Case "CONTROL ID"
                    ' CONTROL ID equipment is driven through the TrixZK class.
                    objCONTROLID = New TrixZK(minhaSESSAO)
                    mRet = objCONTROLID.EnviarPessoas(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                Case "MAXTEL"
                    objMAXTEL = New MaxtelUTRM(minhaSESSAO)
                    mRet = objMAXTEL.EnviaPessoasHorarios(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                    objMAXTEL = Nothing
                Case "DIGICON"
                    ' DIGICON splits by Tipo: MCALAN uses SecMCANet, while mcaNet and mcaNetIDF
                    ' use DigiconMcaNet, reusing the online instance when present.
                    If stuEquip.Tipo = enumTIPO_EQUIPAMENTO.MCALAN Then
                        objSECMCANET = New SecMCANet(minhaSESSAO)
                        mRet = objSECMCANET.EnviarPessoasHorarios(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                        objSECMCANET = Nothing
                    ElseIf (stuEquip.Tipo = TipoEquipamento.mcaNet Or stuEquip.Tipo = TipoEquipamento.mcaNetIDF) Then
                        If Not objMCANET_ONLINE Is Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If
                        mRet = objMCANET.EnviarPessoas(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                        objMCANET = Nothing
                    End If
                Case "VIRDI"
                    objAC2100 = New VirdiAC2100(minhaSESSAO)
                    mRet = objAC2100.EnviaPessoasHorarios(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                    objAC2100 = Nothing
                Case "PROVEU"
                    ' The online PROVEU instance is reused and flagged as doing offline work
                    ' during online mode. Desconectar runs after the send on whichever instance
                    ' was used.
                    If Not objPROVEU_ONLINE Is Nothing Then
                        objPROVEU = objPROVEU_ONLINE
                        objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New ProveuAcesso(minhaSESSAO)
                    End If
                    mRet = objPROVEU.EnviarPessoasConfiguracoes(stuEquip, SomenteSemDigital, IgnorarBloqueados, False)
                    objPROVEU.Desconectar()
                Case "ANVIZ"
                    ' The ANVIZ driver lives in a field that is created only the first time it is
                    ' needed and kept for later calls.
                    If objANVIZ Is Nothing Then objANVIZ = New Anviz(minhaSESSAO)

                    mRet = objANVIZ.EnviarPessoas(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                Case "CQS"
                    ' CQS follows the same reuse pattern: the online instance is taken and flagged
                    ' before the offline send.
                    If Not objCQSTCA_ONLINE Is Nothing Then
                        objCQSTCA = objCQSTCA_ONLINE
                        objCQSTCA_ONLINE.ComunicandoOfflineDuranteOnline = True
                    Else
                        objCQSTCA = New CqsTca(minhaSESSAO)
                    End If
                    mRet = objCQSTCA.EnviarPessoas(stuEquip, SomenteSemDigital, IgnorarBloqueados)
                Case "VETRONIC"
                    If Not objVETRONIC_ONLINE Is Nothing Then
                        objVETRONIC = objVETRONIC_ONLINE
                    Else
                        objVETRONIC = New Vetronic(minhaSESSAO)
                    End If
                    ' Vetronic is called without the filter flags, so SomenteSemDigital and
                    ' IgnorarBloqueados have no effect for this brand.
                    mRet = objVETRONIC.EnviarPessoasHorarios(stuEquip)
                Case "MADIS"
                    objMADIS = New Madis2701(minhaSESSAO)
                    mRet = objMADIS.EnviarPessoas(stuEquip)
            End Select
        End If
        Finally
            ' Runs only when this call took the lock. It reconnects online mode using the Online
            ' value read at the start, then releases the lock with MarcaComunicando(ID, False).
            If Not ComunicandoServidor Then
                If stuEquip.Online Then
                    EnviaComandoConectar(stuEquip.ID, True)
                End If

                objEquip.MarcaComunicando(IDEquipamento, False)
            End If
        End Try

        ' Returns either the service's response, the driver's response, or the default or error
        ' response built above.
        Return mRet
    End Function

    ''' <summary>
    ''' Busca os registros do equipamento de acesso
    ''' </summary>
    ''' <param name="IDEquipamento">ID do equipamento cadastrado no verde</param>
    Public Function RecebeRegistros(ByVal IDEquipamento As Integer, Optional ByRef dtREJEITADOS As DataTableRejeitados = Nothing, Optional ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE
        Dim mRet As New stuRESPOSTA_OFFLINE
        Dim objEquip As New Equipamentos(minhaSESSAO)
        Dim stuEquip As New Equipamentos.stuEQUIPAMENTO
        Dim objListaEquip As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        ' When the caller passes no table, a new DataTableRejeitados is created so
        ' ProcessaRegistrosOffline always has a target. Being ByRef, the caller gets that table
        ' back.
        If dtREJEITADOS Is Nothing Then dtREJEITADOS = New DataTableRejeitados

        objEquip.LocalizarEquipamento(IDEquipamento, stuEquip)

        'so deixa tentar comunicar se nao estiver comunicando com o verde e se os dados de online foram atualizados na ultima hora ( para caso o windows trave nao deixamos ninguém preso no programa)
        If Not ComunicandoServidor Then
            ' Same per-equipment lock as in EnviarPessoas. An early return here skips the Finally,
            ' so a lock held by another call is left untouched.
            If Not objEquip.MarcaComunicando(IDEquipamento, True) Then
                mRet.ErroComunicacao = True
                mRet.MensagemErro = MSG_JA_COMUNICANDO
                Return mRet
            End If

            'Se estiver online desconecta e continua nesse processo
            If stuEquip.Online Then
                EnviaComandoDescontectar(stuEquip.ID, True)
            End If
        End If

        Try
        ' Same routing rule as EnviarPessoas: forward to the service unless already running for
        ' it.
        If ComunicarPeloServidor(stuEquip) And Not ComunicandoServidor Then

            Try

                Dim bind As New NetTcpBinding
                bind.Security.Mode = SecurityMode.None
                bind.OpenTimeout = New TimeSpan(0, 0, 3)
                bind.SendTimeout = TimeSpan.MaxValue
                bind.ReceiveTimeout = TimeSpan.MaxValue

                Dim canal As New System.ServiceModel.ChannelFactory(Of IWCFServicoOnline)(bind, "net.tcp://" & ip_servidor & ":" & porta)
                Try
                    Dim cliente As IWCFServicoOnline = canal.CreateChannel

                    ' The rejected-record table is handed to the service call together with the
                    ' equipment ID.
                    mRet = cliente.RecebeRegistros(IDEquipamento, dtREJEITADOS)

                    canal.Close()
                Catch
                    canal.Abort()
                    Throw
                End Try

            Catch ex1 As EndpointNotFoundException
                mRet.ErroComunicacao = True
                mRet.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
                mRet.ErroComunicacao = True
                mRet.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            End Try
        Else
            ' Most brands follow one pattern: the driver reads records into its own list,
            ' ProcessaRegistrosOffline consumes that list and fills dtREJEITADOS, and then the
            ' list is cleared so a later call on the same instance does not process those records
            ' again. Clearing before processing would lose them.
            Select Case objListaEquip.RetornaMarca(stuEquip.Tipo, False, True).ToUpper
                Case "HENRY"
                    ' Henry SF, Primme and 6x decide whether to process from the
                    ' RegistrosProcessados count that the driver itself reported.
                    If stuEquip.Tipo = enumTIPO_EQUIPAMENTO.SF Then
                        objSF = New HenrySF(minhaSESSAO)
                        mRet = objSF.RecebeRegistrosOffline(stuEquip, False)

                        If mRet.RegistrosProcessados > 0 Then
                            ProcessaRegistrosOffline(objSF.RetornaListaDadosOffline, dtREJEITADOS)

                            objSF.ApagaListaDadosOffline()
                        End If

                        objSF = Nothing

                    ElseIf stuEquip.Tipo = TipoHenry.HenryPrimme Then
                        CriarInstanciaHenryPrimme()
                        mRet = objPRIMME.RecebeRegistrosOffline(stuEquip, False)

                        If mRet.RegistrosProcessados > 0 Then
                            ProcessaRegistrosOffline(objPRIMME.RetornaListaDadosOffline, dtREJEITADOS)

                            objPRIMME.ApagaListaDadosOffline()
                        End If

                        ' After collecting, a Primme equipment that has an online instance resumes
                        ' online communication on it.
                        If Not objPRIMME_ONLINE Is Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If
                    Else
                        If stuEquip.VersaoEpron = 6 Then
                            objHENRY6x = New Henry6x(minhaSESSAO)
                            mRet = objHENRY6x.RecebeRegistrosOffline(stuEquip, False)

                            If mRet.RegistrosProcessados > 0 Then
                                ProcessaRegistrosOffline(objHENRY6x.RetornaListaDadosOffline, dtREJEITADOS)

                                objHENRY6x.ApagaListaDadosOffline()
                            End If

                            objHENRY6x = Nothing
                        Else
                            If Not objHENRY7X_ONLINE Is Nothing Then
                                objHENRY7x = objHENRY7X_ONLINE
                                objHENRY7x.ComunicandoServidor = True
                            End If

                            If objHENRY7x Is Nothing Then objHENRY7x = New Henry7x(minhaSESSAO)

                            ' The instance's own ComunicandoServidor value is passed on. It is
                            ' True when the online instance was reused above.
                            mRet = objHENRY7x.RecebeRegistrosOffline(stuEquip, objHENRY7x.ComunicandoServidor)

                            ' The count is overwritten with the list length, whatever the driver
                            ' reported and regardless of ErroComunicacao. For example, 15
                            ' collected records give RegistrosProcessados = 15, so processing and
                            ' clearing run.
                            mRet.RegistrosProcessados = objHENRY7x.RetornaListaDadosOffline.Count

                            If mRet.RegistrosProcessados > 0 Then
                                ProcessaRegistrosOffline(objHENRY7x.RetornaListaDadosOffline, dtREJEITADOS)

                                objHENRY7x.ApagaListaDadosOffline()
                            End If

                            objHENRY7x = Nothing
                        End If
                    End If
                Case "TOPDATA"
                    If Not objTOPDATA_ONLINE Is Nothing Then
                        objTOPDATA = objTOPDATA_ONLINE
                    Else
                        objTOPDATA = New Inner(minhaSESSAO)
                    End If
                    mRet = objTOPDATA.RecebeRegistrosOffline(stuEquip, False)

                    ' TOPDATA and the brands below it process and clear the list only when the
                    ' driver reported no communication error.
                    If Not mRet.ErroComunicacao Then
                        mRet.RegistrosProcessados = objTOPDATA.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objTOPDATA.RetornaListaDadosOffline, dtREJEITADOS)

                        objTOPDATA.ApagaListaDadosOffline()
                    End If

                    objTOPDATA = Nothing
                Case "TECNIBRA"
                    ' The Tecnibra driver is driven step by step: first the equipment is set, then
                    ' it connects, and RecebeRegistrosOffline returns a Boolean that is turned
                    ' into a translated error message when False.
                    objIHM = New TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(stuEquip)

                    objIHM.Conectar()

                    If Not objIHM.RecebeRegistrosOffline Then
                        mRet.ErroComunicacao = True
                        mRet.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                    End If

                    If Not mRet.ErroComunicacao Then
                        ' Raises a progress message built from translated words and the list size.
                        ' For example, 42 records give "Coletando 42 registros" with the second
                        ' word lowercased.
                        RaiseEvent MensagemEquipamento(minhaSESSAO.TraduzPalavra("Coletando", False, False) & " " & objIHM.RetornaListaDadosOffline.Count.ToString & " " & minhaSESSAO.TraduzPalavra("registros", False, False).ToLower)

                        mRet.RegistrosProcessados = objIHM.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objIHM.RetornaListaDadosOffline, dtREJEITADOS)

                        objIHM.ApagaListaDadosOffline()
                    End If

                    ' Disconnects whether or not the read succeeded, then drops the instance.
                    objIHM.Desconectar()

                    objIHM = Nothing
                Case "MODELO"
                    ' MODELO records are collected inside this class by RecebeDadosCadModelos,
                    ' which also receives the rejected-record table.
                    mRet = RecebeDadosCadModelos(stuEquip, dtREJEITADOS)
                Case "TRIX"
                    If stuEquip.Tipo = enumTIPO_EQUIPAMENTO.TRIX Then
                        objTRIX = New TrixXTM(minhaSESSAO)
                        mRet = objTRIX.RecebeRegistrosOffline(stuEquip, False)

                        If Not mRet.ErroComunicacao Then
                            mRet.RegistrosProcessados = objTRIX.RetornaListaDadosOffline.Count
                            ProcessaRegistrosOffline(objTRIX.RetornaListaDadosOffline, dtREJEITADOS)

                            objTRIX.ApagaListaDadosOffline()
                        End If
                    ElseIf stuEquip.Tipo = enumTIPO_EQUIPAMENTO.TRIXZK Then
                        objTRIXZK = New TrixZK(minhaSESSAO)
                        mRet = objTRIXZK.RecebeRegistrosOffline(stuEquip, False)

                        If Not mRet.ErroComunicacao Then
                            mRet.RegistrosProcessados = objTRIXZK.RetornaListaDadosOffline.Count
                            ProcessaRegistrosOffline(objTRIXZK.RetornaListaDadosOffline, dtREJEITADOS)

                            objTRIXZK.ApagaListaDadosOffline()
                        End If
                    End If
                Case "CONTROL ID"
                    objCONTROLID = New TrixZK(minhaSESSAO)
                    mRet = objCONTROLID.RecebeRegistrosOffline(stuEquip, False)

                    If Not mRet.ErroComunicacao Then
                        mRet.RegistrosProcessados = objCONTROLID.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objCONTROLID.RetornaListaDadosOffline, dtREJEITADOS)

                        objCONTROLID.ApagaListaDadosOffline()
                    End If
                ' The Case expression "IR/Schlage".ToUpper evaluates to the uppercase form,
                ' matching the uppercased brand name from RetornaMarca.
                Case "IR/Schlage".ToUpper
                    objIR = New IRHandKey(minhaSESSAO)
                    mRet = objIR.RecebeRegistrosOffline(stuEquip, False)

                    If Not mRet.ErroComunicacao Then
                        ' Here RegistrosProcessados is left as the driver returned it. The driver
                        ' is disposed after use, whether or not there was an error.
                        ProcessaRegistrosOffline(objIR.RetornaListaDadosOffline, dtREJEITADOS)

                        objIR.ApagaListaDadosOffline()
                    End If
                    objIR.Dispose()
                    objIR = Nothing
                Case "MAXTEL"
                    objMAXTEL = New MaxtelUTRM(minhaSESSAO)
                    mRet = objMAXTEL.RecebeRegistrosOffline(stuEquip, False)

                    If Not mRet.ErroComunicacao Then
                        mRet.RegistrosProcessados = objMAXTEL.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objMAXTEL.RetornaListaDadosOffline, dtREJEITADOS)

                        objMAXTEL.ApagaListaDadosOffline()
                    End If

                    objMAXTEL = Nothing
                Case "DIGICON"
                    ' For MCALAN the list is counted, processed and cleared without checking
                    ' ErroComunicacao first.
                    If stuEquip.Tipo = enumTIPO_EQUIPAMENTO.MCALAN Then
                        objSECMCANET = New SecMCANet(minhaSESSAO)
                        mRet = objSECMCANET.RecebeRegistrosOffline(stuEquip, False)

                        mRet.RegistrosProcessados = objSECMCANET.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objSECMCANET.RetornaListaDadosOffline, dtREJEITADOS)

                        objSECMCANET.ApagaListaDadosOffline()

                        objSECMCANET = Nothing
                    ElseIf (stuEquip.Tipo = TipoEquipamento.mcaNet Or stuEquip.Tipo = TipoEquipamento.mcaNetIDF) Then
                        If Not objMCANET_ONLINE Is Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New DigiconMcaNet(minhaSESSAO)
                        End If
                        ' DigiconMcaNet uses the Receber/Retornar/Apagar method names, but the
                        ' sequence is the same as for the other brands.
                        mRet = objMCANET.ReceberRegistrosOffline(stuEquip, False)

                        If Not mRet.ErroComunicacao Then
                            mRet.RegistrosProcessados = objMCANET.RetornarListaDadosOffline.Count
                            ProcessaRegistrosOffline(objMCANET.RetornarListaDadosOffline, dtREJEITADOS)

                            objMCANET.ApagarListaDadosOffline()
                        End If

                    End If
                Case "VIRDI"
                    objAC2100 = New VirdiAC2100(minhaSESSAO)
                    mRet = objAC2100.RecebeRegistrosOffline(stuEquip, False)

                    If Not mRet.ErroComunicacao Then
                        mRet.RegistrosProcessados = objAC2100.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objAC2100.RetornaListaDadosOffline, dtREJEITADOS)

                        objAC2100.ApagaListaDadosOffline()
                    End If

                    objAC2100 = Nothing
                Case "PROVEU"
                    If Not objPROVEU_ONLINE Is Nothing Then
                        objPROVEU = objPROVEU_ONLINE
                        objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New ProveuAcesso(minhaSESSAO)
                    End If
                    ' The PROVEU instance, online or new, is disconnected only when the read
                    ' succeeded.
                    mRet = objPROVEU.RecebeRegistrosOffline(stuEquip, False)

                    If Not mRet.ErroComunicacao Then
                        mRet.RegistrosProcessados = objPROVEU.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objPROVEU.RetornaListaDadosOffline, dtREJEITADOS)

                        objPROVEU.ApagaListaDadosOffline()

                        objPROVEU.Desconectar()
                    End If
                Case "ANVIZ"
                    ' The shared ANVIZ instance is reused and its list is processed when there is
                    ' no error.
                    If objANVIZ Is Nothing Then objANVIZ = New Anviz(minhaSESSAO)

                    mRet = objANVIZ.RecebeRegistrosOffline(stuEquip, False)

                    If Not mRet.ErroComunicacao Then
                        mRet.RegistrosProcessados = objANVIZ.RetornaListaDadosOffline.Count
                        ProcessaRegistrosOffline(objANVIZ.RetornaListaDadosOffline, dtREJEITADOS)
                    End If
                Case "CQS"
                    If Not objCQSTCA_ONLINE Is Nothing Then
                        objCQSTCA = objCQSTCA_ONLINE
                        objCQSTCA_ONLINE.ComunicandoOfflineDuranteOnline = True
                    Else
                        objCQSTCA = New CqsTca(minhaSESSAO)
                    End If
                    ' The CQS result is returned as the driver gives it. This method does no list
                    ' processing for CQS.
                    mRet = objCQSTCA.ReceberRegistrosOffline(stuEquip, False)
                Case "VETRONIC"
                    If Not objVETRONIC_ONLINE Is Nothing Then
                        objVETRONIC = objVETRONIC_ONLINE
                    Else
                        objVETRONIC = New Vetronic(minhaSESSAO)
                    End If
                    ' Vetronic reuses the online instance when present and follows the usual
                    ' process-then-clear sequence on success.
                    mRet = objVETRONIC.ReceberRegistrosOffLine(stuEquip, False)
                    If Not mRet.ErroComunicacao Then
                        mRet.RegistrosProcessados = objVETRONIC.RetornarListaDadosOffline.Count
                        ProcessaRegistrosOffline(objVETRONIC.RetornarListaDadosOffline, dtREJEITADOS)

                        objVETRONIC.ApagarListaDadosOffline()
                    End If

                Case "MADIS"
                    ' A new Madis2701 is created on every call and follows the same sequence.
                    objMADIS = New Madis2701(minhaSESSAO)
                    mRet = objMADIS.ReceberRegistrosOffline(stuEquip, False)

                    If Not mRet.ErroComunicacao Then
                        mRet.RegistrosProcessados = objMADIS.RetornarListaDadosOffline.Count
                        ProcessaRegistrosOffline(objMADIS.RetornarListaDadosOffline, dtREJEITADOS)

                        objMADIS.ApagarListaDadosOffline()
                    End If
            End Select
        End If

        Finally
            ' Undoes the setup only for calls that locked the equipment: it reconnects online mode
            ' when the equipment was online at the start, then releases the lock.
            If Not ComunicandoServidor Then
                If stuEquip.Online Then
                    EnviaComandoConectar(stuEquip.ID, True)
                End If

                objEquip.MarcaComunicando(IDEquipamento, False)
            End If
        End Try

        Return mRet
    End Function

End Class
