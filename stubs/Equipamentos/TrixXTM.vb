' Stand-in for a turnstile/reader controller serving several equipments (network protocol not available here).

''' <summary>
''' Offline work goes through EquipamentoSimulado. Online, the equipments started with IniciarOnline
''' report themselves connected; their readings, turns and stored records come from the Entrada*
''' calls (a simulator or a test), and the replies and releases they are sent are kept in their memory.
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

    Private ReadOnly mEquipamentos As New Dictionary(Of Integer, Equipamentos.stuEQUIPAMENTO)

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public Sub AdicionaEquipamento(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        SyncLock mEquipamentos
            mEquipamentos(Equipamento.ID) = Equipamento
        End SyncLock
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
        AdicionaEquipamento(Equipamento)
        RaiseEvent MudouEstado(True, Equipamento.ID)
    End Sub

    ''' <summary>Stops one equipment, or all of them with 0.</summary>
    Public Sub FinalizarOnline(Optional ByVal EquipamentoID As Integer = 0)
        Dim parados As List(Of Integer)
        SyncLock mEquipamentos
            parados = mEquipamentos.Keys.Where(Function(id) EquipamentoID = 0 OrElse id = EquipamentoID).ToList
            parados.ForEach(Sub(id) mEquipamentos.Remove(id))
        End SyncLock
        For Each id As Integer In parados
            RaiseEvent MudouEstado(False, id)
        Next
    End Sub

    ''' <summary>Sends the reply to the equipment with this code.</summary>
    Public Sub EnviarRespostaOnline(ByVal Resposta As stuRESPOSTA_ONLINE, ByVal Codigo As Byte)
        Dim linha As String = String.Format("resposta;{0};{1};{2}", CInt(Resposta.Liberacao), Resposta.Mensagem, Resposta.TempoMensagem)
        SyncLock mEquipamentos
            For Each equipamento In mEquipamentos.Values.Where(Function(e) Val(e.Codigo) = Codigo)
                Registra(equipamento.ID, linha)
            Next
        End SyncLock
        RaiseEvent SalvarLog(TipoPacoteRegistro.Enviados, linha)
    End Sub

    ''' <summary>Releases the turnstile of an online equipment; False when it is not online here.</summary>
    Public Function LiberarAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Tipo As TipoLiberacao) As Boolean
        SyncLock mEquipamentos
            If Not mEquipamentos.ContainsKey(Equipamento.ID) Then Return False
        End SyncLock
        Registra(Equipamento.ID, "liberar;" & Tipo.ToString)
        Return True
    End Function

    ''' <summary>A card was read on the equipment.</summary>
    Public Sub EntradaAcesso(ByVal EquipamentoID As Integer, ByVal Matricula As String, ByVal EhSaida As Boolean, Optional ByVal Periferico As TiposPerifericos = TiposPerifericos.Nenhum)
        RaiseEvent RegistroOnline(New stDadosAcesso With {.Equipamento_id = EquipamentoID, .Equipamento_codigo = mEquipamentos(EquipamentoID).Codigo,
                                  .Matricula = Matricula, .DataHora = Now, .EhSaida = EhSaida, .Periferico = Periferico})
    End Sub

    Public Sub EntradaGiro(ByVal EquipamentoID As Integer, ByVal Sentido As Char)
        RaiseEvent Girou(New stDadosGiro With {.id_Equip = EquipamentoID, .Sentido = Sentido})
    End Sub

    ''' <summary>The equipment tells it holds offline records: they are collected and ColetouOff follows.</summary>
    Public Sub EntradaRegistrosOffline(ByVal EquipamentoID As Integer)
        ColetaRegistros(mEquipamentos(EquipamentoID))
        RaiseEvent ColetouOff(EquipamentoID)
    End Sub

#End Region

End Class
