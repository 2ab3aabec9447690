' Cancels offline communication with one piece of equipment. When the equipment is set to
' communicate through a server, the request goes to a remote WCF service over net.tcp. Otherwise
' it is handled locally, and only for the mcaNet and mcaNetIDF types of one brand. The class
' reuses a device object that is already open online where one exists, and its Dispose releases
' the device references the class holds.
Imports Galnelia.Comum
Imports System.ServiceModel

Partial Public Class ComunicacaoOffline
    Implements IDisposable

#Region "Eventos"

    Public Delegate Sub MensagemEquipamentoEventHandler(ByVal Texto As String)

    Public Delegate Sub ProcessoEventHandler(ByVal Passo As Long, ByVal Total As Long, ByVal Mensagem As String)

#End Region

#Region "Variáveis"

#End Region

#Region "Métodos Públicos"

    ''' <summary>
    ''' Passing True for comunicandoServidor skips forwarding to the server, so the local branch
    ''' runs even for server-routed equipment.
    ''' </summary>
    Public Sub CancelarComunicacao(ByVal idEquipamento As Int32, Optional ByVal comunicandoServidor As Boolean = False)
        Dim c_equipamentos As New Comum.Equipamentos(minhaSESSAO)
        Dim STUdados As New Comum.Equipamentos.stuEQUIPAMENTO

        Dim listaequip As New Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)

        c_equipamentos.LocalizarEquipamento(idEquipamento, STUdados)

        ' An equipment that is online is disconnected before its offline communication is
        ' cancelled.
        If STUdados.Online Then
            'desconectar primeiro
            EnviaComandoDescontectar(idEquipamento, True)
        End If

        If ComunicarPeloServidor(STUdados) And Not comunicandoServidor Then
            'Deve se comunicar com o servidor
            Try
                Dim objBinding As New NetTcpBinding()
                objBinding.Security.Mode = SecurityMode.None
                ' The 3-second open timeout makes an unreachable server fail quickly. The
                ' unlimited send and receive timeouts let a long cancel finish without being cut
                ' off.
                objBinding.OpenTimeout = New TimeSpan(0, 0, 3)
                objBinding.SendTimeout = TimeSpan.MaxValue
                objBinding.ReceiveTimeout = TimeSpan.MaxValue
                Dim objCanal As ChannelFactory(Of Comum.IWCFServicoOnline) = New ChannelFactory(Of Comum.IWCFServicoOnline)(objBinding, "net.tcp://" & ip_servidor & ":" & porta)
                Dim ObjetoWCF As Comum.IWCFServicoOnline = objCanal.CreateChannel()

                ' Close runs only after a successful call. On failure Abort runs instead, and the
                ' exception is rethrown. An EndpointNotFoundException is then swallowed silently,
                ' and any other exception is logged.
                Try
                    ObjetoWCF.CancelarComunicacaoOffline(idEquipamento)
                    objCanal.Close()
                Catch
                    objCanal.Abort()
                    Throw
                End Try
            Catch EX As ServiceModel.EndpointNotFoundException
            Catch ex As Exception
                modPUBLICO.GravaErro(minhaSESSAO, ex)
            End Try
        Else
            ' The brand name is uppercased before the Select, so the match ignores case. Other
            ' brands, and other types of this brand, do nothing.
            Select Case listaequip.RetornaMarca(STUdados.Tipo, False, True).ToUpper
                Case "DIGICON"
                    If STUdados.Tipo = TipoEquipamento.mcaNet OrElse STUdados.Tipo = TipoEquipamento.mcaNetIDF Then
                        ' The instance already used online is shared when it exists; otherwise one
                        ' is created on first need and kept.
                        If objMCANET_ONLINE IsNot Nothing Then
                            objMCANET = objMCANET_ONLINE
                        Else
                            If objMCANET Is Nothing Then
                                objMCANET = New DigiconMcaNet(minhaSESSAO)
                            End If
                        End If
                        objMCANET.CancelarComunicacaoOffline(STUdados)
                    End If
            End Select
        End If

    End Sub


#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Sets objPRIMME to the online instance if one exists, pausing that instance's online
    ''' communication; otherwise an instance is created once and reused.
    ''' </summary>
    Private Sub CriarInstanciaHenryPrimme()
        If objPRIMME_ONLINE IsNot Nothing Then
            objPRIMME = objPRIMME_ONLINE
            objPRIMME.PausarComunicacaoOnline()
        Else
            If objPRIMME Is Nothing Then
                objPRIMME = New Comum.HenryPrimmeAcesso(minhaSESSAO)
            End If
        End If

    End Sub

#End Region

#Region "IDisposable Support"

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The disposing flag is not consulted. Most references are only set to Nothing; only
        ' objHENRY7x is disposed, and only if it is set.
        If Not Me.disposedValue Then
            objHENRY7X_ONLINE = Nothing
            objTOPDATA_ONLINE = Nothing
            objPROVEU_ONLINE = Nothing
            objCQSTCA_ONLINE = Nothing
            objVETRONIC_ONLINE = Nothing

            If Not IsNothing(objHENRY7x) Then
                objHENRY7x.Dispose()
            End If

            objTOPDATA = Nothing

            objSECMCANET = Nothing

            objIHM = Nothing

            objSF = Nothing

            objTRIX = Nothing

            objIR = Nothing

            objMAXTEL = Nothing

            objHENRY6x = Nothing

            objAC2100 = Nothing

            objPRIMME = Nothing

            objPROVEU = Nothing

            objANVIZ = Nothing

            objTRIXZK = Nothing

            objCONTROLID = Nothing

            objMCANET = Nothing

            objCQSTCA = Nothing

            objVETRONIC = Nothing
        End If
        ' Because the flag is set, any later call skips the cleanup block.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' The finalizer is suppressed because cleanup has already run.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
