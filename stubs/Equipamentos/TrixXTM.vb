' Stand-in for a turnstile/reader controller serving several equipments (network protocol not available here).

''' <summary>
''' Offline work goes through EquipamentoSimulado. Online, the equipments started with IniciarOnline
''' report themselves connected; their readings, turns and stored records come from the Entrada*
''' calls (a test, or the equipment's entrada.txt), and the replies and releases they are sent are kept in their memory.
''' </summary>
Public Class TrixXTM
    Inherits EquipamentoSimulado

    Public Enum TipoLiberacao
        Padrao
        AcessoLiberado
        FimAcessoLiberado
    End Enum

    Public Structure stDadosAcesso
        Public Equipamento_id As Integer
        Public Equipamento_codigo As String
        Public Matricula As String
        Public DataHora As Date
        Public EhSaida As Boolean
        Public Periferico As TiposPerifericos
    End Structure

    Public Structure stDadosGiro
        Public id_Equip As Integer
        Public Sentido As Char
    End Structure

    Public Event RegistroOnline(ByVal DadosRecebidos As stDadosAcesso)
    Public Event Girou(ByVal DadosGiro As stDadosGiro)
    Public Event MudouEstado(ByVal Conectado As Boolean, ByVal EquipamentoId As Integer)
    Public Event ColetouOff(ByVal equipamentoId As Integer)
    Public Event SalvarLog(ByVal Tipo As TipoPacoteRegistro, ByVal Linha As String)

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    ''' <summary>An offline job needs nothing given first here; the online link is IniciarOnline's (it takes the equipment's input).</summary>
    Public Sub AdicionaEquipamento(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
    End Sub

#Region "Offline"

    Public Function EnviaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviarPessoasHorarios(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE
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

    Public Function EnviaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return GravaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeListaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ListaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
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

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstado(True, Equipamento.ID)
    End Sub

    ''' <summary>Stops one equipment, or all of them with 0.</summary>
    Public Sub FinalizarOnline(Optional ByVal EquipamentoID As Integer = 0)
        For Each equipamento In SaemDaLinha(EquipamentoID)
            RaiseEvent MudouEstado(False, equipamento.ID)
        Next
    End Sub

    ''' <summary>Sends the reply to the equipment with this code.</summary>
    Public Sub EnviarRespostaOnline(ByVal Resposta As stuRESPOSTA_ONLINE, ByVal Codigo As Byte)
        Dim linha As String = LinhaResposta(Resposta)
        For Each equipamento In NaLinha(Function(e) Val(e.Codigo) = Codigo)
            Registra(equipamento.ID, linha)
        Next
        RaiseEvent SalvarLog(TipoPacoteRegistro.Enviados, linha)
    End Sub

    ''' <summary>Releases the turnstile of an online equipment; False when it is not online here.</summary>
    Public Function LiberarAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Tipo As TipoLiberacao) As Boolean
        If NaLinha(Function(e) e.ID = Equipamento.ID).Count = 0 Then Return False
        Registra(Equipamento.ID, "liberar;" & Tipo.ToString)
        Return True
    End Function

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOnline(New stDadosAcesso With {.Equipamento_id = Equipamento.ID, .Equipamento_codigo = Equipamento.Codigo,
                                  .Matricula = Matricula, .DataHora = Now, .EhSaida = Saida, .Periferico = Periferico})
    End Sub

    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent Girou(New stDadosGiro With {.id_Equip = Equipamento.ID, .Sentido = If(Saida, "S"c, "E"c)})
    End Sub

    ''' <summary>The stored records become the equipment's collected list, and ColetouOff follows.</summary>
    Protected Overrides Sub AvisaRegistros(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Registros As List(Of stuDADOSOFFLINE))
        GuardaOffline(Equipamento.ID, Registros)
        RaiseEvent ColetouOff(Equipamento.ID)
    End Sub

#End Region

End Class
