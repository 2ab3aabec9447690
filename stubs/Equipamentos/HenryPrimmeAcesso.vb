' Stand-in for the Primme / Argos / Primme SF access terminals (network protocol not available here).

''' <summary>
''' Offline jobs, settings, standard messages and status of a Primme terminal, and its online link. The settings
''' are sDadosConfigs, kept as text in equipamentos.config (RetornaStringConfig / RetornaConfig). Online, what a
''' person does at the terminal comes in through EntradaAcesso and EntradaGiro (not while paused); the answers and
''' releases sent back are kept in Enviados.
''' </summary>
Public Class HenryPrimmeAcesso
    Inherits EquipamentoSimulado

    Public Enum TiposModelo
        PrimmeAcesso
        Primme
        Primme2
        Argos
        Prisma2
        PrimmeSF
        Primme2000
        X909
    End Enum

    Public Enum ConfiguracoesLeitores
        Nenhuma
        Depois
        Biometria
        Chip
        Selfie
    End Enum

    Public Enum ModoTCP
        Servidor
        Cliente
        TcpClient = Cliente
    End Enum

    Public Enum TipoLiberacaoCatraca
        LiberacaoContinuo
    End Enum

    ''' <summary>The two lines of the display on entry and on exit: a kind (2 = own text) and the text.</summary>
    Public Structure sMensagensPadrao
        Public TipoEntradaL1, TipoEntradaL2, TipoSaidaL1, TipoSaidaL2 As Byte
        Public EntradaL1, EntradaL2, SaidaL1, SaidaL2 As String
    End Structure

    ''' <summary>Every setting of a terminal, one member per field of its configuration screen.</summary>
    Public Structure sDadosConfigs
        Public Modelo As TiposModelo
        Public Mac As String
        Public ModoTcp As ModoTCP
        Public PortaTCP As UShort
        Public DesativarICMP, Dhcp, ConexaoSegura, Criptografia, Menu As Boolean
        Public Mascara, Gateway, Dns, IpServidor, IpConexaoSegura, ChaveCriptografia, Senha, MsgDisplay As String
        Public Volume, LayoutTeclado, Tamper As Byte
        Public GerenciamentoInteligente, BeepTeclado, ArmazenamentoCiclico As Boolean
        Public BioSensibilidade, BioMinQualidade, BioQualidade, BioSeguranca, ModuloBiometrico, SentidoBiometrico As Byte
        Public Bio1N, BioAutoOn, BioExterno, BiometriaOnline As Boolean
        Public TipoLeitora1, TipoLeitora2, LeitorExterno As ConfiguracoesLeitores
        Public Sentido1, Sentido2, SentidoLeitorExterno, TipoTeclado, SentidoTeclado As Byte
        Public Sensor1, Sensor2 As Byte
        Public ProcessosSensor1, ProcessosSensor2 As Integer()
        Public Rele1, Rele2, Rele3, TempoRele1, TempoRele2, TempoRele3 As Byte
        Public Modo As TiposValidacoes
        Public TipoGravacao, GerenciamentoAcesso As Byte
        Public Latencia, TimeoutOnline, TempoPass As Integer
        Public HabilitarPass, DirecaoPass, ReportaOffline, ControlarValidade, ControlarHorarios, Master As Boolean
        Public CadastroAutomatico, LeitorasDigitais, IgnorarAmbosLadosVisitantes As Boolean
        Public UltimoIndice As Long
        Public CatracaInvertida As Boolean
        Public TempoAcionamentoCatraca, LiberacaoCatraca, TipoPlacaCatraca As Byte
        Public Mensagens As sMensagensPadrao
    End Structure

    ''' <summary>A passage asked online: the card (or the finger's template in Biometria) and where it was read.</summary>
    Public Structure sAcessoOnline
        Public EquipamentoID As Integer
        Public Matricula As String
        Public Biometria As Byte()
        Public EhSaida, EhMaster, IgnorarAmbosLadosVisitante As Boolean
        Public Periferico As TiposPerifericos
    End Structure

    Public Event RegistroOnline(ByVal Registro As sAcessoOnline)
    Public Event MudouEstadoOnline(ByVal Conectado As Boolean, ByVal EquipamentoID As Integer)
    Public Event GerouException(ByVal ex As Exception)
    Public Event ExistemRegistrosOffline(ByVal EquipamentoID As Integer, ByVal Quantidade As Integer)
    Public Event EventoOnline(ByVal EquipamentoID As Integer, ByVal Dados As String)

    Public Property DadosEquipamentoOnline As Equipamentos.stuEQUIPAMENTO
    Private mColetaOffEmEspera As Boolean

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

#Region "Settings"

    Public Function RetornaConfig(ByVal Config As String) As sDadosConfigs
        Return MemoriaEquipamento.LeConfig(Of sDadosConfigs)(Config)
    End Function

    Public Function RetornaStringConfig(ByVal Config As sDadosConfigs) As String
        Return MemoriaEquipamento.TextoConfig(Config)
    End Function

    Public Function EnviaConfiguracoes(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaConfiguracao(Equipamento)
    End Function

    Public Function RecebeConfiguracoes(ByRef Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return LeConfiguracao(Equipamento)
    End Function

    ''' <summary>Puts the messages of Config into the settings the terminal holds.</summary>
    Public Function EnviaMensagensPadrao(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Avisa("Enviando mensagens")
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        Dim guardada As sDadosConfigs = RetornaConfig(memoria.Configuracao)
        guardada.Mensagens = RetornaConfig(Equipamento.Config).Mensagens
        memoria.Configuracao = RetornaStringConfig(guardada)
        Return Resposta(0)
    End Function

    ''' <summary>Puts the messages the terminal holds into Config.</summary>
    Public Function RecebeMensagensPadrao(ByRef Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Avisa("Recebendo mensagens")
        Dim config As sDadosConfigs = RetornaConfig(Equipamento.Config)
        config.Mensagens = RetornaConfig(Memoria(Equipamento).Configuracao).Mensagens
        Equipamento.Config = RetornaStringConfig(config)
        Return Resposta(0)
    End Function

    ''' <summary>Counts what the terminal holds: fingerprints, people (and their cards), records not yet collected.</summary>
    Public Function RecebeStatus(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Tipo As TiposStatus, ByRef Resposta As String) As stuRESPOSTA_OFFLINE
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        Select Case Tipo
            Case TiposStatus.ContaUsuarios
                Resposta = memoria.Digitais.Count.ToString
            Case TiposStatus.ContaCadastros, TiposStatus.ContaCartoes
                Resposta = memoria.Pessoas.Count.ToString
            Case TiposStatus.ContaRegistros, TiposStatus.ContaAguardandoColeta
                Resposta = memoria.Registros.Count.ToString
        End Select
        Return EquipamentoSimulado.Resposta(0)
    End Function

    ''' <summary>Each job of the stand-in ends as soon as it starts, so there is never one to abort.</summary>
    Public Sub AbortaOperacaoCorrente()
    End Sub

#End Region

#Region "Offline"

    Public Function EnviaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviarPessoasHorarios(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean,
                                          ByVal IgnorarBloqueados As Boolean, ByVal SomenteMasters As Boolean) As stuRESPOSTA_OFFLINE
        Return GravaPessoas(Equipamento, SomenteSemDigital, IgnorarBloqueados, SomenteMasters)
    End Function

    Public Function RecebeRegistrosOffline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal ComunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Return ColetaRegistros(Equipamento)
    End Function

    Public Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return ListaOffline
    End Function

    Public Sub ApagaListaDadosOffline()
        LimpaListaOffline()
    End Sub

    Public Function EnviaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return GravaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeListaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ListaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ImportaDigitais(Equipamento, Lista)
    End Function

    Public Function ApagarDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Codigos As String()) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento, Codigos)
    End Function

    Public Function ApagarDigitaisTodas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento)
    End Function

#End Region

#Region "Online"

    ''' <summary>Opens the online link: the terminal reports itself connected, and says so when it holds records.</summary>
    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        DadosEquipamentoOnline = Equipamento
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstadoOnline(True, Equipamento.ID)
        Dim pendentes As Integer = Memoria(Equipamento).Registros.Count
        If pendentes > 0 Then RaiseEvent ExistemRegistrosOffline(Equipamento.ID, pendentes)
    End Sub

    Public Sub FinalizaOnline()
        SaemDaLinha()
        RaiseEvent MudouEstadoOnline(False, DadosEquipamentoOnline.ID)
    End Sub

    ''' <summary>While paused (an offline job on the same terminal) passages are not asked online.</summary>
    Public Sub PausarComunicacaoOnline()
        SaemDaLinha()
    End Sub

    Public Sub ContinuarComunicacaoOnline()
        EntraNaLinha(DadosEquipamentoOnline)
    End Sub

    Public Sub RespostaOnline(ByVal Resposta As stuRESPOSTA_ONLINE, ByVal Periferico As TiposPerifericos)
        Registra(DadosEquipamentoOnline.ID, LinhaResposta(Resposta) & ";" & Periferico.ToString)
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOnline(New sAcessoOnline With {.EquipamentoID = Equipamento.ID, .Matricula = Matricula, .EhSaida = Saida, .Periferico = Periferico,
                                  .IgnorarAmbosLadosVisitante = RetornaConfig(Equipamento.Config).IgnorarAmbosLadosVisitantes})
    End Sub

    ''' <summary>A turn comes as the terminal's event line 81 (no NSR; 2 exit, 3 entry).</summary>
    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent EventoOnline(Equipamento.ID, "81]]]" & If(Saida, "2", "3"))
    End Sub

    Public Sub EnviarLiberacaoCatracaUnica()
        Registra(DadosEquipamentoOnline.ID, "Liberação única")
    End Sub

    Public Function EnviarLiberacaoCatracaContinuo(ByVal Tipo As TipoLiberacaoCatraca) As Boolean
        Registra(DadosEquipamentoOnline.ID, "Liberação " & Tipo.ToString)
        Return True
    End Function

    Public Function CancelarLiberacaoCatracaContinuo() As Boolean
        Registra(DadosEquipamentoOnline.ID, "Cancela liberação")
        Return True
    End Function

    ''' <summary>Collects the terminal's records into RetornaListaDadosOffline; ColetaOffEmEspera holds while it runs.</summary>
    Public Sub SolicitarInicioColetaOff()
        mColetaOffEmEspera = True
        ColetaRegistros(DadosEquipamentoOnline)
        mColetaOffEmEspera = False
    End Sub

    Public ReadOnly Property ColetaOffEmEspera As Boolean
        Get
            Return mColetaOffEmEspera
        End Get
    End Property

#End Region

End Class
