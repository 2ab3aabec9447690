' Stand-in for an online access controller (network protocol not available here).

''' <summary>
''' IniciarOnline ties it to one equipment and reports it connected; its readings come from
''' EntradaAcesso (a simulator or a test) and the replies it is sent are kept in its memory.
''' </summary>
Public Class Dimep

    Public Structure DadosAcesso
        Public NIdentificador As String
        Public DataHora As Date
        Public Saida As Boolean
        Public Periferico As TiposPerifericos
    End Structure

    Public Event RegistroOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal dadosAcesso As DadosAcesso)
    Public Event MudouEstado(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)

    Private mEquipamento As Equipamentos.stuEQUIPAMENTO
    Private mConectado As Boolean

    Public Sub New(ByVal SessaoAtual As Sessao)
    End Sub

    Public ReadOnly Property EquipamentoId As Integer
        Get
            Return mEquipamento.ID
        End Get
    End Property

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        mEquipamento = Equipamento
        mConectado = True
        RaiseEvent MudouEstado(mEquipamento, True)
    End Sub

    Public Sub Desconectar()
        If Not mConectado Then Return
        mConectado = False
        RaiseEvent MudouEstado(mEquipamento, False)
    End Sub

    Public Sub ResponderAcesso(ByVal Resposta As stuRESPOSTA_ONLINE)
        EquipamentoSimulado.Registra(mEquipamento.ID, String.Format("resposta;{0};{1};{2}", CInt(Resposta.Liberacao), Resposta.Mensagem, Resposta.TempoMensagem))
    End Sub

    ''' <summary>A card was read on the equipment.</summary>
    Public Sub EntradaAcesso(ByVal NIdentificador As String, ByVal Saida As Boolean, Optional ByVal Periferico As TiposPerifericos = TiposPerifericos.Nenhum)
        RaiseEvent RegistroOnline(mEquipamento, New DadosAcesso With {.NIdentificador = NIdentificador, .DataHora = Now, .Saida = Saida, .Periferico = Periferico})
    End Sub

End Class
