' Stand-in for an access controller serving several turnstiles (network protocol not available here).

''' <summary>
''' Offline work goes through EquipamentoSimulado. Online, the equipments started with IniciarOnline
''' report themselves connected; their readings, turn states and stored records come from the Entrada*
''' calls (a simulator or a test), and the replies and releases they are sent are kept in their memory.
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

    ''' <summary>The online equipments; a reading's indiceProveu is its place here.</summary>
    Private ReadOnly mOnline As New List(Of Equipamentos.stuEQUIPAMENTO)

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
        SyncLock mOnline
            mOnline.Add(Equipamento)
        End SyncLock
        RaiseEvent MudouEstadoOnline(True, Equipamento.ID)
    End Sub

    ''' <summary>Stops one equipment, or all of them with 0.</summary>
    Public Sub FinalizaOnline(ByVal EquipamentoID As Integer)
        Dim parados As List(Of Equipamentos.stuEQUIPAMENTO)
        SyncLock mOnline
            parados = mOnline.Where(Function(e) EquipamentoID = 0 OrElse e.ID = EquipamentoID).ToList
            mOnline.RemoveAll(Function(e) EquipamentoID = 0 OrElse e.ID = EquipamentoID)
        End SyncLock
        For Each equipamento In parados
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
            SyncLock mOnline
                For Each equipamento In mOnline
                    Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(equipamento.ID)
                    SyncLock memoria.Digitais
                        For Each digital As DataRow In digitais.Rows
                            memoria.Digitais(digital("template_codigo").ToString) = Convert.ToBase64String(CType(digital("template"), Byte()))
                        Next
                    End SyncLock
                Next
            End SyncLock
        End Using
    End Sub

    Public Function LiberarAcesso(ByVal EquipamentoID As Integer, ByVal Tempo As Integer) As Boolean
        SyncLock mOnline
            If Not mOnline.Any(Function(e) e.ID = EquipamentoID) Then Return False
        End SyncLock
        Registra(EquipamentoID, "liberar;" & Tempo.ToString)
        Return True
    End Function

    ''' <summary>Answers the reading raised with this indiceProveu: two 16-character lines and the time they show.</summary>
    Public Sub RespondeOnline(ByVal IndiceProveu As Integer, ByVal Acao As TipoAcaoAcesso, ByVal Biometria As TipoAcaoBiometria,
                              ByVal Linha1 As String, ByVal Linha2 As String, ByVal Tempo As Integer)
        Registra(mOnline(IndiceProveu).ID, String.Format("resposta;{0};{1};{2};{3}", Acao, Linha1, Linha2, Tempo))
    End Sub

    ''' <summary>A card (or finger) was read on the equipment.</summary>
    Public Sub EntradaAcesso(ByVal EquipamentoID As Integer, ByVal NumeroCracha As String, ByVal Operacao As TipoSentidoProveu, Optional ByVal Periferico As TiposPerifericos = TiposPerifericos.Nenhum)
        Dim indice As Integer = mOnline.FindIndex(Function(e) e.ID = EquipamentoID)
        RaiseEvent RegistroOnline(indice, EquipamentoID, NumeroCracha, Periferico, Operacao, Now.ToString("dd/MM/yyyy HH:mm:ss"), "")
    End Sub

    ''' <summary>The turnstile reports a turn, a give-up or a failed fingerprint.</summary>
    Public Sub EntradaStatus(ByVal EquipamentoID As Integer, ByVal Status As TipoStatusProveu)
        RaiseEvent StatusOnline(EquipamentoID, Status)
    End Sub

    ''' <summary>The equipment tells it holds offline records: they are collected and ExistemRegistrosOffline follows.</summary>
    Public Sub EntradaRegistrosOffline(ByVal EquipamentoID As Integer)
        ColetaRegistros(mOnline.Find(Function(e) e.ID = EquipamentoID))
        RaiseEvent ExistemRegistrosOffline(EquipamentoID)
    End Sub

#End Region

End Class
