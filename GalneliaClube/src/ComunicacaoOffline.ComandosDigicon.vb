' Sends offline maintenance operations to a piece of access-control equipment identified by its
' id: raw commands, firmware updates, access backups, holiday lists, status reads, list reads and
' list deletion. Every operation method follows the same sequence. It loads the equipment record,
' closes the online session if the record says the device is online, and asks
' ComunicarPeloServidor which route to use. It then either forwards the call to a WCF service over
' net.tcp or talks to the device directly through the shared objMCANET field. Unless
' comunicandoServidor is True, it finally reconnects a device that started online and clears its
' communicating mark.
Imports Galnelia.Comum

Partial Public Class ComunicacaoOffline
    Implements IDisposable

    ''' <summary>
    ''' Relays each text message raised by objMADIS to this class's listeners through the
    ''' MensagemEquipamento event, so callers see device messages without subscribing to objMADIS
    ''' themselves.
    ''' </summary>
    Private Sub objMADIS_Mensagem(ByVal texto As String) Handles objMADIS.Mensagem
        RaiseEvent MensagemEquipamento(texto)
    End Sub

    ''' <summary>
    ''' Executes a single device command and returns the response structure. Pass
    ''' comunicandoServidor as True to force the direct device route and to skip the final reconnect
    ''' and unmarking steps.
    ''' </summary>
    Public Function EnviaComandoEquipamento(ByVal IdEquipamento As Integer, ByVal comando As DigiconMcaNet.TipoComando, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'faz a transferência via servidor
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEquipamento As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim objLista As New ListaEquipamentosDisponiveis(minhaSESSAO, False)
        Dim objConsulta As New Consultas(minhaSESSAO)

        ' Fills dadosEquipamento from the stored record. Every later decision (online state,
        ' route, brand, type, id for reconnecting) reads this snapshot, not live state.
        objEquipamento.LocalizarEquipamento(IdEquipamento, dadosEquipamento)

        ' The online session is closed before the operation and restored at the end with
        ' EnviaComandoConectar. Both calls pass True as their second argument.
        If dadosEquipamento.Online = True Then
            EnviaComandoDescontectar(IdEquipamento, True)
        End If

        ' The operator is And, not AndAlso, so ComunicarPeloServidor is evaluated even when
        ' comunicandoServidor is True. That may run the database query in TemDigiconOnline, and
        ' its result is then ignored.
        If ComunicarPeloServidor(dadosEquipamento) = True And comunicandoServidor = False Then

            Try

                ' Builds a fresh binding for each call with security mode None. Connecting gets a
                ' 3-second limit, so an unreachable server fails fast, while send and receive have
                ' no time limit, so a slow device operation is never cut off by the binding.
                Dim n As New System.ServiceModel.NetTcpBinding()
                n.Security.Mode = System.ServiceModel.SecurityMode.None
                n.OpenTimeout = New TimeSpan(0, 0, 3)
                n.SendTimeout = TimeSpan.MaxValue
                n.ReceiveTimeout = TimeSpan.MaxValue

                Dim cf As New System.ServiceModel.ChannelFactory(Of Comum.IWCFServicoOnline)(n, "net.tcp://" & ip_servidor & ":" & porta)
                Dim s As Comum.IWCFServicoOnline = cf.CreateChannel()

                ' Any failure in the remote call aborts the factory instead of closing it, then
                ' rethrows. The outer handlers turn the exception into an error response.
                Try
                    retorno = s.EnviaComandoEquipamento(IdEquipamento, comando)
                Catch
                    cf.Abort()
                    Throw
                End Try

                ' Close is only reached after the remote call returned normally.
                cf.Close()

            Catch ex As System.ServiceModel.EndpointNotFoundException

                ' EndpointNotFoundException means the server could not be reached. The response
                ' gets the translated "could not connect" text, and nothing is written to the
                ' error log.
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception

                ' Any other exception gets a different translated message and is also recorded
                ' through GravaErro with the current session.
                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)

            End Try

        Else

            ' Direct route. The brand name is compared in upper case, and only brand "DIGICON"
            ' with type mcaNet or mcaNetIDF is handled. Any other brand or type falls through, and
            ' the freshly created retorno is returned as it was constructed.
            Select Case objLista.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper
                Case "DIGICON"
                    Select Case dadosEquipamento.Tipo
                        Case Global.Galnelia.Comum.TipoEquipamento.mcaNet, TipoEquipamento.mcaNetIDF

                            ' Reuses the instance held in objMCANET_ONLINE when one exists,
                            ' otherwise creates a new DigiconMcaNet for this call. Either way the
                            ' work goes through the class field objMCANET.
                            If Not objMCANET_ONLINE Is Nothing Then
                                objMCANET = objMCANET_ONLINE
                            Else
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            retorno = objMCANET.ExecutarComandoEquipamento(dadosEquipamento, comando)
                            ' The field is cleared after every direct call, so no operation leaves
                            ' objMCANET pointing at a device object. The object itself is not
                            ' disposed here.
                            objMCANET = Nothing

                    End Select
            End Select

        End If

        ' Post-processing is skipped entirely when comunicandoServidor is True.
        If comunicandoServidor = False Then
            If dadosEquipamento.Online Then
                ' Online is the value read before the disconnect, so only devices that were online
                ' when the method started are reconnected. This happens whether or not the
                ' operation succeeded.
                EnviaComandoConectar(dadosEquipamento.ID, True)
            End If

            ' Clears the communicating mark on the record unconditionally, including after
            ' communication errors.
            objEquipamento.MarcaComunicando(IdEquipamento, False)
        End If

        Return retorno

    End Function

    ''' <summary>
    ''' Sends a firmware update. The caminho string is passed unchanged either to the service or to
    ''' DigiconMcaNet.AtualizarFirmware, and this method never opens the path itself.
    ''' </summary>
    Public Function AtualizarFirmware(ByVal IdEquipamento As Integer, ByVal caminho As String, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'faz a transferência via servidor
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEquipamento As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim objLista As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEquipamento.LocalizarEquipamento(IdEquipamento, dadosEquipamento)

        If dadosEquipamento.Online = True Then
            EnviaComandoDescontectar(IdEquipamento, True)
        End If

        ' Same routing rule as the other operations. An online mcaNet device always takes the
        ' server route here, because the Online snapshot is still True.
        If ComunicarPeloServidor(dadosEquipamento) = True And comunicandoServidor = False Then

            Try

                Dim n As New System.ServiceModel.NetTcpBinding()
                n.Security.Mode = System.ServiceModel.SecurityMode.None
                n.OpenTimeout = New TimeSpan(0, 0, 3)
                ' The unlimited send and receive timeouts keep a long firmware transfer from being
                ' ended by the binding.
                n.SendTimeout = TimeSpan.MaxValue
                n.ReceiveTimeout = TimeSpan.MaxValue

                Dim cf As New System.ServiceModel.ChannelFactory(Of Comum.IWCFServicoOnline)(n, "net.tcp://" & ip_servidor & ":" & porta)
                Dim s As Comum.IWCFServicoOnline = cf.CreateChannel()

                Try
                    retorno = s.AtualizarFirmware(IdEquipamento, caminho)
                Catch
                    cf.Abort()
                    Throw
                End Try

                cf.Close()

            Catch ex As System.ServiceModel.EndpointNotFoundException

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)

            End Try

        Else

            Select Case objLista.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper
                Case "DIGICON"
                    Select Case dadosEquipamento.Tipo
                        Case Global.Galnelia.Comum.TipoEquipamento.mcaNet, TipoEquipamento.mcaNetIDF

                            ' Same reuse of objMCANET_ONLINE as in EnviaComandoEquipamento.
                            If Not objMCANET_ONLINE Is Nothing Then
                                objMCANET = objMCANET_ONLINE
                            Else
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            retorno = objMCANET.AtualizarFirmware(dadosEquipamento, caminho)
                            objMCANET = Nothing

                    End Select
            End Select
        End If

        ' Reconnect and unmark only when this call is not itself running on behalf of the server.
        If comunicandoServidor = False Then
            If dadosEquipamento.Online Then
                EnviaComandoConectar(dadosEquipamento.ID, True)
            End If

            objEquipamento.MarcaComunicando(IdEquipamento, False)
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Reads stored accesses between dataInicial and dataFim from the device. Records that
    ''' processing rejects are returned through datatableRejeitados.
    ''' </summary>
    Public Function SolicitarBackupAcessos(ByVal IdEquipamento As Integer, ByVal dataInicial As Date, ByVal dataFim As Date, ByRef datatableRejeitados As DataTableRejeitados, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'faz a transferência via servidor
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEquipamento As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim objLista As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        ' The ByRef table is replaced with a new empty one before anything else, so the caller
        ' gets a non-null table even when the route or brand does nothing or an error occurs.
        datatableRejeitados = New DataTableRejeitados

        objEquipamento.LocalizarEquipamento(IdEquipamento, dadosEquipamento)

        If dadosEquipamento.Online = True Then
            EnviaComandoDescontectar(IdEquipamento, True)
        End If

        If ComunicarPeloServidor(dadosEquipamento) = True And comunicandoServidor = False Then

            Try

                Dim n As New System.ServiceModel.NetTcpBinding()
                n.Security.Mode = System.ServiceModel.SecurityMode.None
                n.OpenTimeout = New TimeSpan(0, 0, 3)
                n.SendTimeout = TimeSpan.MaxValue
                n.ReceiveTimeout = TimeSpan.MaxValue

                Dim cf As New System.ServiceModel.ChannelFactory(Of Comum.IWCFServicoOnline)(n, "net.tcp://" & ip_servidor & ":" & porta)
                Dim s As Comum.IWCFServicoOnline = cf.CreateChannel()

                Try
                    ' On the server route the dates stay typed as Date and the rejects table is
                    ' handed to the service call.
                    retorno = s.SolicitarBackupDeAcessos(IdEquipamento, dataInicial, dataFim, datatableRejeitados)
                Catch
                    cf.Abort()
                    Throw
                End Try

                cf.Close()

            Catch ex As System.ServiceModel.EndpointNotFoundException

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception

                ' Here the error is logged before the response fields are set. The order has no
                ' effect on the result.
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)

            End Try

        Else

            Select Case objLista.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper
                Case "DIGICON"
                    Select Case dadosEquipamento.Tipo
                        Case Global.Galnelia.Comum.TipoEquipamento.mcaNet, TipoEquipamento.mcaNetIDF

                            If Not objMCANET_ONLINE Is Nothing Then
                                objMCANET = objMCANET_ONLINE
                            Else
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            ' On the direct route the dates are converted with ToString, so their
                            ' text form follows the current culture of this process.
                            retorno = objMCANET.SolicitarBackupDeAcessos(dadosEquipamento, dataInicial.ToString, dataFim.ToString)

                            ' Records are processed only when communication succeeded. They are
                            ' read from the device object's offline list first and erased
                            ' afterwards, so the list is not emptied before
                            ' ProcessaRegistrosOffline has consumed it.
                            If retorno.ErroComunicacao = False Then
                                ProcessaRegistrosOffline(objMCANET.RetornarListaDadosOffline, datatableRejeitados)
                                objMCANET.ApagarListaDadosOffline()
                            End If

                            ' Cleared only after the offline list has been both processed and
                            ' erased.
                            objMCANET = Nothing

                    End Select
            End Select
        End If

        If comunicandoServidor = False Then
            If dadosEquipamento.Online Then
                EnviaComandoConectar(dadosEquipamento.ID, True)
            End If

            objEquipamento.MarcaComunicando(IdEquipamento, False)
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Sends the holiday list to the device. Only the id crosses to the service, while the direct
    ''' route passes the full equipment record to DigiconMcaNet.EnviarListaFeriados.
    ''' </summary>
    Public Function EnviarListaFeriados(ByVal IdEquipamento As Integer, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'faz a transferência via servidor
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEquipamento As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim objLista As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEquipamento.LocalizarEquipamento(IdEquipamento, dadosEquipamento)

        If dadosEquipamento.Online = True Then
            EnviaComandoDescontectar(IdEquipamento, True)
        End If

        ' The same And evaluation applies: the routing check runs even when the flag forces the
        ' direct route.
        If ComunicarPeloServidor(dadosEquipamento) = True And comunicandoServidor = False Then

            Try

                Dim n As New System.ServiceModel.NetTcpBinding()
                n.Security.Mode = System.ServiceModel.SecurityMode.None
                n.OpenTimeout = New TimeSpan(0, 0, 3)
                n.SendTimeout = TimeSpan.MaxValue
                n.ReceiveTimeout = TimeSpan.MaxValue

                Dim cf As New System.ServiceModel.ChannelFactory(Of Comum.IWCFServicoOnline)(n, "net.tcp://" & ip_servidor & ":" & porta)
                Dim s As Comum.IWCFServicoOnline = cf.CreateChannel()

                Try
                    retorno = s.EnviarListaFeriados(IdEquipamento)
                Catch
                    cf.Abort()
                    Throw
                End Try

                cf.Close()

            Catch ex As System.ServiceModel.EndpointNotFoundException

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception

                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)

            End Try

        Else

            ' Only DIGICON mcaNet and mcaNetIDF devices are handled. For other devices the default
            ' response is returned.
            Select Case objLista.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper
                Case "DIGICON"
                    Select Case dadosEquipamento.Tipo
                        Case Global.Galnelia.Comum.TipoEquipamento.mcaNet, TipoEquipamento.mcaNetIDF

                            If Not objMCANET_ONLINE Is Nothing Then
                                objMCANET = objMCANET_ONLINE
                            Else
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            retorno = objMCANET.EnviarListaFeriados(dadosEquipamento)
                            objMCANET = Nothing

                    End Select
            End Select
        End If

        If comunicandoServidor = False Then
            If dadosEquipamento.Online Then
                EnviaComandoConectar(dadosEquipamento.ID, True)
            End If

            objEquipamento.MarcaComunicando(IdEquipamento, False)
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Reads the device status into the ByRef table lista. Success is judged by whether a table
    ''' came back, not by a response structure from the service.
    ''' </summary>
    Public Function ReceberStatusEquipamento(ByVal IdEquipamento As Integer, ByRef lista As DataTable, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'faz a transferência via servidor
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEquipamento As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim objLista As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEquipamento.LocalizarEquipamento(IdEquipamento, dadosEquipamento)

        If dadosEquipamento.Online = True Then
            EnviaComandoDescontectar(IdEquipamento, True)
        End If

        If ComunicarPeloServidor(dadosEquipamento) = True And comunicandoServidor = False Then

            Try

                Dim n As New System.ServiceModel.NetTcpBinding()
                n.Security.Mode = System.ServiceModel.SecurityMode.None
                n.OpenTimeout = New TimeSpan(0, 0, 3)
                n.SendTimeout = TimeSpan.MaxValue
                n.ReceiveTimeout = TimeSpan.MaxValue

                Dim cf As New System.ServiceModel.ChannelFactory(Of Comum.IWCFServicoOnline)(n, "net.tcp://" & ip_servidor & ":" & porta)
                Dim s As Comum.IWCFServicoOnline = cf.CreateChannel()

                Try
                    ' If this call throws, lista keeps whatever value the caller passed in, and
                    ' the outer handlers set the error fields.
                    lista = s.ReceberStatusEquipamento(IdEquipamento)
                Catch
                    cf.Abort()
                    Throw
                End Try

                ' A null table means the device itself could not be reached. The message names the
                ' equipment rather than the server, which separates the two failure kinds for the
                ' caller.
                If Not lista Is Nothing Then
                    retorno.ErroComunicacao = False
                Else
                    retorno.ErroComunicacao = True
                    retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                End If

                cf.Close()

            Catch ex As System.ServiceModel.EndpointNotFoundException

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception

                ' Logged first, then the response is marked as a server communication error.
                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)

            End Try

        Else

            Select Case objLista.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper
                Case "DIGICON"
                    Select Case dadosEquipamento.Tipo
                        Case Global.Galnelia.Comum.TipoEquipamento.mcaNet, TipoEquipamento.mcaNetIDF

                            If Not objMCANET_ONLINE Is Nothing Then
                                objMCANET = objMCANET_ONLINE
                            Else
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            ' The direct route applies the same null check on the table returned
                            ' by DigiconMcaNet.
                            lista = objMCANET.ReceberStatusEquipamento(dadosEquipamento)

                            If Not lista Is Nothing Then
                                retorno.ErroComunicacao = False
                            Else
                                retorno.ErroComunicacao = True
                                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                            End If

                            objMCANET = Nothing

                    End Select
            End Select
        End If

        ' Reconnect and unmark are skipped when called on behalf of the server.
        If comunicandoServidor = False Then
            If dadosEquipamento.Online Then
                EnviaComandoConectar(dadosEquipamento.ID, True)
            End If

            objEquipamento.MarcaComunicando(IdEquipamento, False)
        End If

        Return retorno
    End Function

    ''' <summary>
    ''' Reads a list from the device into the ByRef table lista, with the same null-means-failure
    ''' rule as ReceberStatusEquipamento.
    ''' </summary>
    Public Function RetornarListaEquipamento(ByVal IdEquipamento As Integer, ByRef lista As DataTable, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'faz a transferência via servidor
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEquipamento As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim objLista As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEquipamento.LocalizarEquipamento(IdEquipamento, dadosEquipamento)

        If dadosEquipamento.Online = True Then
            EnviaComandoDescontectar(IdEquipamento, True)
        End If

        If ComunicarPeloServidor(dadosEquipamento) = True And comunicandoServidor = False Then

            Try

                Dim n As New System.ServiceModel.NetTcpBinding()
                n.Security.Mode = System.ServiceModel.SecurityMode.None
                n.OpenTimeout = New TimeSpan(0, 0, 3)
                n.SendTimeout = TimeSpan.MaxValue
                n.ReceiveTimeout = TimeSpan.MaxValue

                Dim cf As New System.ServiceModel.ChannelFactory(Of Comum.IWCFServicoOnline)(n, "net.tcp://" & ip_servidor & ":" & porta)
                Dim s As Comum.IWCFServicoOnline = cf.CreateChannel()

                Try
                    lista = s.RetornarListaEquipamento(IdEquipamento)
                Catch
                    cf.Abort()
                    Throw
                End Try

                ' A non-null table sets ErroComunicacao to False. A null table gives the
                ' equipment-specific message.
                If Not lista Is Nothing Then
                    retorno.ErroComunicacao = False
                Else
                    retorno.ErroComunicacao = True
                    retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                End If

                cf.Close()

            Catch ex As System.ServiceModel.EndpointNotFoundException

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception

                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)

            End Try

        Else

            Select Case objLista.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper
                Case "DIGICON"
                    Select Case dadosEquipamento.Tipo
                        Case Global.Galnelia.Comum.TipoEquipamento.mcaNet, TipoEquipamento.mcaNetIDF

                            If Not objMCANET_ONLINE Is Nothing Then
                                objMCANET = objMCANET_ONLINE
                            Else
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            ' The direct route delegates to DigiconMcaNet.RetornarListaEquipamento
                            ' with the loaded record.
                            lista = objMCANET.RetornarListaEquipamento(dadosEquipamento)

                            If Not lista Is Nothing Then
                                retorno.ErroComunicacao = False
                            Else
                                retorno.ErroComunicacao = True
                                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento", False, False)
                            End If

                            objMCANET = Nothing

                    End Select
            End Select
        End If

        ' The Online snapshot from the start decides whether the device is reconnected.
        If comunicandoServidor = False Then
            If dadosEquipamento.Online Then
                EnviaComandoConectar(dadosEquipamento.ID, True)
            End If

            objEquipamento.MarcaComunicando(IdEquipamento, False)
        End If
        Return retorno
    End Function


    ''' <summary>
    ''' Deletes one list on the device. The tipo value selects which list and is forwarded unchanged
    ''' on both routes.
    ''' </summary>
    Public Function ApagarLista(ByVal IdEquipamento As Integer, ByVal tipo As DigiconMcaNet.TipoLista, Optional ByVal comunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        'faz a transferência via servidor
        Dim retorno As New stuRESPOSTA_OFFLINE
        Dim objEquipamento As New Equipamentos(minhaSESSAO)
        Dim dadosEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim objLista As New ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEquipamento.LocalizarEquipamento(IdEquipamento, dadosEquipamento)

        If dadosEquipamento.Online = True Then
            EnviaComandoDescontectar(IdEquipamento, True)
        End If

        If ComunicarPeloServidor(dadosEquipamento) = True And comunicandoServidor = False Then

            Try

                Dim n As New System.ServiceModel.NetTcpBinding()
                n.Security.Mode = System.ServiceModel.SecurityMode.None
                n.OpenTimeout = New TimeSpan(0, 0, 3)
                n.SendTimeout = TimeSpan.MaxValue
                n.ReceiveTimeout = TimeSpan.MaxValue

                Dim cf As New System.ServiceModel.ChannelFactory(Of Comum.IWCFServicoOnline)(n, "net.tcp://" & ip_servidor & ":" & porta)
                Dim s As Comum.IWCFServicoOnline = cf.CreateChannel()

                Try
                    ' The service receives only the id and the list type.
                    retorno = s.ApagarLista(IdEquipamento, tipo)
                Catch
                    cf.Abort()
                    Throw
                End Try

                cf.Close()

            Catch ex As System.ServiceModel.EndpointNotFoundException

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor", False, False)

            Catch ex As Exception

                Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)

                retorno.ErroComunicacao = True
                retorno.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor", False, False)

            End Try

        Else

            Select Case objLista.RetornaMarca(dadosEquipamento.Tipo, False, True).ToUpper
                Case "DIGICON"
                    Select Case dadosEquipamento.Tipo
                        Case Global.Galnelia.Comum.TipoEquipamento.mcaNet, TipoEquipamento.mcaNetIDF

                            If Not objMCANET_ONLINE Is Nothing Then
                                objMCANET = objMCANET_ONLINE
                            Else
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If

                            ' Same direct-route delegation, with the list type passed through.
                            retorno = objMCANET.ApagarLista(dadosEquipamento, tipo)
                            objMCANET = Nothing

                    End Select
            End Select
        End If

        ' Restores the online session and clears the communicating mark unless running for the
        ' server.
        If comunicandoServidor = False Then
            If dadosEquipamento.Online Then
                EnviaComandoConectar(dadosEquipamento.ID, True)
            End If

            objEquipamento.MarcaComunicando(IdEquipamento, False)
        End If
        Return retorno
    End Function

    ''' <summary>
    ''' Decides whether an operation goes through the WCF service. For mcaNet and mcaNetIDF it
    ''' returns True when the device is online or flagged ComunicarServidor. Otherwise it returns
    ''' True when TemDigiconOnline finds a row and ServicoRodando reports the service as running,
    ''' and False when neither holds. For example, an offline mcaNet device without the flag goes
    ''' through the server while another matching device is online and the service runs. For all
    ''' other types only the ComunicarServidor flag counts.
    ''' </summary>
    Public Function ComunicarPeloServidor(ByVal dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As Boolean

        If dadosEquipamento.Tipo = Global.Galnelia.Comum.TipoEquipamento.mcaNet OrElse dadosEquipamento.Tipo = Global.Galnelia.Comum.TipoEquipamento.mcaNetIDF Then

            ' OrElse stops at Online, so an online device never reaches the database query below.
            If dadosEquipamento.Online OrElse dadosEquipamento.ComunicarServidor Then Return True

            ' AndAlso means ServicoRodando is only checked after the query has found an online
            ' row.
            If TemDigiconOnline() AndAlso modPUBLICO.ServicoRodando(minhaSESSAO) Then Return True

            Return False
        End If

        ' Non-mcaNet types ignore online state and the service check.
        Return dadosEquipamento.ComunicarServidor
    End Function

    ''' <summary>
    ''' Returns True when at least one equipment row with tipo 22 or 24 is marked on_line.
    ''' </summary>
    Public Function TemDigiconOnline() As Boolean
        Dim objConsulta As New Consultas(minhaSESSAO)

        ' BooleanSQL supplies the database's literal for True. Only the row count of the returned
        ' table is used.
        Return objConsulta.RetornaTabela("select id from equipamentos where tipo in(22, 24) and on_line = " & objConsulta.BooleanSQL(True), 0, False).Rows.Count > 0
    End Function
End Class
