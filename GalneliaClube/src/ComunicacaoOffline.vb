Imports Galnelia.Comum
Imports System.ServiceModel

Partial Public Class ComunicacaoOffline
    Implements IDisposable

    Public Event MensagemEquipamento As MensagemEquipamentoEventHandler
    Public Event Processo As ProcessoEventHandler


    ''' <summary>
    ''' These public instances may be assigned by the owner of this object. When one is set,
    ''' EnviarDataHora sends through it instead of creating a new driver.
    ''' </summary>
    Public objTOPDATA_ONLINE As Galnelia.Comum.Inner
    Public objHENRY7X_ONLINE As Galnelia.Comum.Henry7x
    Public objPROVEU_ONLINE As Galnelia.Comum.ProveuAcesso
    Public objCQSTCA_ONLINE As Galnelia.Comum.CqsTca
    Public objMCANET_ONLINE As Galnelia.Comum.DigiconMcaNet
    Public objVETRONIC_ONLINE As Galnelia.Comum.Vetronic
    Public objPRIMME_ONLINE As Galnelia.Comum.HenryPrimmeAcesso

    ''' <summary>
    ''' The WithEvents fields hold the driver in use for the current command, so Handles clauses can
    ''' receive its events. Several are set back to Nothing after each call, and others are kept.
    ''' </summary>
    Private WithEvents objHENRY7x As Galnelia.Comum.Henry7x
    Private WithEvents objTOPDATA As Galnelia.Comum.Inner
    Private WithEvents objSECMCANET As Galnelia.Comum.SecMCANet
    Private WithEvents objMCANET As Galnelia.Comum.DigiconMcaNet
    Private WithEvents objIHM As Galnelia.Comum.TecnibraTCAIHM
    Private WithEvents objSF As Galnelia.Comum.HenrySF
    Private WithEvents objTRIX As Galnelia.Comum.TrixXTM
    Private WithEvents objIR As Galnelia.Comum.IRHandKey
    Private WithEvents objMAXTEL As Galnelia.Comum.MaxtelUTRM
    Private WithEvents objHENRY6x As Galnelia.Comum.Henry6x
    Private WithEvents objAC2100 As Galnelia.Comum.VirdiAC2100
    Private WithEvents objPRIMME As Galnelia.Comum.HenryPrimmeAcesso
    Private WithEvents objPROVEU As Galnelia.Comum.ProveuAcesso
    Private WithEvents objANVIZ As Galnelia.Comum.Anviz
    Private WithEvents objTRIXZK As Galnelia.Comum.TrixZK
    ''' <summary>
    ''' The Control iD brand is driven through the TrixZK class.
    ''' </summary>
    Private WithEvents objCONTROLID As Galnelia.Comum.TrixZK
    Private WithEvents objCQSTCA As Galnelia.Comum.CqsTca
    Private WithEvents objVETRONIC As Galnelia.Comum.Vetronic
    Private WithEvents objMADIS As Galnelia.Comum.Madis2701

    Private minhaSESSAO As Sessao
    Private mNAO_ALTERAR_ONLINE As Boolean
    ''' <summary>
    ''' Built in the constructor from two translated phrases joined by a space. It is returned when
    ''' the device is already claimed.
    ''' </summary>
    Public MSG_JA_COMUNICANDO As String

    ''' <summary>
    ''' Passed with porta to RetornaIPePortaServidorOnline in the constructor, and later joined into
    ''' the net.tcp address of the online server.
    ''' </summary>
    Private ip_servidor As String
    Private porta As String = ""

    Private _cancelarProcessaRegistrosOff As Boolean
    Private disposedValue As Boolean

    ''' <summary>
    ''' The session is only stored. Every translation, driver and lookup later uses this same
    ''' session.
    ''' </summary>
    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
        Comum.modPUBLICO.RetornaIPePortaServidorOnline(ip_servidor, porta, minhaSESSAO)
        MSG_JA_COMUNICANDO = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento")
        MSG_JA_COMUNICANDO &= " "
        MSG_JA_COMUNICANDO &= minhaSESSAO.TraduzPalavra("neste momento pois outro usuário está utilizando ele")
    End Sub

    Public Sub NaoAlterarComunicacaoOnline(ByVal status As Boolean)
        mNAO_ALTERAR_ONLINE = status
    End Sub

    ''' <summary>
    ''' Sends the clock to one device and returns the driver's or server's reply. Unless
    ''' ComunicandoServidor is True, it first claims the device through MarcaComunicando,
    ''' disconnects it from the online session if it is online, and always restores both in the
    ''' Finally block. With ComunicandoServidor True, it skips the claim, the disconnect and the
    ''' server route, and talks to the local driver directly.
    ''' </summary>
    Public Function EnviarDataHora(ByVal IDEquipamento As Integer, Optional ByVal ComunicandoServidor As Boolean = False) As Comum.stuRESPOSTA_OFFLINE
        Dim objRESPOSTA_OFFLINE As New Comum.stuRESPOSTA_OFFLINE
        Dim objEquip As New Comum.Equipamentos(minhaSESSAO)
        Dim stuEquip As New Comum.Equipamentos.stuEQUIPAMENTO
        Dim objLISTAEQPDISPONIVEIS As New ListaEquipamentosDisponiveis(minhaSESSAO)

        ' stuEquip is filled here and drives every later choice: Online for the disconnect and
        ' reconnect, and Tipo and VersaoEpron for the driver.
        objEquip.LocalizarEquipamento(IDEquipamento, stuEquip)

        If ComunicandoServidor = False Then
            'Verifica se já não está se comunicando com esse equipamento
            If objEquip.MarcaComunicando(IDEquipamento) = False Then
                objRESPOSTA_OFFLINE.ErroComunicacao = True
                objRESPOSTA_OFFLINE.MensagemErro = MSG_JA_COMUNICANDO
                Return objRESPOSTA_OFFLINE
            End If

            If stuEquip.Online Then
                EnviaComandoDescontectar(stuEquip.ID, True)
            End If
        End If

        Try
        ' Both operands are evaluated because And does not short-circuit. The server route is used
        ' only when ComunicarPeloServidor is True and this call did not itself come from the
        ' server.
        If ComunicarPeloServidor(stuEquip) And Not ComunicandoServidor Then
            Dim fact As ChannelFactory(Of Comum.IWCFServicoOnline) = Nothing
            Try
                Dim tcp As New NetTcpBinding
                tcp.Security.Mode = SecurityMode.None
                ' Opening the channel fails after 3 seconds. Sending and receiving have no limit,
                ' so a slow device reply is waited for.
                tcp.OpenTimeout = New TimeSpan(0, 0, 3)
                tcp.SendTimeout = TimeSpan.MaxValue
                tcp.ReceiveTimeout = TimeSpan.MaxValue
                fact = New ChannelFactory(Of Comum.IWCFServicoOnline)(tcp, "net.tcp://" & ip_servidor & ":" & porta)
                Dim proxy As Comum.IWCFServicoOnline = fact.CreateChannel()
                objRESPOSTA_OFFLINE = proxy.EnviarDataHora(IDEquipamento)
                fact.Close()
            Catch ex As EndpointNotFoundException
                objRESPOSTA_OFFLINE.ErroComunicacao = True
                objRESPOSTA_OFFLINE.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")
            Catch ex As Exception
                modPUBLICO.GravaErro(minhaSESSAO, ex)
                objRESPOSTA_OFFLINE.ErroComunicacao = True
                objRESPOSTA_OFFLINE.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")
            Finally
                ' Abort runs on every path, so the factory is torn down even when an exception
                ' skipped Close.
                If fact IsNot Nothing Then fact.Abort()
            End Try
        Else

            ' The brand is upper-cased before matching, so each Case literal must be upper case;
            ' "IR/Schlage".ToUpper makes "IR/SCHLAGE". For an unmatched brand, or a type with no
            ' branch inside a brand, the response is returned as it was created.
            Select Case objLISTAEQPDISPONIVEIS.RetornaMarca(stuEquip.Tipo).ToUpper
                Case "HENRY"
                    ' The SF and Primme type checks come before the VersaoEpron test, so those
                    ' models never reach the Henry6x or Henry7x paths. Only version 6 goes to
                    ' Henry6x, and every other version goes to Henry7x.
                    If stuEquip.Tipo = enumTIPO_EQUIPAMENTO.SF Then
                        objSF = New Galnelia.Comum.HenrySF(minhaSESSAO)
                        objRESPOSTA_OFFLINE = objSF.EnviaDataHora(stuEquip)
                        objSF = Nothing
                    ElseIf stuEquip.Tipo = TipoHenry.HenryPrimme Then
                        CriarInstanciaHenryPrimme()
                        objRESPOSTA_OFFLINE = objPRIMME.EnviaDataHora(stuEquip)
                        ' ContinuarComunicacaoOnline is called on the instance used here only when
                        ' an online Primme instance has been assigned.
                        If objPRIMME_ONLINE IsNot Nothing Then
                            objPRIMME.ContinuarComunicacaoOnline()
                        End If
                    ElseIf stuEquip.VersaoEpron = 6 Then
                        objHENRY6x = New Galnelia.Comum.Henry6x(minhaSESSAO)
                        objRESPOSTA_OFFLINE = objHENRY6x.EnviaDataHora(stuEquip)
                        objHENRY6x = Nothing
                    Else
                        ' The online Henry7x instance, when present, is reused and flagged with
                        ' ComunicandoServidor. Otherwise an instance left in objHENRY7x by an
                        ' earlier call is reused, and a new one is made only when neither exists.
                        If objHENRY7X_ONLINE IsNot Nothing Then
                            objHENRY7x = objHENRY7X_ONLINE
                            objHENRY7x.ComunicandoServidor = True
                        End If
                        If objHENRY7x Is Nothing Then
                            objHENRY7x = New Galnelia.Comum.Henry7x(minhaSESSAO)
                        End If
                        objRESPOSTA_OFFLINE = objHENRY7x.EnviarDataHora(stuEquip)
                    End If
                Case "TOPDATA"
                    ' The online Inner instance is reused when present. Clearing objTOPDATA
                    ' afterwards leaves objTOPDATA_ONLINE still holding it.
                    If objTOPDATA_ONLINE IsNot Nothing Then
                        objTOPDATA = objTOPDATA_ONLINE
                    Else
                        objTOPDATA = New Galnelia.Comum.Inner(minhaSESSAO)
                    End If
                    objRESPOSTA_OFFLINE = objTOPDATA.EnviaDataHora(stuEquip)
                    objTOPDATA = Nothing
                Case "DIGICON"
                    ' MCALAN uses SecMCANet. mcaNet and mcaNetIDF share the DigiconMcaNet driver
                    ' and reuse the online instance when one exists.
                    If stuEquip.Tipo = enumTIPO_EQUIPAMENTO.MCALAN Then
                        objSECMCANET = New Galnelia.Comum.SecMCANet(minhaSESSAO)
                        objRESPOSTA_OFFLINE = objSECMCANET.EnviaDataHora(stuEquip)
                        objSECMCANET = Nothing
                    ElseIf stuEquip.Tipo = TipoEquipamento.mcaNet OrElse stuEquip.Tipo = TipoEquipamento.mcaNetIDF Then
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            objMCANET = New Galnelia.Comum.DigiconMcaNet(minhaSESSAO)
                        End If
                        objRESPOSTA_OFFLINE = objMCANET.EnviarDataHora(stuEquip)
                        objMCANET = Nothing
                    End If
                Case "TECNIBRA"
                    objIHM = New Galnelia.Comum.TecnibraTCAIHM(minhaSESSAO)
                    objIHM.InformaEquipamento(stuEquip)
                    ' Desconectar runs after both success and failure of EnviarDataHora. A False
                    ' result sets the error flag and a connection message.
                    objIHM.Conectar()

                    If objIHM.EnviarDataHora = False Then
                        objRESPOSTA_OFFLINE.ErroComunicacao = True
                        objRESPOSTA_OFFLINE.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o equipamento")
                    End If

                    objIHM.Desconectar()
                Case "TRIX"
                    If stuEquip.Tipo = enumTIPO_EQUIPAMENTO.TRIX Then
                        objTRIX = New Galnelia.Comum.TrixXTM(minhaSESSAO)
                        objTRIX.AdicionaEquipamento(stuEquip)
                        objRESPOSTA_OFFLINE = objTRIX.EnviaDataHora(stuEquip)
                        objTRIX = Nothing
                    ElseIf stuEquip.Tipo = enumTIPO_EQUIPAMENTO.TRIXZK Then
                        objTRIXZK = New Galnelia.Comum.TrixZK(minhaSESSAO)
                        objRESPOSTA_OFFLINE = objTRIXZK.EnviaDataHora(stuEquip)
                    End If

                Case "CONTROL ID"
                    objCONTROLID = New Galnelia.Comum.TrixZK(minhaSESSAO)
                    objRESPOSTA_OFFLINE = objCONTROLID.EnviaDataHora(stuEquip)
                Case "IR/Schlage".ToUpper
                    objIR = New Galnelia.Comum.IRHandKey(minhaSESSAO)
                    objRESPOSTA_OFFLINE = objIR.EnviaDataHora(stuEquip)
                    ' This is the only driver here that is disposed right after its call.
                    objIR.Dispose()
                    objIR = Nothing
                Case "MAXTEL"
                    objMAXTEL = New Galnelia.Comum.MaxtelUTRM(minhaSESSAO)
                    objRESPOSTA_OFFLINE = objMAXTEL.EnviaDataHora(stuEquip)
                    objMAXTEL = Nothing
                Case "PROVEU"
                    If objPROVEU_ONLINE IsNot Nothing Then
                        objPROVEU = objPROVEU_ONLINE
                        ' The shared online instance is flagged with
                        ' ComunicandoOffineDuranteOnline before use. Desconectar is then called on
                        ' whichever instance handled the command.
                        objPROVEU_ONLINE.ComunicandoOffineDuranteOnline = True
                    Else
                        objPROVEU = New ProveuAcesso(minhaSESSAO)
                    End If
                    objRESPOSTA_OFFLINE = objPROVEU.EnviarDataHora(stuEquip)
                    objPROVEU.Desconectar()
                Case "ANVIZ"
                    ' objANVIZ is created on the first Anviz call and kept for later calls.
                    If objANVIZ Is Nothing Then
                        objANVIZ = New Galnelia.Comum.Anviz(minhaSESSAO)
                    End If
                    objRESPOSTA_OFFLINE = objANVIZ.EnviaDataHora(stuEquip)
                Case "CQS"
                    ' Like Proveu, the online CQS instance is flagged before reuse, but no
                    ' disconnect follows.
                    If Not objCQSTCA_ONLINE Is Nothing Then
                        objCQSTCA = objCQSTCA_ONLINE
                        objCQSTCA_ONLINE.ComunicandoOfflineDuranteOnline = True
                    Else
                        objCQSTCA = New CqsTca(minhaSESSAO)
                    End If

                    objRESPOSTA_OFFLINE = objCQSTCA.EnviarDataHora(stuEquip)
                Case "VETRONIC"
                    If Not objVETRONIC_ONLINE Is Nothing Then
                        objVETRONIC = objVETRONIC_ONLINE
                    Else
                        objVETRONIC = New Galnelia.Comum.Vetronic(minhaSESSAO)
                    End If

                    objRESPOSTA_OFFLINE = objVETRONIC.EnviarDataHora(stuEquip)
                Case "MADIS"
                    objMADIS = New Galnelia.Comum.Madis2701(minhaSESSAO)
                    objRESPOSTA_OFFLINE = objMADIS.EnviarDataHora(stuEquip)
            End Select

        End If

        Finally
        If ComunicandoServidor = False Then
            'Retorna o equipamento para online caso tenha sido desconectado do online
            If stuEquip.Online Then
                EnviaComandoConectar(stuEquip.ID, True)
            End If

            objEquip.MarcaComunicando(IDEquipamento, False)
        End If
        End Try

        Return objRESPOSTA_OFFLINE
    End Function

End Class
