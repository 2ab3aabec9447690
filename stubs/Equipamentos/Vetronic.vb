' Stand-in for a turnstile controller (network protocol not available here).

''' <summary>
''' Offline work goes through EquipamentoSimulado. Online, IniciarOnline ties it to one equipment and
''' reports it connected; its readings, turns and stored records come from the Entrada* calls (a
''' test, or the equipment's entrada.txt), and the replies it is sent are kept in its memory.
''' </summary>
Public Class Vetronic
    Inherits EquipamentoSimulado

    Public Structure DadosAcesso
        Public NIdentificador As String
        Public DataHora As Date
        Public Saida As Boolean
        Public Periferico As TiposPerifericos
    End Structure

    Public Structure DadosGiro
        Public EquipamentoId As Integer
        Public Sentido As Char
    End Structure

    Public Event RegistroOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal dadosAcesso As DadosAcesso)
    Public Event GirouBraco(ByVal dadosGiro As DadosGiro)
    Public Event MudouEstado(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)
    ''' <summary>Records the equipment delivered on its own while online.</summary>
    Public Event RecebeuRegistrosOffline(ByVal registrosOff As List(Of stuDADOSOFFLINE))

    Private mEquipamento As Equipamentos.stuEQUIPAMENTO

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public ReadOnly Property EquipamentoId As Integer
        Get
            Return mEquipamento.ID
        End Get
    End Property

    Public Function EnviarDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviarPessoasHorarios(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaPessoas(Equipamento, False, False)
    End Function

    Public Function ReceberRegistrosOffLine(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal ComunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Return ColetaRegistros(Equipamento)
    End Function

    Public ReadOnly Property RetornarListaDadosOffline As List(Of stuDADOSOFFLINE)
        Get
            Return ListaOffline()
        End Get
    End Property

    Public Sub ApagarListaDadosOffline()
        LimpaListaOffline()
    End Sub

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        mEquipamento = Equipamento
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstado(Equipamento, True)
    End Sub

    Public Sub FinalizarOnline()
        For Each equipamento In SaemDaLinha()
            RaiseEvent MudouEstado(equipamento, False)
        Next
    End Sub

    Public Sub ResponderAcesso(ByVal Resposta As stuRESPOSTA_ONLINE, ByVal NIdentificador As String)
        Registra(mEquipamento.ID, LinhaResposta(Resposta) & ";" & NIdentificador)
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOnline(Equipamento, New DadosAcesso With {.NIdentificador = Matricula, .DataHora = Now, .Saida = Saida, .Periferico = Periferico})
    End Sub

    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent GirouBraco(New DadosGiro With {.EquipamentoId = Equipamento.ID, .Sentido = If(Saida, "S"c, "E"c)})
    End Sub

    ''' <summary>The equipment hands over the records it stored: they are delivered, not kept here.</summary>
    Protected Overrides Sub AvisaRegistros(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Registros As List(Of stuDADOSOFFLINE))
        RaiseEvent RecebeuRegistrosOffline(Registros)
    End Sub

End Class
