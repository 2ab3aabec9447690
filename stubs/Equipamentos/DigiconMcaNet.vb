' Stand-in for the mcaNet / mcaNet IDF web controllers (network protocol not available here).

''' <summary>
''' Offline and maintenance jobs of the controllers (commands, firmware, lists, status, access backup), their
''' settings (DadosConfiguracoes, kept as text in equipamentos.config), and the online link one object keeps with
''' every controller given to IniciarOnline. Online, what happens at a controller comes in through EntradaAcesso,
''' EntradaGiro and AcionaEntradaDigital (the input file's line "digital;N": digital input N fired); answers, releases
''' and commands are kept in Enviados.
''' </summary>
Public Class DigiconMcaNet
    Inherits EquipamentoSimulado

    Public Enum TipoComando As Byte
        Bloquear = 1
        Desbloquear
        AtivarModoEmergencia
        DesativarModoEmergencia
    End Enum

    Public Enum TipoLista As Byte
        ListaAcesso = 1
        Biometrias
        Feriados
    End Enum

    Public Enum TipoLeitora
        Proximidade
        Teclado
        Biometria
        Barras
    End Enum

    ''' <summary>One output fired on an access: whether it is, and for how many seconds.</summary>
    Public Class Acionamento
        Public Ativo As Boolean
        Public Tempo As Byte
    End Class

    ''' <summary>A reader and the outputs (0 to 10) it fires on a granted and on a denied access.</summary>
    Public Class LeitoraDigicon
        Public Descricao As String
        Public Tipo As TipoLeitora
        Public Sentido As TiposRegistroAcesso
        Public Urna As Boolean
        Public AcionamentosLiberado As Acionamento() = NovosAcionamentos()
        Public AcionamentosNegado As Acionamento() = NovosAcionamentos()

        Public Overrides Function ToString() As String
            Return Descricao
        End Function
    End Class

    ''' <summary>A digital input: what it does (Executar), when (AcionarQuando), the process or the outputs it fires.</summary>
    Public Class EntradaDigital
        Public Executar, AcionarQuando As Byte
        Public ProcessoId As Integer
        Public Acionamentos As Acionamento() = NovosAcionamentos()
    End Class

    ''' <summary>A controller's settings; a new one's values lie within the ranges its settings screen takes.</summary>
    Public Class DadosConfiguracoes
        Public Enum TipoEquipamento
            Rele
            Solenoide
        End Enum

        Public Enum TipoLeitoraProximidade
            Nenhuma
            Wiegand
            Abatrack
            Mifare
        End Enum

        Public Enum TipoCriptografia
            Nenhum
            Padrao
        End Enum

        Public TipoDoEquipamento As TipoEquipamento
        Public MascaraSubRede, GateWay, IpServidor, MsgDisplay As String
        Public FusoHorario As Integer = -3
        Public UsaDhcp, EquipamentoNaoUsaDisplay As Boolean
        ''' <summary>Daylight saving; the default date (Nothing) means none.</summary>
        Public VeraoInicio, VeraoFim As Date
        ''' <summary>One reader of each kind the controller takes.</summary>
        Public Leitoras As LeitoraDigicon() = [Enum].GetValues(GetType(TipoLeitora)).Cast(Of TipoLeitora).Select(Function(t) New LeitoraDigicon With {.Descricao = t.ToString, .Tipo = t}).ToArray
        Public EntradasDigitais As EntradaDigital() = Enumerable.Range(0, 4).Select(Function(i) New EntradaDigital).ToArray
        Public AcionamentosPadraoNormalmenteFechado As Boolean() = New Boolean(10) {}
        Public CatracaInvertida As Boolean
        Public CatracaTempoAcionamento As Byte = 5
        Public MensagensPadrao As String() = New String(3) {}
        Public FuncaoDigitacaoTeclado, FuncaoCadastroBiometria As Integer
        Public RfidTipo As TipoLeitoraProximidade
        Public TipoRfidComplemento As Integer
        Public BarrasTipoCriptografia As TipoCriptografia
        Public BarrasChaveCriptografia As String
        Public BarrasSubTipoCriptografia As Integer
        Public NivelConferenciaBiometrica As Integer = 50
        Public QuantidadeMaximaDeBiometrias As Integer = 2
        Public VerificacaoBiometrica, TipoListaAcesso As Integer
        Public CadastrarBiometriasOnline, CadastrarBiometriasExigeCartaoMestre As Boolean
    End Class

    ''' <summary>A passage asked online at one reader of a controller.</summary>
    Public Structure DadosAcessoOnline
        Public EquipamentoDados As Equipamentos.stuEQUIPAMENTO
        Public Matricula As String
        Public LeitoraId As Integer
        Public Periferico As TiposPerifericos
        Public Sentido As TiposRegistroAcesso
        Public Urna As Boolean
    End Structure

    ''' <summary>A turn of a controller's turnstile arm.</summary>
    Public Structure DadosGiro
        Public EquipamentoID As Integer
        Public Sentido As TiposRegistroAcesso
    End Structure

    Public Event MudouEstadoOnline(ByVal Conectado As Boolean, ByVal EquipamentoID As Integer)
    Public Event RecebeuRegistroOnline(ByVal Registro As DadosAcessoOnline)
    Public Event GirouBraco(ByVal DadosGiro As DadosGiro)
    Public Event ExecutarProcesso(ByVal ProcessoId As Integer)
    Public Event MensagemColetaBiometrias(ByVal Texto As String)
    Public Event RecebeuRegistrosOffline(ByVal EquipamentosOnline As List(Of Integer))

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Private Shared Function NovosAcionamentos() As Acionamento()
        Return Enumerable.Range(0, 11).Select(Function(i) New Acionamento).ToArray
    End Function

#Region "Settings"

    Public Function RetornarConfig(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As DadosConfiguracoes
        Return MemoriaEquipamento.LeConfig(Of DadosConfiguracoes)(Equipamento.Config)
    End Function

    Public Function RetornarStringConfig(ByVal Config As DadosConfiguracoes) As String
        Return MemoriaEquipamento.TextoConfig(Config)
    End Function

    Public Function EnviarConfiguracoes(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaConfiguracao(Equipamento)
    End Function

#End Region

#Region "Offline"

    Public Function EnviarDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviarPessoas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE
        MarcaEnvio(Equipamento, TipoLista.ListaAcesso)
        Return GravaPessoas(Equipamento, SomenteSemDigital, IgnorarBloqueados)
    End Function

    Public Function ReceberRegistrosOffline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal ComunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Return ColetaRegistros(Equipamento)
    End Function

    Public Function RetornarListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return ListaOffline
    End Function

    Public Sub ApagarListaDadosOffline()
        LimpaListaOffline()
    End Sub

    ''' <summary>
    ''' The controller sends again the accesses it holds between the two moments (texts as Date.ToString gives
    ''' them); they go to RetornarListaDadosOffline and leave the controller, the others stay.
    ''' </summary>
    Public Function SolicitarBackupDeAcessos(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal DataInicial As String, ByVal DataFinal As String) As stuRESPOSTA_OFFLINE
        Avisa("Solicitando backup de acessos")
        Dim inicio As Date = Date.Parse(DataInicial), fim As Date = Date.Parse(DataFinal)
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        Dim noPeriodo As New List(Of stuDADOSOFFLINE)
        For Each registro In memoria.ColetaRegistros(minhaSESSAO, Equipamento)
            Dim momento As Date = registro.Data.Date.Add(TimeSpan.Parse(registro.Hora))
            If momento >= inicio AndAlso momento <= fim Then noPeriodo.Add(registro) Else memoria.InsereRegistro(registro)
        Next
        Return GuardaOffline(Equipamento.ID, noPeriodo)
    End Function

    Public Function EnviarDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        MarcaEnvio(Equipamento, TipoLista.Biometrias)
        Return GravaDigitais(Equipamento, Lista)
    End Function

    Public Function ListarDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As DataTableListaDigitais
        ListaDigitais(Equipamento, Lista)
        Return Lista
    End Function

    Public Function ApagarDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Codigos As String()) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento, Codigos)
    End Function

    Public Function ApagarListaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento)
    End Function

    ''' <summary>
    ''' Sends the holidays of the register (feriados), kept as date (dd/MM/yyyy) → description; what the controller
    ''' held before is replaced.
    ''' </summary>
    Public Function EnviarListaFeriados(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        MarcaEnvio(Equipamento, TipoLista.Feriados)
        Dim feriados As Dictionary(Of String, String) = EquipamentoSimulado.Memoria(Equipamento).Feriados
        Using dt As DataTable = New Consultas(minhaSESSAO).RetornaTabela("select data, descricao from feriados", 0, False)
            Avisa("Enviando lista de feriados", dt.Rows.Count)
            SyncLock feriados
                feriados.Clear()
                For Each linha As DataRow In dt.Rows
                    feriados(CDate(linha("data")).ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)) = linha("descricao").ToString
                Next
                Return Resposta(feriados.Count)
            End SyncLock
        End Using
    End Function

    Public Function ApagarLista(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Tipo As TipoLista) As stuRESPOSTA_OFFLINE
        Avisa("Apagando lista")
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        Select Case Tipo
            Case TipoLista.ListaAcesso
                SyncLock memoria.Pessoas
                    Dim total As Integer = memoria.Pessoas.Count
                    memoria.Pessoas.Clear()
                    Return Resposta(total)
                End SyncLock
            Case TipoLista.Biometrias
                Return RemoveDigitais(Equipamento)
            Case TipoLista.Feriados
                SyncLock memoria.Feriados
                    Dim total As Integer = memoria.Feriados.Count
                    memoria.Feriados.Clear()
                    Return Resposta(total)
                End SyncLock
        End Select
        Return Resposta(0)
    End Function

    Public Function ExecutarComandoEquipamento(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Comando As TipoComando) As stuRESPOSTA_OFFLINE
        Avisa("Enviando comando")
        Registra(Equipamento.ID, "Comando " & Comando.ToString)
        Return Resposta(0)
    End Function

    ''' <summary>Sends the firmware file; a file that is not there is reported as an error.</summary>
    Public Function AtualizarFirmware(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Caminho As String) As stuRESPOSTA_OFFLINE
        If Not IO.File.Exists(Caminho) Then
            Return New stuRESPOSTA_OFFLINE With {.ErroComunicacao = True, .MensagemErro = minhaSESSAO.TraduzPalavra("Arquivo não encontrado", False, False) & ": " & Caminho}
        End If
        Avisa("Atualizando firmware")
        Registra(Equipamento.ID, "Firmware " & IO.Path.GetFileName(Caminho) & " " & IO.File.ReadAllBytes(Caminho).Length & " bytes")
        Return Resposta(0)
    End Function

    ''' <summary>The stand-in's jobs end as soon as they start, so there is never one to cancel.</summary>
    Public Sub CancelarComunicacaoOffline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
    End Sub

    ''' <summary>What the controller holds: the date and time it was given, its lists, its records, its last firmware and command.</summary>
    Public Function ReceberStatusEquipamento(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As DataTable
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        Dim tabela As New DataTable
        tabela.Columns.Add("Informação")
        tabela.Columns.Add("Valor")
        Dim Linha = Sub(informacao As String, valor As String) tabela.Rows.Add(minhaSESSAO.TraduzPalavra(informacao, False, False), valor)
        Linha("Data e hora", If(memoria.DataHora = Date.MinValue, "", memoria.DataHora.ToString))
        Linha("Pessoas", memoria.Pessoas.Count.ToString)
        Linha("Biometrias", memoria.Digitais.Count.ToString)
        Linha("Registros não coletados", memoria.Registros.Count.ToString)
        Linha("Firmware", UltimoEnviado(memoria, "Firmware "))
        Linha("Comando", UltimoEnviado(memoria, "Comando "))
        Return tabela
    End Function

    ''' <summary>The lists the controller holds: how many entries, their size in characters and when each was last sent.</summary>
    Public Function RetornarListaEquipamento(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As DataTable
        Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(Equipamento)
        Dim tabela As New DataTable
        tabela.Columns.Add("Lista")
        tabela.Columns.Add("Quantidade", GetType(Integer))
        tabela.Columns.Add("Tamanho", GetType(Integer))
        tabela.Columns.Add("UltimoEnvio")
        Dim Linha = Sub(lista As TipoLista, quantidade As Integer, tamanho As Integer) tabela.Rows.Add(lista.ToString, quantidade, tamanho, UltimoEnviado(memoria, "Lista " & lista.ToString & " "))
        Linha(TipoLista.ListaAcesso, memoria.Pessoas.Count, memoria.Pessoas.Sum(Function(p) p.Key.Length + p.Value.Length))
        Linha(TipoLista.Biometrias, memoria.Digitais.Count, memoria.Digitais.Sum(Function(d) d.Key.Length + d.Value.Length))
        Linha(TipoLista.Feriados, memoria.Feriados.Count, memoria.Feriados.Sum(Function(f) f.Key.Length + f.Value.Length))
        Return tabela
    End Function

    Private Shared Sub MarcaEnvio(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Tipo As TipoLista)
        Registra(Equipamento.ID, "Lista " & Tipo.ToString & " " & Now.ToString("dd/MM/yyyy HH:mm:ss"))
    End Sub

    ''' <summary>The rest of the last line of Enviados that begins with Inicio ("" when none does).</summary>
    Private Shared Function UltimoEnviado(ByVal Memoria As MemoriaEquipamento, ByVal Inicio As String) As String
        SyncLock Memoria.Enviados
            Dim linha As String = Memoria.Enviados.LastOrDefault(Function(l) l.StartsWith(Inicio))
            Return If(linha Is Nothing, "", linha.Substring(Inicio.Length))
        End SyncLock
    End Function

#End Region

#Region "Online"

    ''' <summary>Puts a controller on the online link: it reports itself connected and hands over the records it holds.</summary>
    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstadoOnline(True, Equipamento.ID)
        If ColetaRegistros(Equipamento).RegistrosProcessados > 0 Then RaiseEvent RecebeuRegistrosOffline(New List(Of Integer) From {Equipamento.ID})
    End Sub

    Public Sub FinalizarOnline()
        For Each equipamento In SaemDaLinha()
            RaiseEvent MudouEstadoOnline(False, equipamento.ID)
        Next
    End Sub

    ''' <summary>A passage at reader 1 of the controller.</summary>
    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RecebeuRegistroOnline(New DadosAcessoOnline With {.EquipamentoDados = Equipamento, .Matricula = Matricula, .LeitoraId = 1,
                                         .Periferico = Periferico, .Sentido = If(Saida, TiposRegistroAcesso.Saida, TiposRegistroAcesso.Entrada)})
    End Sub

    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent GirouBraco(New DadosGiro With {.EquipamentoID = Equipamento.ID, .Sentido = If(Saida, TiposRegistroAcesso.Saida, TiposRegistroAcesso.Entrada)})
    End Sub

    ''' <summary>
    ''' Digital input Numero (as the settings screen numbers them: "Entrada 1" is 1) of a controller on the link fired:
    ''' the process its settings give to it is run.
    ''' </summary>
    Public Sub AcionaEntradaDigital(ByVal EquipamentoID As Integer, ByVal Numero As Integer)
        For Each equipamento In NaLinha(Function(e) e.ID = EquipamentoID)
            Dim processo As Integer = RetornarConfig(equipamento).EntradasDigitais(Numero - 1).ProcessoId
            If processo <> 0 Then RaiseEvent ExecutarProcesso(processo)
        Next
    End Sub

    Protected Overrides Sub AvisaLinha(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Campos As String())
        If Campos(0) = "digital" Then AcionaEntradaDigital(Equipamento.ID, CInt(Campos(1)))
    End Sub

    Public Sub ResponderAcessoOnline(ByVal Resposta As stuRESPOSTA_ONLINE, ByVal Codigo As String, ByVal LeitoraId As Integer,
                                     ByVal Periferico As TiposPerifericos, ByVal Matricula As String)
        For Each equipamento In NaLinha(Function(e) e.Codigo = Codigo)
            Registra(equipamento.ID, LinhaResposta(Resposta) & ";" & Matricula & ";" & LeitoraId)
        Next
    End Sub

    Public Function LiberarAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Registra(Equipamento.ID, "Liberação única")
        Return Resposta(0)
    End Function

    Public Function LiberarAcessoContinuo(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Registra(Equipamento.ID, "Liberação contínua")
        Return Resposta(0)
    End Function

    Public Function CancelarAcessoContinuo(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Registra(Equipamento.ID, "Cancela liberação")
        Return Resposta(0)
    End Function

#End Region

End Class
