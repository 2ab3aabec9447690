' Stand-in for a hand-geometry reader (network protocol not available here).

''' <summary>
''' Offline work goes through EquipamentoSimulado. Online, IniciarOnline ties it to one equipment, whose
''' readings come from EntradaAcesso (a test, or the equipment's entrada.txt) until polling stops; the replies are kept in its memory.
''' </summary>
Public Class IRHandKey
    Inherits EquipamentoSimulado
    Implements IDisposable

    ''' <summary>
    ''' Simulates a hand-geometry reader. Offline jobs go straight to the EquipamentoSimulado
    ''' helpers. Online, IniciarOnline keeps one equipment id: each reading is raised as RegistroOn,
    ''' and replies from ResponderOnline are stored under that id. PararPooling or Dispose takes the
    ''' reader off the line.
    ''' </summary>
    Public Event RegistroOn(ByVal NIdentificador As String, ByVal EquipID As Integer)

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

    ''' <summary>Collects the records; RegistrosProcessados is their count.</summary>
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

    Public Function EnviaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return GravaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeListaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ListaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ImportaDigitais(Equipamento, Lista)
    End Function

    Public Function ApagaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Codigos As String()) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento, Codigos)
    End Function

    Public Function ApagaDigitaisTodas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento)
    End Function

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        mEquipamentoID = Equipamento.ID
        EntraNaLinha(Equipamento)
    End Sub

    Public Sub PararPooling()
        SaemDaLinha()
    End Sub

    Public Sub ResponderOnline(ByVal Resposta As stuRESPOSTA_ONLINE)
        Registra(mEquipamentoID, LinhaResposta(Resposta))
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOn(Matricula, Equipamento.ID)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SaemDaLinha()
    End Sub

End Class
