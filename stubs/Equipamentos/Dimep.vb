' Stand-in for an online access controller (network protocol not available here).

''' <summary>
''' IniciarOnline ties it to one equipment and reports it connected; its readings come from
''' EntradaAcesso (a test, or the equipment's entrada.txt) and the replies it is sent are kept in its memory.
''' </summary>
Public Class Dimep
    Inherits EquipamentoSimulado

    Public Structure DadosAcesso
        Public NIdentificador As String
        Public DataHora As Date
        Public Saida As Boolean
        Public Periferico As TiposPerifericos
    End Structure

    Public Event RegistroOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal dadosAcesso As DadosAcesso)
    Public Event MudouEstado(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)

    Private mEquipamento As Equipamentos.stuEQUIPAMENTO

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public ReadOnly Property EquipamentoId As Integer
        Get
            Return mEquipamento.ID
        End Get
    End Property

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        mEquipamento = Equipamento
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstado(Equipamento, True)
    End Sub

    Public Sub Desconectar()
        For Each equipamento In SaemDaLinha()
            RaiseEvent MudouEstado(equipamento, False)
        Next
    End Sub

    Public Sub ResponderAcesso(ByVal Resposta As stuRESPOSTA_ONLINE)
        Registra(mEquipamento.ID, LinhaResposta(Resposta))
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOnline(Equipamento, New DadosAcesso With {.NIdentificador = Matricula, .DataHora = Now, .Saida = Saida, .Periferico = Periferico})
    End Sub

End Class
