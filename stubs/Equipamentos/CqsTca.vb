' Stand-in for a turnstile controller serving several equipments (network protocol not available here).

''' <summary>
''' Offline work goes through EquipamentoSimulado. Online, the equipments started with IniciarOnline
''' report themselves connected; their readings and turns come from the Entrada* calls (a test, or
''' the equipment's entrada.txt), and the replies they are sent are kept in their memory and logged.
''' </summary>
Public Class CqsTca
    Inherits EquipamentoSimulado

    Public Structure DadosAcesso
        Public EquipamentoID As Integer
        Public EquipamentoCodigo As String
        Public Matricula As String
        Public DataHora As Date
        Public SentidoSaida As Boolean
        Public Periferico As TiposPerifericos
    End Structure

    Public Structure DadosGiro
        Public EquipamentoID As Integer
        Public Sentido As Char
    End Structure

    Public Event RecebeuDadosOnline(ByVal dadosRecebidos As DadosAcesso)
    Public Event GirouBracoCatraca(ByVal dadosGiro As DadosGiro)
    Public Event AlterouEstadoOnline(ByVal conectado As Boolean, ByVal equipamentoID As Integer)
    Public Event GerouLog(ByVal tipo As TipoPacoteRegistro, ByVal linha As String)

    ''' <summary>True while an offline job uses this online instance.</summary>
    Public ComunicandoOfflineDuranteOnline As Boolean

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

#Region "Offline"

    Public Function EnviarDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviarPessoas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE
        Return GravaPessoas(Equipamento, SomenteSemDigital, IgnorarBloqueados)
    End Function

    ''' <summary>
    ''' Collects the records and delivers each, as this device does, through RecebeuDadosOnline with
    ''' the time it was taken: the caller keeps no list of them.
    ''' </summary>
    Public Function ReceberRegistrosOffline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal ComunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Dim resposta As stuRESPOSTA_OFFLINE = ColetaRegistros(Equipamento)
        For Each registro As stuDADOSOFFLINE In ListaOffline(Equipamento.ID)
            RaiseEvent RecebeuDadosOnline(New DadosAcesso With {
                .EquipamentoID = Equipamento.ID, .EquipamentoCodigo = Equipamento.Codigo, .Matricula = registro.Matricula,
                .DataHora = registro.Data.Date.Add(TimeSpan.Parse(registro.Hora)), .Periferico = registro.TipoPeriferico,
                .SentidoSaida = registro.TipoRegistro = TiposRegistroAcesso.Saida})
        Next
        LimpaListaOffline(Equipamento.ID)
        Return resposta
    End Function

#End Region

#Region "Online"

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        EntraNaLinha(Equipamento)
        RaiseEvent AlterouEstadoOnline(True, Equipamento.ID)
    End Sub

    ''' <summary>Stops one equipment, or all of them without an id.</summary>
    Public Sub FinalizarOnline(Optional ByVal EquipamentoID As Integer = 0)
        For Each equipamento In SaemDaLinha(EquipamentoID)
            RaiseEvent AlterouEstadoOnline(False, equipamento.ID)
        Next
    End Sub

    ''' <summary>Sends the reply to the equipment with this code.</summary>
    Public Sub EnviarRespostaOnline(ByVal Resposta As stuRESPOSTA_ONLINE, ByVal EquipamentoCodigo As String)
        Dim linha As String = LinhaResposta(Resposta)
        For Each equipamento In NaLinha(Function(e) e.Codigo = EquipamentoCodigo)
            Registra(equipamento.ID, linha)
        Next
        RaiseEvent GerouLog(TipoPacoteRegistro.Enviados, EquipamentoCodigo & " " & linha)
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RecebeuDadosOnline(New DadosAcesso With {.EquipamentoID = Equipamento.ID, .EquipamentoCodigo = Equipamento.Codigo,
                                      .Matricula = Matricula, .DataHora = Now, .SentidoSaida = Saida, .Periferico = Periferico})
    End Sub

    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent GirouBracoCatraca(New DadosGiro With {.EquipamentoID = Equipamento.ID, .Sentido = If(Saida, "S"c, "E"c)})
    End Sub

#End Region

End Class
