' Exposes device operations as a WCF service, and one shared instance serves all calls at once
' because of the Single instance mode and Multiple concurrency mode. Each public operation builds
' a new ComunicacaoOffline from the stored session and hands it the device connection objects
' already held in this class's fields. It then writes a command line to the shared log and returns
' the result of the matching ComunicacaoOffline method, passing True as an extra argument. Two
' helpers choose the Henry7x and Primme objects for one equipment ID. The constructor must run
' first, because every operation uses the session and the log it sets up.
Imports System.ServiceModel


Imports System.Data.SqlClient
Imports System.Threading
Imports RegistroBio_SDK
Imports Kernel7x
Imports Galnelia.Comum


<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple)> _
Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

#Region "[VARIAVEIS PROPRIEDADE]"

    ''' <summary>
    ''' The session is used to read config, to translate log text and to build every
    ''' ComunicacaoOffline created here.
    ''' </summary>
    Private minhaSESSAO As Sessao
    Private mExibirAcessos As Boolean
    ''' <summary>
    ''' Read by position together with arrCONFIGS, so entry i here and entry i in arrCONFIGS must
    ''' describe the same equipment.
    ''' </summary>
    Dim lstEQUIPAMENTOS As New List(Of Equipamentos.stuEQUIPAMENTO)
    Private arrCONFIGS As stuCONFIG_EQUIPS()
    Dim lstSENHAS As New List(Of stuCTRL_SENHA)
    ''' <summary>
    ''' Shared, so one log serves every instance, and each new instance replaces it.
    ''' </summary>
    Private Shared log_comu As LogComunicacao
    ''' <summary>
    ''' Set to True only by the constructor, when the config value "ExibirNFolhaDisplay" equals TRUE
    ''' in any letter case.
    ''' </summary>
    Private xUSA_NFOLHA_MENSAGEM As Boolean
    Public ExibirDadosOnline As Boolean

    Public Event RegistroOnline As RegistroOnlineEventHandler
    Public Event GerouException As GerouExceptionEventHandler

    ''' <summary>
    ''' Searched by DadosEquipamentoOnline.ID in RetornarInstanciaPrimme.
    ''' </summary>
    Private WithEvents objPRIMME As List(Of HenryPrimmeAcesso)
    ''' <summary>
    ''' When this is Nothing, RetornaInstanciaHenry7xComunicacaoServidor returns Nothing, and
    ''' operations hand no Henry7x object to the offline side.
    ''' </summary>
    Private WithEvents mKernel As Kernel7x.Alternativo
    Private mHPlaca() As HenryPControladora
    Private WithEvents objHENRY6x As List(Of Henry6x)
    Private WithEvents objTOPDATA As Inner

    Private top_ult_estado_conectado As Boolean = False
    Private objSECMCANET As List(Of SecMCANet)
    Private WithEvents objMCANET As DigiconMcaNet
    Private WithEvents objTRIX As TrixXTM
    Private objTEC As List(Of TecnibraTCAIHM)
    Private mMIOSeries() As CommboxMIO
    Private objIR As List(Of IRHandKey)
    Private WithEvents objSECBIO As BiometriaGalnelia
    Private objMAXTEL As List(Of MaxtelUTRM)

    Private WithEvents objVETRONIC As List(Of Vetronic)
    Private WithEvents objDIMEP As List(Of Dimep)
    Private WithEvents objTRIXZK As List(Of TrixZK)

    Private WithEvents objEQUIP_ONLINE As Dictionary(Of Integer, IEquipamentoOnline)
    Private WithEvents tmrDIGITAIS As Timers.Timer
    Private Dig_Total_Banco As Integer
    Private Dig_Total_Carregada As Integer
    Private Dig_UltimoID As Integer
    Private Dig_UltimaAlteracao As DateTime

    Private mSERVICE_HOST As ServiceHost
    Dim dtMSG_ONLINE As DataTable
    Private WithEvents tmrTESTA_CONEXAO As System.Timers.Timer
    Private WithEvents tmrREGS_OFF As System.Timers.Timer
    Private bioOnlineHenry7x As Boolean = False 'Para liberação da biometria online Henry7x
    Private bioOnlineTecnibraIHM As Boolean = False 'Para liberação da biometria online Tecnibra IHM
    Private IHMDigTotalBanco As Integer = 0 'Auxiliar para quantidade de digitais no banco
    Private IHMDigUltimoId As Integer = 0 'Auxiliar para id da última digital
    Private WithEvents objPROVEU As ProveuAcesso
    Private WithEvents objCQSTCA As CqsTca
    Private bioOnlineProveu As Boolean = False 'Para liberação da biometria online Proveu
    Private Const CARD7X_ERRO_BIO_KEY_OVERLIMIT As Integer = 601
    Private Const CARD7X_ERRO_INVALID_TEMPLATE As Integer = 602

#End Region

#Region "[MÉTODOS PROPRIEDADE]"

    ''' <summary>
    ''' Like the other operations here, it keeps no ComunicacaoOffline between calls: each call gets
    ''' a new one that shares this instance's device objects.
    ''' </summary>
    Public Function ApagarDigitais(ByVal IDEquipamento As Integer, ByRef ArrayDigitais() As String) As Galnelia.Comum.stuRESPOSTA_OFFLINE Implements Galnelia.Comum.IWCFServicoOnline.ApagarDigitais
        'Direciona processo para o projeto de Comunicação Offline
        Dim objCOMU_OFF As ComunicacaoOffline

        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        objCOMU_OFF.objTOPDATA_ONLINE = objTOPDATA
        objCOMU_OFF.objMCANET_ONLINE = objMCANET
        objCOMU_OFF.objPROVEU_ONLINE = objPROVEU
        objCOMU_OFF.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(IDEquipamento)
        objCOMU_OFF.objPRIMME_ONLINE = RetornarInstanciaPrimme(IDEquipamento)

        ' The ID is padded to five digits in the log line, so equipment 42 is written as "00042".
        log_comu.SalvarLinha(TipoPacoteRegistro.pctComando, minhaSESSAO.TraduzPalavra("Apagar digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))

        Return objCOMU_OFF.ApagarDigitais(IDEquipamento, ArrayDigitais, True)

    End Function

    ''' <summary>
    ''' Unlike ApagarDigitais, it does not hand objPROVEU to the offline object.
    ''' </summary>
    Public Function ApagarDigitaisTodas(ByVal IDEquipamento As Integer) As Galnelia.Comum.stuRESPOSTA_OFFLINE Implements Galnelia.Comum.IWCFServicoOnline.ApagarDigitaisTodas
        'Direciona processo para o projeto de Comunicação Offline
        Dim objCOMU_OFF As ComunicacaoOffline

        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        objCOMU_OFF.objTOPDATA_ONLINE = objTOPDATA
        objCOMU_OFF.objMCANET_ONLINE = objMCANET
        objCOMU_OFF.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(IDEquipamento)
        objCOMU_OFF.objPRIMME_ONLINE = RetornarInstanciaPrimme(IDEquipamento)

        log_comu.SalvarLinha(TipoPacoteRegistro.pctComando, minhaSESSAO.TraduzPalavra("Apagar digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))

        Return objCOMU_OFF.ApagarDigitaisTodas(IDEquipamento, True)

    End Function

    ''' <summary>
    ''' Lista is given the session before the call, so the offline side can use it through the list.
    ''' </summary>
    Public Function EnviaDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As Galnelia.Comum.stuRESPOSTA_OFFLINE Implements Galnelia.Comum.IWCFServicoOnline.EnviaDigitais
        'Direciona processo para o projeto de Comunicação Offline
        Dim objCOMU_OFF As ComunicacaoOffline

        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        ' Assigned before delegating, so the list carries the same session as the
        ' ComunicacaoOffline that fills or reads it.
        Lista.minhaSESSAO = minhaSESSAO

        objCOMU_OFF.objTOPDATA_ONLINE = objTOPDATA
        objCOMU_OFF.objMCANET_ONLINE = objMCANET
        objCOMU_OFF.objPROVEU_ONLINE = objPROVEU
        objCOMU_OFF.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(IDEquipamento)
        objCOMU_OFF.objPRIMME_ONLINE = RetornarInstanciaPrimme(IDEquipamento)

        log_comu.SalvarLinha(TipoPacoteRegistro.pctComando, minhaSESSAO.TraduzPalavra("Enviar digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))

        Return objCOMU_OFF.EnviaDigitais(IDEquipamento, Lista, True)

    End Function

    ''' <summary>
    ''' Only the Topdata, Henry7x and Primme objects are handed over for this operation.
    ''' </summary>
    Public Function EnviaMensagensEspeficicas(ByVal id_equip As Integer) As Galnelia.Comum.stuRESPOSTA_OFFLINE Implements Galnelia.Comum.IWCFServicoOnline.EnviaMensagensEspeficicas
        'Direciona processo para o projeto de Comunicação Offline
        Dim objCOMU_OFF As ComunicacaoOffline

        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        objCOMU_OFF.objTOPDATA_ONLINE = objTOPDATA
        objCOMU_OFF.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(id_equip)
        objCOMU_OFF.objPRIMME_ONLINE = RetornarInstanciaPrimme(id_equip)

        log_comu.SalvarLinha(TipoPacoteRegistro.pctComando, minhaSESSAO.TraduzPalavra("Enviar mensagem específica", False, False) & " ID: " & id_equip.ToString("00000"))

        Return objCOMU_OFF.EnviaMensagensEspeficicas(id_equip, True)

    End Function

    ''' <summary>
    ''' Of the operations here, this is the only one that also passes objCQSTCA to the offline
    ''' object.
    ''' </summary>
    Public Function EnviarDataHora(ByVal IDEquipamento As Integer) As Galnelia.Comum.stuRESPOSTA_OFFLINE Implements Galnelia.Comum.IWCFServicoOnline.EnviarDataHora
        'Direciona processo para o projeto de Comunicação Offline
        Dim objCOMU_OFF As ComunicacaoOffline

        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        objCOMU_OFF.objTOPDATA_ONLINE = objTOPDATA
        objCOMU_OFF.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(IDEquipamento)
        objCOMU_OFF.objPROVEU_ONLINE = objPROVEU
        objCOMU_OFF.objCQSTCA_ONLINE = objCQSTCA
        objCOMU_OFF.objMCANET_ONLINE = objMCANET
        objCOMU_OFF.objPRIMME_ONLINE = RetornarInstanciaPrimme(IDEquipamento)

        log_comu.SalvarLinha(TipoPacoteRegistro.pctComando, minhaSESSAO.TraduzPalavra("Enviar data e hora", False, False) & " ID: " & IDEquipamento.ToString("00000"))

        Return objCOMU_OFF.EnviarDataHora(IDEquipamento, True)

    End Function

    Public Function EnviarPessoas(ByVal IDEquipamento As Integer, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean, ByVal SomenteMasters As Boolean) As Galnelia.Comum.stuRESPOSTA_OFFLINE Implements Galnelia.Comum.IWCFServicoOnline.EnviarPessoas
        'Direciona processo para o projeto de Comunicação Offline
        Dim objCOMU_OFF As ComunicacaoOffline

        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        objCOMU_OFF.objTOPDATA_ONLINE = objTOPDATA
        objCOMU_OFF.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(IDEquipamento)
        objCOMU_OFF.objPROVEU_ONLINE = objPROVEU
        objCOMU_OFF.objMCANET_ONLINE = objMCANET
        objCOMU_OFF.objPRIMME_ONLINE = RetornarInstanciaPrimme(IDEquipamento)

        log_comu.SalvarLinha(TipoPacoteRegistro.pctComando, minhaSESSAO.TraduzPalavra("Enviar pessoas", False, False) & " ID: " & IDEquipamento.ToString("00000"))

        ' SomenteMasters goes after the True argument, so the offline method's argument order
        ' differs from this method's signature.
        Return objCOMU_OFF.EnviarPessoas(IDEquipamento, SomenteSemDigital, IgnorarBloqueados, True, SomenteMasters)
    End Function

    ''' <summary>
    ''' Fills Lista through the offline object, which receives only the Topdata, Henry7x and Primme
    ''' objects.
    ''' </summary>
    Public Function RecebeDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As Galnelia.Comum.stuRESPOSTA_OFFLINE Implements Galnelia.Comum.IWCFServicoOnline.RecebeDigitais
        'Direciona processo para o projeto de Comunicação Offline
        Dim objCOMU_OFF As ComunicacaoOffline

        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        Lista.minhaSESSAO = minhaSESSAO

        objCOMU_OFF.objTOPDATA_ONLINE = objTOPDATA
        objCOMU_OFF.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(IDEquipamento)
        objCOMU_OFF.objPRIMME_ONLINE = RetornarInstanciaPrimme(IDEquipamento)

        log_comu.SalvarLinha(TipoPacoteRegistro.pctComando, minhaSESSAO.TraduzPalavra("Receber digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))

        Return objCOMU_OFF.RecebeDigitais(IDEquipamento, Lista, True)

    End Function

    ''' <summary>
    ''' If the caller omits dtREJEITADOS, Nothing is passed through to the offline method unchanged.
    ''' </summary>
    Public Function RecebeRegistros(ByVal IDEquipamento As Integer, Optional ByRef dtREJEITADOS As DataTableRejeitados = Nothing) As Galnelia.Comum.stuRESPOSTA_OFFLINE Implements Galnelia.Comum.IWCFServicoOnline.RecebeRegistros
        'Direciona processo para o projeto de Comunicação Offline
        Dim objCOMU_OFF As ComunicacaoOffline

        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        objCOMU_OFF.objTOPDATA_ONLINE = objTOPDATA
        objCOMU_OFF.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(IDEquipamento)
        objCOMU_OFF.objPROVEU_ONLINE = objPROVEU
        objCOMU_OFF.objMCANET_ONLINE = objMCANET
        objCOMU_OFF.objPRIMME_ONLINE = RetornarInstanciaPrimme(IDEquipamento)

        log_comu.SalvarLinha(TipoPacoteRegistro.pctComando, minhaSESSAO.TraduzPalavra("Receber registros", False, False) & " ID: " & IDEquipamento.ToString("00000"))

        Return objCOMU_OFF.RecebeRegistros(IDEquipamento, dtREJEITADOS, True)
    End Function

    ''' <summary>
    ''' Handed the same device objects as EnviaDigitais, except objPROVEU.
    ''' </summary>
    Public Function RecebeListaDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As Galnelia.Comum.stuRESPOSTA_OFFLINE Implements Galnelia.Comum.IWCFServicoOnline.RecebeListaDigitais
        'Direciona processo para o projeto de Comunicação Offline
        Dim objCOMU_OFF As ComunicacaoOffline

        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        Lista.minhaSESSAO = minhaSESSAO

        objCOMU_OFF.objTOPDATA_ONLINE = objTOPDATA
        objCOMU_OFF.objMCANET_ONLINE = objMCANET
        objCOMU_OFF.objHENRY7X_ONLINE = RetornaInstanciaHenry7xComunicacaoServidor(IDEquipamento)
        objCOMU_OFF.objPRIMME_ONLINE = RetornarInstanciaPrimme(IDEquipamento)

        log_comu.SalvarLinha(TipoPacoteRegistro.pctComando, minhaSESSAO.TraduzPalavra("Receber lista digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))

        Return objCOMU_OFF.RecebeListaDigitais(IDEquipamento, Lista, True)

    End Function

    ''' <summary>
    ''' Returns Nothing when no kernel exists; otherwise it returns a new Henry7x that reuses
    ''' mKernel. It finds the equipment's position in lstEQUIPAMENTOS and copies H7xIndice from the
    ''' same position in arrCONFIGS. For example, with IDs [3, 7] and EquipamentoID 7, i is 1 and
    ''' arrCONFIGS(1).H7xIndice is used.
    ''' </summary>
    Private Function RetornaInstanciaHenry7xComunicacaoServidor(ByVal EquipamentoID As Integer) As Henry7x

        Dim objH7OFF As Henry7x

        If mKernel Is Nothing Then Return Nothing

        objH7OFF = New Henry7x(minhaSESSAO)
        objH7OFF.UsarKernelInstanciado(mKernel)

        ' Only the first matching ID is used because of Exit For. If no ID matches, H7xThread is
        ' never assigned here.
        For i = 0 To Me.lstEQUIPAMENTOS.Count - 1
            If Me.lstEQUIPAMENTOS(i).ID = EquipamentoID Then
                objH7OFF.H7xThread = arrCONFIGS(i).H7xIndice
                Exit For
            End If
        Next

        Return objH7OFF

    End Function

    ''' <summary>
    ''' Returns the existing Primme object whose equipment ID matches, or Nothing when the list is
    ''' missing or has no match. Unlike the Henry7x helper, it creates no new object, so callers
    ''' share the instance held in objPRIMME.
    ''' </summary>
    Private Function RetornarInstanciaPrimme(ByVal EquipamentoID As Integer) As HenryPrimmeAcesso
        Dim index As Integer

        If objPRIMME Is Nothing Then Return Nothing

        ' Linear scan; the first match wins if two entries share an ID.
        For index = 0 To objPRIMME.Count - 1
            If objPRIMME(index).DadosEquipamentoOnline.ID = EquipamentoID Then
                Return objPRIMME(index)
            End If
        Next

        Return Nothing
    End Function

#End Region

#Region "[CONSTRUTOR]"

    ''' <summary>
    ''' Stores the session and the display flag, then creates the shared log before any operation
    ''' can use it.
    ''' </summary>
    Public Sub New(ByRef SessaoAtual As Sessao, Optional ByVal ExibirAcessos As Boolean = False)

        minhaSESSAO = SessaoAtual
        mExibirAcessos = ExibirAcessos

        ' Because log_comu is Shared, building a second ComunicacaoOnline sends all instances' log
        ' lines through the newer session's log.
        log_comu = New LogComunicacao(minhaSESSAO)

        ' The value is uppercased before comparing, so "true" and "True" also enable the flag; any
        ' other value leaves it False.
        If minhaSESSAO.LerConfig("ExibirNFolhaDisplay").ToUpper().Equals("TRUE") Then
            xUSA_NFOLHA_MENSAGEM = True
        End If

    End Sub

#End Region

#Region "[MÉTODOS EVENTO] [COM COMUNICAÇÃO OFFLINE]"

    ''' <summary>
    ''' Passes offline records to a new ComunicacaoOffline for processing, with Nothing as the
    ''' second argument. Unlike the public operations, it hands over no device objects and writes no
    ''' log line.
    ''' </summary>
    Private Sub ImportarRegistrosOff(ByVal Registros As List(Of stuDADOSOFFLINE))

        Dim objCOMU_OFF As ComunicacaoOffline
        objCOMU_OFF = New ComunicacaoOffline(minhaSESSAO)
        objCOMU_OFF.ProcessaRegistrosOffline(Registros, Nothing)

    End Sub

#End Region

End Class
