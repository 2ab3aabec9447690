' Stand-in for a 6x-series turnstile/reader controller (network protocol not available here).

''' <summary>
''' Offline jobs of a 6x controller and its online polling. Online, what a person does at the controller comes
''' in through EntradaAcesso and EntradaGiro while it is polled; the answers sent back are kept in Enviados.
''' </summary>
Public Class Henry6x
    Inherits EquipamentoSimulado

    ''' <summary>
    ''' Each public job just calls the base routine of the same purpose. mEquipamento is the
    ''' equipment last given to IniciarOnline, and online replies are recorded under its id.
    ''' PararPoolingOnline takes every equipment off the link but raises the disconnected event only
    ''' for that one.
    ''' </summary>
    Public Event ExistemRegistrosOff(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
    Public Event MudouEstado(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Conectado As Boolean)
    Public Event RegistroOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Master As Boolean, ByVal Funcao As Byte)
    Public Event GirouBraco(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)

    Private mEquipamento As Equipamentos.stuEQUIPAMENTO

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public ReadOnly Property EquipamentoID As Integer
        Get
            Return mEquipamento.ID
        End Get
    End Property

    Public Function EnviaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviaListaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean,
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

    Public Function EnviaConfiguracoes(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaConfiguracao(Equipamento)
    End Function

    Public Function RecebeConfiguracoes(ByRef Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return LeConfiguracao(Equipamento)
    End Function

    Public Function EnviaMensagensEspecificas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaMensagensEspecificas(Equipamento)
    End Function

#Region "Online"

    ''' <summary>Starts polling the controller: it reports itself connected, and says so when it holds records.</summary>
    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        mEquipamento = Equipamento
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstado(mEquipamento, True)
        If Memoria(mEquipamento).Registros.Count > 0 Then RaiseEvent ExistemRegistrosOff(mEquipamento)
    End Sub

    Public Sub PararPoolingOnline()
        SaemDaLinha()
        RaiseEvent MudouEstado(mEquipamento, False)
    End Sub

    Public Sub ResponderOnline(ByVal Resposta As stuRESPOSTA_ONLINE)
        Registra(mEquipamento.ID, LinhaResposta(Resposta))
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOnline(Equipamento, Matricula, Saida, False, 0)
    End Sub

    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent GirouBraco(Equipamento, Saida)
    End Sub

#End Region

End Class
