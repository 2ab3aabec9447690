' Stand-in for an MCA-Net LAN controller (network protocol not available here).

''' <summary>
''' Offline jobs of the controller and its online link. Online, what a person does at the controller comes in
''' through EntradaAcesso and EntradaGiro; the answers sent back are kept in Enviados and logged through
''' LogComunicacao.
''' </summary>
Public Class SecMCANet
    Inherits EquipamentoSimulado

    Public Enum McaNetTipoPeriferico
        Leitora
        Catraca
        Digital
        Teclado
        Fisico
    End Enum

    ''' <summary>A passage asked online.</summary>
    Public Structure McaNetRegistro
        Public EquipamentoID As Integer
        Public NIdentificador As String
        Public EhSaida As Boolean
        Public Periferico As McaNetTipoPeriferico
    End Structure

    Public Event RegistroOnline(ByVal Registro As McaNetRegistro)
    Public Event GerouException(ByVal ex As Exception)
    Public Event SensorGiroCatraca(ByVal EquipamentoID As Integer, ByVal EhSaida As Boolean)
    Public Event MudouEstadoOnline(ByVal Conectado As Boolean, ByVal EquipamentoID As Integer)
    Public Event ReceberRegistrosOff(ByVal RegistrosOff As List(Of stuDADOSOFFLINE))
    Public Event LogComunicacao(ByVal Texto As String)

    Private mEquipamento As Equipamentos.stuEQUIPAMENTO

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public ReadOnly Property EquipamentoID As Integer
        Get
            Return mEquipamento.ID
        End Get
    End Property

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

    ''' <summary>Opens the online link: the controller reports itself connected and hands over the records it holds.</summary>
    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        mEquipamento = Equipamento
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstadoOnline(True, Equipamento.ID)
        Dim registros As List(Of stuDADOSOFFLINE) = Memoria(Equipamento).ColetaRegistros(minhaSESSAO, Equipamento)
        If registros.Count > 0 Then RaiseEvent ReceberRegistrosOff(registros)
    End Sub

    Public Sub FinalizaOnline()
        SaemDaLinha()
        RaiseEvent MudouEstadoOnline(False, mEquipamento.ID)
    End Sub

    Public Sub EnviaRespostaOnline(ByVal Liberacao As TiposRespostaOnline, ByVal Mensagem As String, ByVal TempoMensagem As Byte)
        Dim linha As String = LinhaResposta(New stuRESPOSTA_ONLINE With {.Liberacao = Liberacao, .Mensagem = Mensagem, .TempoMensagem = TempoMensagem})
        Registra(mEquipamento.ID, linha)
        RaiseEvent LogComunicacao(mEquipamento.ID.ToString("00000") & " " & linha)
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOnline(New McaNetRegistro With {.EquipamentoID = Equipamento.ID, .NIdentificador = Matricula, .EhSaida = Saida})
    End Sub

    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent SensorGiroCatraca(Equipamento.ID, Saida)
    End Sub

#End Region

End Class
