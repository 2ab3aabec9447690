Imports System.ServiceModel
Imports Galnelia.Comum

Partial Public Class ComunicacaoOffline
    Implements IDisposable

    ''' <summary>
    ''' Reads the fingerprint list of one equipment into Lista. With ComunicandoServidor False, it
    ''' first takes the equipment's communicating mark and disconnects the equipment if it is
    ''' online. It then either forwards the call over net.tcp or runs the brand's local driver, and
    ''' the Finally block reverses both setup steps. With ComunicandoServidor True, marking,
    ''' disconnecting and forwarding are skipped and only the local driver runs.
    ''' </summary>
    Public Function RecebeListaDigitais(ByVal IDEquipamento As Integer, ByRef Lista As Galnelia.Comum.DataTableListaDigitais, Optional ByVal ComunicandoServidor As Boolean = False) As Galnelia.Comum.stuRESPOSTA_OFFLINE

        Dim resposta As New Galnelia.Comum.stuRESPOSTA_OFFLINE
        Dim objEQUIPAMENTOS As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim infoEQUIPAMENTO As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objLISTA As New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)


        ' infoEQUIPAMENTO is filled here and read by every later step. Online decides the
        ' disconnect and the reconnect, Tipo picks the brand and model branch, and ID goes into
        ' the connect and disconnect commands.
        objEQUIPAMENTOS.LocalizarEquipamento(IDEquipamento, infoEQUIPAMENTO)

        'Verifica se o comando digitar fez com que o equipamento ficasse online, e caso tenha ficado ele virou offline novamente  
        If ComunicandoServidor = False Then
            ' A False result means the mark could not be taken. The return comes before the Try,
            ' so the Finally never releases a mark this call did not take and never reconnects the
            ' equipment.
            If objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, True) = False Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = MSG_JA_COMUNICANDO
                Return resposta
            End If

            If (infoEQUIPAMENTO.Online = True) Then
                ' The Online value read before the transfer stays in infoEQUIPAMENTO, so the
                ' Finally reconnects the same equipment that is disconnected here.
                EnviaComandoDescontectar(infoEQUIPAMENTO.ID, True)
            End If
        End If


        Try
        ' The operator is And, not AndAlso, so ComunicarPeloServidor is evaluated even when
        ' ComunicandoServidor is True. Its result is then discarded and the local branch runs.
        If (ComunicarPeloServidor(infoEQUIPAMENTO) And (ComunicandoServidor = False)) Then
            Try
                Dim WCFConexao As New NetTcpBinding
                WCFConexao.Security.Mode = SecurityMode.None
                ' The connection has 3 seconds to open, so a server that cannot be reached fails
                ' quickly as EndpointNotFoundException. Send and receive have no time limit.
                WCFConexao.OpenTimeout = New TimeSpan(0, 0, 3)
                WCFConexao.SendTimeout = TimeSpan.MaxValue
                WCFConexao.ReceiveTimeout = TimeSpan.MaxValue
                ' Both limits are 1 MiB, so a larger fingerprint list can come back in the reply.
                ' The two delete methods below leave these limits at the binding's defaults.
                WCFConexao.MaxBufferSize = 1048576
                WCFConexao.MaxReceivedMessageSize = 1048576
                Dim CANAL As New ChannelFactory(Of IWCFServicoOnline)(WCFConexao, "net.tcp://" & ip_servidor & ":" & porta)
                Dim ObjetoWCF As IWCFServicoOnline = CANAL.CreateChannel
                Try
                    ' Lista is passed ByRef through the service contract, so the list filled on
                    ' the server reaches the caller.
                    resposta = ObjetoWCF.RecebeListaDigitais(IDEquipamento, Lista)
                    ' The factory is closed only after a successful call. On any failure it is
                    ' aborted and the exception is rethrown, so the two handlers below can
                    ' classify it.
                    CANAL.Close()
                Catch
                    CANAL.Abort()
                    Throw
                End Try
            Catch erro As System.ServiceModel.EndpointNotFoundException
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            End Try
        Else
            ' The brand name is uppercased before matching, so each Case label must be uppercase,
            ' and the mixed-case label below is uppercased for that reason. A brand that matches
            ' no Case leaves resposta as it was created at the start.
            Select Case objLISTA.RetornaMarca(infoEQUIPAMENTO.Tipo, False, True).ToUpper
                Case "HENRY"
                    If infoEQUIPAMENTO.Tipo = TipoHenry.HenryPrimme Then
                        ' objPRIMME is prepared here before the next line uses it. When an online
                        ' instance exists, ContinuarComunicacaoOnline resumes it after the
                        ' transfer.
                        CriarInstanciaHenryPrimme()
                        resposta = objPRIMME.RecebeListaDigitais(infoEQUIPAMENTO, Lista)
                        If Not objPRIMME_ONLINE Is Nothing Then objPRIMME.ContinuarComunicacaoOnline()
                    Else
                        ' An online instance is reused for this transfer and gets
                        ' ComunicandoServidor set to True. objHENRY7x is not cleared afterwards,
                        ' so a later call finds it set and creates no new driver.
                        If (Not objHENRY7X_ONLINE Is Nothing) Then
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If

                        If ((objHENRY7x Is Nothing)) Then
                            objHENRY7x = New Galnelia.Comum.Henry7x(minhaSESSAO)
                        End If
                        resposta = objHENRY7x.RecebeListaDigitais(infoEQUIPAMENTO, Lista)
                    End If

                Case "TOPDATA"
                    ' The online instance is used when it exists, otherwise a new driver is made.
                    ' The field is cleared after the call either way, so the next call decides
                    ' again.
                    If (Not objTOPDATA_ONLINE Is Nothing) Then
                        objTOPDATA = objTOPDATA_ONLINE
                    Else
                        objTOPDATA = New Galnelia.Comum.Inner(minhaSESSAO)
                    End If
                    resposta = objTOPDATA.RecebeListaDigitais(infoEQUIPAMENTO, Lista)
                    objTOPDATA = Nothing

                Case "IR/Schlage".ToUpper
                    ' A new driver is created for each call and disposed right after it.
                    objIR = New Galnelia.Comum.IRHandKey(minhaSESSAO)
                    resposta = objIR.RecebeListaDigitais(infoEQUIPAMENTO, Lista)
                    objIR.Dispose()
                    objIR = Nothing

                Case "DIGICON"
                    ' In this brand, only the three listed model types are handled. Any other type
                    ' leaves resposta unchanged.
                    If infoEQUIPAMENTO.Tipo = TiposComRep.DigiconMC550PC Then
                        objSECMCANET = New Galnelia.Comum.SecMCANet(minhaSESSAO)
                        resposta = objSECMCANET.RecebeListaDigitais(infoEQUIPAMENTO, Lista)
                        objSECMCANET = Nothing
                    ElseIf infoEQUIPAMENTO.Tipo = TiposComRep.DigiconMC550WEB OrElse infoEQUIPAMENTO.Tipo = TiposComRep.DigiconMC750WEB Then
                        If (Not objMCANET_ONLINE Is Nothing) Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New Galnelia.Comum.DigiconMcaNet(minhaSESSAO)
                        End If
                        ' This driver returns the list instead of a response. A Nothing result
                        ' marks a communication error, and because Lista is ByRef, the caller's
                        ' list also becomes Nothing.
                        Lista = objMCANET.ListarDigitais(infoEQUIPAMENTO, Lista)
                        If Lista Is Nothing Then
                            resposta.ErroComunicacao = True
                            resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro na comunicação", False, False)
                        End If
                        objMCANET = Nothing
                    End If

                Case "TECNIBRA"
                    ' The equipment must be given and connected before the list is read, and it is
                    ' disconnected afterwards.
                    objIHM = New Galnelia.Comum.TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(infoEQUIPAMENTO)
                    objIHM.Conectar()
                    resposta = objIHM.RecebeListaDigitais(Lista)
                    objIHM.Desconectar()
                    objIHM = Nothing

                Case "TRIX"
                    If infoEQUIPAMENTO.Tipo = TiposComRep.TrixXTM Then
                        objTRIX = New Galnelia.Comum.TrixXTM(minhaSESSAO)
                        resposta = objTRIX.RecebeListaDigitais(infoEQUIPAMENTO, Lista)
                        objTRIX = Nothing
                    ElseIf infoEQUIPAMENTO.Tipo = TiposComRep.TrixATPRO Then
                        ' This driver is created only when its field is empty and is kept for
                        ' later calls. The driver of the type above is cleared after each call.
                        If objTRIXZK Is Nothing Then
                            objTRIXZK = New Galnelia.Comum.TrixZK(minhaSESSAO)
                        End If
                        resposta = objTRIXZK.RecebeListaDigitais(infoEQUIPAMENTO, Lista)
                    End If
                Case "CONTROL ID"
                    If objCONTROLID Is Nothing Then
                        ' This is the same driver class as in the branch above but kept in its own
                        ' field, so the two branches never share an instance.
                        objCONTROLID = New Galnelia.Comum.TrixZK(minhaSESSAO)
                    End If
                    resposta = objCONTROLID.RecebeListaDigitais(infoEQUIPAMENTO, Lista)
                Case "ANVIZ"
                    ' The driver is created once and reused by later calls on this object.
                    If objANVIZ Is Nothing Then
                        objANVIZ = New Galnelia.Comum.Anviz(minhaSESSAO)
                    End If
                    resposta = objANVIZ.RecebeListaDigitais(infoEQUIPAMENTO, Lista)

                Case "MODELO" ' Modelo único de arquivo
                    ' This brand gets an explicit error, unlike a brand with no Case, which
                    ' returns an empty response.
                    resposta.ErroComunicacao = True
                    resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação", False, False)
            End Select
        End If

        Finally
            ' This block runs after a normal result and also when a driver throws. With
            ' ComunicandoServidor False, it reconnects an equipment that was online and then
            ' releases the mark taken at the start.
            If ComunicandoServidor = False Then
                If infoEQUIPAMENTO.Online = True Then
                    EnviaComandoConectar(infoEQUIPAMENTO.ID, True)
                End If
                objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, False)
            End If
        End Try

        ' resposta holds the server's result, the driver's result, or the error set above.
        Return resposta
    End Function

    ''' <summary>
    ''' Deletes every fingerprint on one equipment, using the same marking, forwarding and brand
    ''' dispatch as RecebeListaDigitais. Cleanup is split in two: a filtered Catch handles
    ''' exceptions, and the block after the Try handles normal completion. This lets the stored send
    ''' dates be updated between the transfer and the reconnect.
    ''' </summary>
    Public Function ApagarDigitaisTodas(ByVal IDEquipamento As Integer, Optional ByVal ComunicandoServidor As Boolean = False) As Galnelia.Comum.stuRESPOSTA_OFFLINE
        Dim resposta As New Galnelia.Comum.stuRESPOSTA_OFFLINE

        Dim objEQUIPAMENTOS As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim infoEQUIPAMENTO As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objLISTA As New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)
        ' objDIGITAIS and objConsultas are used only after the transfer, to update send dates.
        Dim objDIGITAIS As New Galnelia.Comum.PessoasDigitais(minhaSESSAO)
        Dim objConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)


        objEQUIPAMENTOS.LocalizarEquipamento(IDEquipamento, infoEQUIPAMENTO)

        If ComunicandoServidor = False Then
            ' When the mark is refused, the method returns before the Try, so no cleanup runs.
            If objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, True) = False Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = MSG_JA_COMUNICANDO
                Return resposta
            End If

            If (infoEQUIPAMENTO.Online = True) Then
                EnviaComandoDescontectar(infoEQUIPAMENTO.ID, True)
            End If
        End If

        Try
        If (ComunicarPeloServidor(infoEQUIPAMENTO) And (ComunicandoServidor = False)) Then
            Try
                ' Only the timeouts are set on this binding, so the reply size follows the
                ' binding's defaults.
                Dim WCFConexao As New NetTcpBinding
                WCFConexao.Security.Mode = SecurityMode.None
                WCFConexao.OpenTimeout = New TimeSpan(0, 0, 3)
                WCFConexao.SendTimeout = TimeSpan.MaxValue
                WCFConexao.ReceiveTimeout = TimeSpan.MaxValue
                Dim CANAL As New ChannelFactory(Of IWCFServicoOnline)(WCFConexao, "net.tcp://" & ip_servidor & ":" & porta)
                Dim ObjetoWCF As IWCFServicoOnline = CANAL.CreateChannel
                Try
                    ' Only the equipment id is sent. The server resolves the equipment itself.
                    resposta = ObjetoWCF.ApagarDigitaisTodas(IDEquipamento)
                    CANAL.Close()
                Catch
                    CANAL.Abort()
                    Throw
                End Try
            Catch erro As System.ServiceModel.EndpointNotFoundException
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            End Try
        Else
            Select Case objLISTA.RetornaMarca(infoEQUIPAMENTO.Tipo, False, True).ToUpper
                Case "HENRY"
                    If infoEQUIPAMENTO.Tipo = TipoHenry.HenryPrimme Then
                        CriarInstanciaHenryPrimme()
                        ' The driver is resumed below for online communication when an online
                        ' instance exists, as in the read.
                        resposta = objPRIMME.ApagarDigitaisTodas(infoEQUIPAMENTO)

                        If Not objPRIMME_ONLINE Is Nothing Then objPRIMME.ContinuarComunicacaoOnline()
                    Else
                        If (Not objHENRY7X_ONLINE Is Nothing) Then
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If
                        If ((objHENRY7x Is Nothing)) Then
                            objHENRY7x = New Galnelia.Comum.Henry7x(minhaSESSAO)
                        End If

                        resposta = objHENRY7x.ApagarDigitaisTodas(infoEQUIPAMENTO)
                    End If

                Case "TOPDATA"
                    If (Not objTOPDATA_ONLINE Is Nothing) Then
                        objTOPDATA = objTOPDATA_ONLINE
                    Else
                        objTOPDATA = New Galnelia.Comum.Inner(minhaSESSAO)
                    End If
                    ' Each driver names this operation differently, so each Case calls its own
                    ' method.
                    resposta = objTOPDATA.ApagaDigitaisTodas(infoEQUIPAMENTO)
                    objTOPDATA = Nothing

                Case "IR/Schlage".ToUpper
                    objIR = New Galnelia.Comum.IRHandKey(minhaSESSAO)
                    resposta = objIR.ApagaDigitaisTodas(infoEQUIPAMENTO)
                    objIR.Dispose()
                    objIR = Nothing

                Case "DIGICON"
                    If infoEQUIPAMENTO.Tipo = TiposComRep.DigiconMC550PC Then
                        objSECMCANET = New Galnelia.Comum.SecMCANet(minhaSESSAO)
                        resposta = objSECMCANET.ApagarDigitaisTodas(infoEQUIPAMENTO)
                        objSECMCANET = Nothing
                    ElseIf infoEQUIPAMENTO.Tipo = TiposComRep.DigiconMC550WEB OrElse infoEQUIPAMENTO.Tipo = TiposComRep.DigiconMC750WEB Then
                        If (Not objMCANET_ONLINE Is Nothing) Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New Galnelia.Comum.DigiconMcaNet(minhaSESSAO)
                        End If
                        ' This driver returns a response here, while its list read returns the
                        ' list itself.
                        resposta = objMCANET.ApagarListaDigitais(infoEQUIPAMENTO)
                        objMCANET = Nothing
                    End If

                Case "TECNIBRA"
                    objIHM = New Galnelia.Comum.TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(infoEQUIPAMENTO)
                    objIHM.Conectar()
                    ' No equipment argument is passed, because InformaEquipamento already gave it
                    ' to the driver.
                    resposta = objIHM.ApagarDigitaisTodas()
                    objIHM.Desconectar()
                    objIHM = Nothing

                Case "TRIX"
                    If infoEQUIPAMENTO.Tipo = TiposComRep.TrixXTM Then
                        objTRIX = New Galnelia.Comum.TrixXTM(minhaSESSAO)
                        resposta = objTRIX.ApagarDigitaisTodas(infoEQUIPAMENTO)
                        objTRIX = Nothing
                    ElseIf infoEQUIPAMENTO.Tipo = TiposComRep.TrixATPRO Then
                        If objTRIXZK Is Nothing Then
                            objTRIXZK = New Galnelia.Comum.TrixZK(minhaSESSAO)
                        End If
                        ' The driver created once in objTRIXZK is reused across calls.
                        resposta = objTRIXZK.ApagarTodasDigitais(infoEQUIPAMENTO)
                    End If
                Case "CONTROL ID"
                    If objCONTROLID Is Nothing Then
                        objCONTROLID = New Galnelia.Comum.TrixZK(minhaSESSAO)
                    End If
                    resposta = objCONTROLID.ApagarTodasDigitais(infoEQUIPAMENTO)
                Case "ANVIZ"
                    If objANVIZ Is Nothing Then
                        objANVIZ = New Galnelia.Comum.Anviz(minhaSESSAO)
                    End If
                    resposta = objANVIZ.ApagarTodasDigitais(infoEQUIPAMENTO)

                Case "MODELO" ' Modelo único de arquivo
                    resposta.ErroComunicacao = True
                    resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação", False, False)
            End Select
        End If
        Catch When ComunicandoServidor = False
            ' A driver that throws still leaves the equipment reconnected and free.
            If infoEQUIPAMENTO.Online = True Then
                EnviaComandoConectar(infoEQUIPAMENTO.ID, True)
            End If
            objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, False)
            ' The original exception is rethrown after cleanup, so the block below, which would
            ' reconnect and release a second time, is skipped.
            Throw
        End Try

        ' This point is reached after any normal transfer, forwarded or local, whether or not it
        ' reported an error. With ComunicandoServidor True, nothing below runs.
        If ComunicandoServidor = False Then
            ' Send dates are changed only when no communication error was reported.
            If resposta.ErroComunicacao = False Then
                ' Every row of pessoas_digitais is visited, not only rows linked to this
                ' equipment. The Using block disposes the table after the loop.
                Using pessoasDt As DataTable = objConsultas.RetornaTabela("select id from pessoas_digitais", 0, False)
                    For Each row As DataRow In pessoasDt.Rows
                        ' Each fingerprint id gets Nothing as the date for this equipment.
                        Call objDIGITAIS.AtualizaDataEnvio(CInt(row("id")), IDEquipamento, Nothing)
                    Next
                End Using
            End If

            ' The reconnect comes after the date updates, and the mark is released last.
            If infoEQUIPAMENTO.Online = True Then
                EnviaComandoConectar(infoEQUIPAMENTO.ID, True)
            End If
            objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, False)
        End If

        Return resposta
    End Function


    ''' <summary>
    ''' Deletes the given fingerprints from one equipment. ArrayDigitais is passed ByRef to the
    ''' server or to the driver. Afterwards, when no error was reported, each of its entries is
    ''' mapped to an id with RetornaID and its send date is updated.
    ''' </summary>
    Public Function ApagarDigitais(ByVal IDEquipamento As Integer, ByRef ArrayDigitais() As String, Optional ByVal ComunicandoServidor As Boolean = False) As Galnelia.Comum.stuRESPOSTA_OFFLINE
        Dim resposta As New Galnelia.Comum.stuRESPOSTA_OFFLINE

        Dim objEQUIPAMENTOS As New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim infoEQUIPAMENTO As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim objLISTA As New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim objDIGITAIS As New Galnelia.Comum.PessoasDigitais(minhaSESSAO)
        objEQUIPAMENTOS.LocalizarEquipamento(IDEquipamento, infoEQUIPAMENTO)

        If ComunicandoServidor = False Then
            ' An empty array returns the default response before the mark is taken, so nothing is
            ' disconnected and no cleanup is needed. With ComunicandoServidor True, this check is
            ' skipped.
            If ArrayDigitais.Length = 0 Then Return resposta
            If objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, True) = False Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = MSG_JA_COMUNICANDO
                Return resposta
            End If

            If (infoEQUIPAMENTO.Online = True) Then
                EnviaComandoDescontectar(infoEQUIPAMENTO.ID, True)
            End If
        End If

        Try
        If (ComunicarPeloServidor(infoEQUIPAMENTO) And (ComunicandoServidor = False)) Then
            Try
                Dim WCFConexao As New NetTcpBinding
                WCFConexao.Security.Mode = SecurityMode.None
                WCFConexao.OpenTimeout = New TimeSpan(0, 0, 3)
                WCFConexao.SendTimeout = TimeSpan.MaxValue
                WCFConexao.ReceiveTimeout = TimeSpan.MaxValue
                Dim CANAL As New ChannelFactory(Of IWCFServicoOnline)(WCFConexao, "net.tcp://" & ip_servidor & ":" & porta)
                Dim ObjetoWCF As IWCFServicoOnline = CANAL.CreateChannel
                Try
                    ' The service receives both the equipment id and the fingerprint array.
                    resposta = ObjetoWCF.ApagarDigitais(IDEquipamento, ArrayDigitais)
                    CANAL.Close()
                Catch
                    CANAL.Abort()
                    Throw
                End Try
            Catch erro As System.ServiceModel.EndpointNotFoundException
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)
            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
                resposta.ErroComunicacao = True
                resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
            End Try
        Else
            Select Case objLISTA.RetornaMarca(infoEQUIPAMENTO.Tipo, False, True).ToUpper
                Case "HENRY"
                    ' The instance-selection rules match the read and the delete-all, so each
                    ' brand keeps the same driver lifetime across the three operations.
                    If infoEQUIPAMENTO.Tipo = TipoHenry.HenryPrimme Then
                        CriarInstanciaHenryPrimme()
                        resposta = objPRIMME.ApagarDigitais(infoEQUIPAMENTO, ArrayDigitais)

                        If Not objPRIMME_ONLINE Is Nothing Then objPRIMME.ContinuarComunicacaoOnline()
                    Else
                        If (Not objHENRY7X_ONLINE Is Nothing) Then
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If

                        If ((objHENRY7x Is Nothing)) Then
                            objHENRY7x = New Galnelia.Comum.Henry7x(minhaSESSAO)
                        End If

                        resposta = objHENRY7x.ApagarDigitais(infoEQUIPAMENTO, ArrayDigitais)
                    End If

                Case "TOPDATA"
                    If (Not objTOPDATA_ONLINE Is Nothing) Then
                        objTOPDATA = objTOPDATA_ONLINE
                    Else
                        objTOPDATA = New Galnelia.Comum.Inner(minhaSESSAO)
                    End If
                    resposta = objTOPDATA.ApagaDigitais(infoEQUIPAMENTO, ArrayDigitais)
                    objTOPDATA = Nothing

                Case "IR/Schlage".ToUpper
                    objIR = New Galnelia.Comum.IRHandKey(minhaSESSAO)
                    resposta = objIR.ApagaDigitais(infoEQUIPAMENTO, ArrayDigitais)
                    objIR.Dispose()
                    objIR = Nothing

                Case "DIGICON"
                    If infoEQUIPAMENTO.Tipo = TiposComRep.DigiconMC550PC Then
                        objSECMCANET = New Galnelia.Comum.SecMCANet(minhaSESSAO)
                        resposta = objSECMCANET.ApagarDigitais(infoEQUIPAMENTO, ArrayDigitais)
                        objSECMCANET = Nothing
                    ElseIf infoEQUIPAMENTO.Tipo = TiposComRep.DigiconMC550WEB OrElse infoEQUIPAMENTO.Tipo = TiposComRep.DigiconMC750WEB Then
                        If (Not objMCANET_ONLINE Is Nothing) Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New Galnelia.Comum.DigiconMcaNet(minhaSESSAO)
                        End If
                        ' The driver is chosen the same way as in the list read, online instance
                        ' first, and the field is cleared after the call.
                        resposta = objMCANET.ApagarDigitais(infoEQUIPAMENTO, ArrayDigitais)
                        objMCANET = Nothing
                    End If

                Case "TECNIBRA"
                    objIHM = New Galnelia.Comum.TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(infoEQUIPAMENTO)
                    objIHM.Conectar()
                    resposta = objIHM.ApagarDigitais(ArrayDigitais)
                    objIHM.Desconectar()
                    objIHM = Nothing

                Case "TRIX"
                    If infoEQUIPAMENTO.Tipo = TiposComRep.TrixXTM Then
                        objTRIX = New Galnelia.Comum.TrixXTM(minhaSESSAO)
                        resposta = objTRIX.ApagarDigitais(infoEQUIPAMENTO, ArrayDigitais)
                        objTRIX = Nothing
                    ElseIf infoEQUIPAMENTO.Tipo = TiposComRep.TrixATPRO Then
                        If objTRIXZK Is Nothing Then
                            objTRIXZK = New Galnelia.Comum.TrixZK(minhaSESSAO)
                        End If
                        resposta = objTRIXZK.ApagarDigitais(infoEQUIPAMENTO, ArrayDigitais)
                    End If
                Case "CONTROL ID"
                    If objCONTROLID Is Nothing Then
                        objCONTROLID = New Galnelia.Comum.TrixZK(minhaSESSAO)
                    End If
                    resposta = objCONTROLID.ApagarDigitais(infoEQUIPAMENTO, ArrayDigitais)
                Case "ANVIZ"
                    If objANVIZ Is Nothing Then
                        objANVIZ = New Galnelia.Comum.Anviz(minhaSESSAO)
                    End If
                    resposta = objANVIZ.ApagarDigitais(infoEQUIPAMENTO, ArrayDigitais)

                Case "PROVEU"
                    ' The online instance is reused with ComunicandoOffineDuranteOnline set,
                    ' otherwise a new driver is created. Either way, Desconectar runs after the
                    ' deletion and the field keeps the instance.
                    If (Not objPROVEU_ONLINE Is Nothing) Then
                        objPROVEU = objPROVEU_ONLINE
                        objPROVEU.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New Galnelia.Comum.ProveuAcesso(minhaSESSAO)
                    End If
                    resposta = objPROVEU.ApagarDigitais(infoEQUIPAMENTO, ArrayDigitais)
                    objPROVEU.Desconectar()
                Case "MODELO" ' Modelo único de arquivo
                    ' Fingerprint deletion is not available for this brand, so an explicit error
                    ' is returned.
                    resposta.ErroComunicacao = True
                    resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Equipamento não suporta este tipo de comunicação", False, False)
            End Select
        End If
        Catch When ComunicandoServidor = False
            ' A driver that throws still leaves the equipment reconnected and free.
            If infoEQUIPAMENTO.Online = True Then
                EnviaComandoConectar(infoEQUIPAMENTO.ID, True)
            End If
            objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, False)
            Throw
        End Try

        If ComunicandoServidor = False Then
            ' Only entries in ArrayDigitais are updated. For example, an array of two strings
            ' gives two AtualizaDataEnvio calls, one for each id that RetornaID returns.
            If resposta.ErroComunicacao = False Then
                For Each D As String In ArrayDigitais
                    Call objDIGITAIS.AtualizaDataEnvio(objDIGITAIS.RetornaID(D), IDEquipamento, Nothing)
                Next
            End If

            If infoEQUIPAMENTO.Online = True Then
                EnviaComandoConectar(infoEQUIPAMENTO.ID, True)
            End If
            objEQUIPAMENTOS.MarcaComunicando(IDEquipamento, False)
        End If

        ' resposta is returned after the mark has been released, or without marking when
        ' ComunicandoServidor is True.
        Return resposta
    End Function

End Class
