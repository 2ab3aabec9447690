Imports System.ServiceModel
Imports Galnelia.Comum.ScannersDigitais

Namespace Global.Galnelia.Comum

    ''' <summary>
    ''' The operations of the online access server (ComunicacaoOnline) that the programs call over WCF: the offline
    ''' jobs run on the server's own device objects, releases, captures and the pause/resume of a device.
    ''' </summary>
    <ServiceContract>
    Public Interface IWCFServicoOnline

        ''' <summary>
        ''' Offline operations identify the device by its equipment ID, not by a list position, and
        ''' report their outcome in stuRESPOSTA_OFFLINE.
        ''' </summary>
        <OperationContract> Function EnviarDataHora(ByVal IDEquipamento As Integer) As stuRESPOSTA_OFFLINE
        <OperationContract> Function EnviarPessoas(ByVal IDEquipamento As Integer, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean, ByVal SomenteMasters As Boolean) As stuRESPOSTA_OFFLINE
        ''' <summary>
        ''' WCF sends ByRef parameters back in the reply, so the server's changes to these tables
        ''' reach the caller.
        ''' </summary>
        <OperationContract> Function RecebeRegistros(ByVal IDEquipamento As Integer, Optional ByRef dtREJEITADOS As DataTableRejeitados = Nothing) As stuRESPOSTA_OFFLINE
        <OperationContract> Function RecebeListaDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        <OperationContract> Function RecebeDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        <OperationContract> Function EnviaDigitais(ByVal IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        <OperationContract> Function ApagarDigitais(ByVal IDEquipamento As Integer, ByRef ArrayDigitais() As String) As stuRESPOSTA_OFFLINE
        <OperationContract> Function ApagarDigitaisTodas(ByVal IDEquipamento As Integer) As stuRESPOSTA_OFFLINE
        <OperationContract> Function EnviaMensagensEspeficicas(ByVal id_equip As Integer) As stuRESPOSTA_OFFLINE
        <OperationContract> Function EnviarConfiguracoes(ByVal IdEquipamento As Integer) As stuRESPOSTA_OFFLINE

        <OperationContract> Function EnviaComandoEquipamento(ByVal IDEquipamento As Integer, ByVal comando As DigiconMcaNet.TipoComando) As stuRESPOSTA_OFFLINE
        <OperationContract> Function AtualizarFirmware(ByVal IDEquipamento As Integer, ByVal caminho As String) As stuRESPOSTA_OFFLINE
        <OperationContract> Function SolicitarBackupDeAcessos(ByVal IdEquipamento As Integer, ByVal dataInicial As Date, ByVal dataFim As Date, ByVal datatableRejeitados As DataTableRejeitados) As stuRESPOSTA_OFFLINE
        <OperationContract> Function EnviarListaFeriados(ByVal IdEquipamento As Integer) As stuRESPOSTA_OFFLINE
        ''' <summary>
        ''' These two operations return a raw DataTable instead of a response structure.
        ''' </summary>
        <OperationContract> Function ReceberStatusEquipamento(ByVal IdEquipamento As Integer) As DataTable
        <OperationContract> Function RetornarListaEquipamento(ByVal IdEquipamento As Integer) As DataTable
        <OperationContract> Function ApagarLista(ByVal IdEquipamento As Integer, ByVal tipo As DigiconMcaNet.TipoLista) As stuRESPOSTA_OFFLINE
        ''' <summary>
        ''' This operation is not marked one-way, so the caller still waits for the server's reply
        ''' even though nothing is returned.
        ''' </summary>
        <OperationContract> Sub CancelarComunicacaoOffline(ByVal IdEquipamento As Integer)

        ''' <summary>
        ''' These operations pause, reconnect or query one device on the server by its equipment ID.
        ''' </summary>
        <OperationContract> Function PararEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean
        <OperationContract> Function ConectarOnlineEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean
        <OperationContract> Function VerificaStatusEquipamentoServidor(ByVal IDEquipamento As Integer) As Boolean
        <OperationContract> Function Finalizar(Optional ByVal IDEquipamento As Int32 = 0) As Boolean

        ''' <summary>
        ''' The online response passed here has the same type that ProcuraPessoaServidor returns.
        ''' </summary>
        <OperationContract> Function LiberarAcesso(ByVal IDEquipamento As Int32, ByVal respostaOnline As stuRESPOSTA_ONLINE) As Boolean
        ''' <summary>
        ''' LiberarAcessoContinuo and CancelarAcessoContinuo are meant as a pair: on a version 7
        ''' Henry device, cancelling sets the arm back to its configured mode and clears the
        ''' no-turn-control flag.
        ''' </summary>
        <OperationContract> Function LiberarAcessoContinuo(ByVal IDEquipamento As Integer) As Boolean
        <OperationContract> Function CancelarAcessoContinuo(ByVal IDEquipamento As Integer) As Boolean
        <OperationContract> Function ProcuraPessoaServidor(ByVal matricula As String, ByVal IDEquipamento As Integer) As stuRESPOSTA_ONLINE
        ''' <summary>
        ''' This operation is keyed by position in the server's equipment list rather than by
        ''' equipment ID, so the client must know the server's list order.
        ''' </summary>
        <OperationContract> Function RetornaEstadoBracoHenry7x(ByVal indice As Integer) As Boolean

        <OperationContract> Function ConsultaTemplateServidor(ByVal DadosTemplate As TemplateScanner, ByVal tipoDigital As TiposBiometrias) As String
        <OperationContract> Function ConsultaTemplateAcessoSuprema(ByVal Dados As stuACESSO_SUPREMA) As stuRESPOSTA_ACESSO_SUPREMA
        ''' <summary>
        ''' The server implementation returns False for any scanner type other than GalneliaBio.
        ''' </summary>
        <OperationContract> Function ConferirDigital(ByVal tipoScanner As TiposBiometrias, ByVal template() As Byte, ByVal digitalId As Integer) As Boolean
        <OperationContract> Function CapturarUmaDigital(ByVal tipoScanner As TiposBiometrias, ByVal templateComparar As Byte(), ByVal fazerCadastro As Boolean) As TemplateScanner
        ''' <summary>
        ''' With AsyncPattern, WCF pairs this Begin method with EndCapturarUmaDigital, and the call
        ''' completes when the server's capture thread invokes the callback.
        ''' </summary>
        <OperationContract(AsyncPattern:=True)>
        Function BeginCapturarUmaDigital(ByVal tipoScanner As TiposBiometrias, ByVal templateComparar() As Byte, ByVal fazerCadastro As Boolean, ByVal callback As AsyncCallback, ByVal estado As Object) As IAsyncResult
        ''' <summary>
        ''' This is the End half of the asynchronous pair, so it carries no OperationContract
        ''' attribute of its own.
        ''' </summary>
        Function EndCapturarUmaDigital(ByVal resultado As IAsyncResult) As TemplateScanner
        ''' <summary>
        ''' The server ignores this call for any scanner type other than GalneliaBio.
        ''' </summary>
        <OperationContract> Sub CancelaCapturarUmaDigital(ByVal tipoScanner As TiposBiometrias)

    End Interface

End Namespace
