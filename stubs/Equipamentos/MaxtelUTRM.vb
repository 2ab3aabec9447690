' Stand-in for a card access controller (network protocol not available here).

''' <summary>
''' Offline work goes through EquipamentoSimulado. Online, IniciarOnline ties it to one equipment, whose
''' card readings come from EntradaAcesso (a test, or the equipment's entrada.txt) until it stops; the replies are kept in its memory.
''' </summary>
Public Class MaxtelUTRM
    Inherits EquipamentoSimulado

    Public Event RegistroOn(ByVal Cartao As String, ByVal EquipamentoID As Integer, ByVal Saida As Boolean)

    Private mEquipamentoID As Integer

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public ReadOnly Property EquipamentoID As Integer
        Get
            Return mEquipamentoID
        End Get
    End Property

    Public Function EnviaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviaPessoasHorarios(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE
        Return GravaPessoas(Equipamento, SomenteSemDigital, IgnorarBloqueados)
    End Function

    Public Function RecebeRegistrosOffline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal ComunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Return ColetaRegistros(Equipamento)
    End Function

    Public ReadOnly Property RetornaListaDadosOffline As List(Of stuDADOSOFFLINE)
        Get
            Return ListaOffline()
        End Get
    End Property

    Public Sub ApagaListaDadosOffline()
        LimpaListaOffline()
    End Sub

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        mEquipamentoID = Equipamento.ID
        EntraNaLinha(Equipamento)
    End Sub

    Public Sub PararOnline()
        SaemDaLinha()
    End Sub

    Public Sub ResponderOnline(ByVal Resposta As stuRESPOSTA_ONLINE)
        Registra(mEquipamentoID, LinhaResposta(Resposta))
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOn(Matricula, Equipamento.ID, Saida)
    End Sub

End Class
