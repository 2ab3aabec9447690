' Stand-in for an access controller serving several turnstiles (network protocol not available here).

''' <summary>
''' Offline work goes through EquipamentoSimulado. Online, the equipments started with IniciarOnline
''' report themselves connected; their readings, turns and stored records come from the Entrada*
''' calls (a test, or the equipment's entrada.txt), and the replies and releases they are sent are kept in their memory.
''' </summary>
Public Class ProveuAcesso
    Inherits EquipamentoSimulado

    Public Enum TipoSentidoProveu
        Entrada
        Saida
        Cancelamento
    End Enum

    Public Enum TipoAcaoAcesso
        Liberacao
        Rejeicao
        Cancelamento
        Suspensao
    End Enum

    Public Enum TipoStatusProveu
        Entrada
        Saida
        Desistencia
        BiometriaNaoReconhecida
        Semgiro
    End Enum

    Public Event RegistroOnline(ByVal indiceProveu As Integer, ByVal idEquipamento As Integer, ByVal numeroCracha As String, ByVal periferico As TiposPerifericos,
                                ByVal operacao As TipoSentidoProveu, ByVal dataHora As String, ByVal crachaMestre As String)
    Public Event StatusOnline(ByVal EquipamentoID As Integer, ByVal status As TipoStatusProveu)
    Public Event ExistemRegistrosOffline(ByVal EquipamentoID As Integer)
    Public Event MudouEstadoOnline(ByVal Conectado As Boolean, ByVal EquipamentoID As Integer)

    ''' <summary>True while an offline job uses this online instance.</summary>
    Public ComunicandoOffineDuranteOnline As Boolean

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

#Region "Offline"

    Public Function EnviarDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    ''' <summary>Sends the people and, when asked, the equipment's configuration.</summary>
    Public Function EnviarPessoasConfiguracoes(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean, ByVal EnviarConfiguracoes As Boolean) As stuRESPOSTA_OFFLINE
        If EnviarConfiguracoes Then GravaConfiguracao(Equipamento)
        Return GravaPessoas(Equipamento, SomenteSemDigital, IgnorarBloqueados)
    End Function

    Public Function RecebeRegistrosOffline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal ComunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Return ColetaRegistros(Equipamento)
    End Function

    Public Function RetornaListaDadosOffline(Optional ByVal EquipamentoID As Integer = 0) As List(Of stuDADOSOFFLINE)
        Return ListaOffline(EquipamentoID)
    End Function

    Public Sub ApagaListaDadosOffline(Optional ByVal EquipamentoID As Integer = 0)
        LimpaListaOffline(EquipamentoID)
    End Sub

    Public Function EnviarDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return GravaDigitais(Equipamento, Lista)
    End Function

    Public Function ApagarDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Codigos As String()) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento, Codigos)
    End Function

    ''' <summary>Ends an offline job; an online instance stays online.</summary>
    Public Sub Desconectar()
        ComunicandoOffineDuranteOnline = False
    End Sub

#End Region

#Region "Online"

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstadoOnline(True, Equipamento.ID)
    End Sub

    ''' <summary>Stops one equipment, or all of them with 0.</summary>
    Public Sub FinalizaOnline(ByVal EquipamentoID As Integer)
        For Each equipamento In SaemDaLinha(EquipamentoID)
            RaiseEvent MudouEstadoOnline(False, equipamento.ID)
        Next
    End Sub

    ''' <summary>
    ''' Loads the Henry-format templates of the people not switched off (tipo_biometria null, 0 or 6)
    ''' into every online equipment, for it to identify fingers on its own.
    ''' </summary>
    Public Sub CarregarListaDigitais()
        Using digitais As DataTable = New Consultas(minhaSESSAO).RetornaTabela(
                "select d.template_codigo, d.template from pessoas_digitais d left join pessoas p on p.id = d.pessoa_id" &
                " where (p.estado is null or p.estado <> 3) and (d.tipo_biometria is null or d.tipo_biometria in (0, 6)) and d.template is not null")
            For Each equipamento In NaLinha()
                Dim memoria As MemoriaEquipamento = EquipamentoSimulado.Memoria(equipamento)
                SyncLock memoria.Digitais
                    For Each digital As DataRow In digitais.Rows
                        memoria.Digitais(digital("template_codigo").ToString) = Convert.ToBase64String(CType(digital("template"), Byte()))
                    Next
                End SyncLock
            Next
        End Using
    End Sub

    Public Function LiberarAcesso(ByVal EquipamentoID As Integer, ByVal Tempo As Integer) As Boolean
        If NaLinha(Function(e) e.ID = EquipamentoID).Count = 0 Then Return False
        Registra(EquipamentoID, "liberar;" & Tempo.ToString)
        Return True
    End Function

    ''' <summary>Answers the reading of the equipment in that place of the link: two 16-character lines and the time they show.</summary>
    Public Sub RespondeOnline(ByVal IndiceProveu As Integer, ByVal Acao As TipoAcaoAcesso, ByVal Biometria As TipoAcaoBiometria,
                              ByVal Linha1 As String, ByVal Linha2 As String, ByVal Tempo As Integer)
        Registra(NaLinha()(IndiceProveu).ID, String.Format("resposta;{0};{1};{2};{3}", Acao, Linha1, Linha2, Tempo))
    End Sub

    ''' <summary>A reading is raised with the equipment's place on the link as its indiceProveu.</summary>
    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOnline(NaLinha().FindIndex(Function(e) e.ID = Equipamento.ID), Equipamento.ID, Matricula, Periferico,
                                  If(Saida, TipoSentidoProveu.Saida, TipoSentidoProveu.Entrada), Now.ToString("dd/MM/yyyy HH:mm:ss"), "")
    End Sub

    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent StatusOnline(Equipamento.ID, If(Saida, TipoStatusProveu.Saida, TipoStatusProveu.Entrada))
    End Sub

    ''' <summary>The stored records become the equipment's collected list, and ExistemRegistrosOffline follows.</summary>
    Protected Overrides Sub AvisaRegistros(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Registros As List(Of stuDADOSOFFLINE))
        GuardaOffline(Equipamento.ID, Registros)
        RaiseEvent ExistemRegistrosOffline(Equipamento.ID)
    End Sub

#End Region

End Class
