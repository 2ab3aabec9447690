' Stand-in for a card access terminal (network protocol not available here).

''' <summary>Date/time, people and records through EquipamentoSimulado.</summary>
Public Class Madis2701
    Inherits EquipamentoSimulado

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public Function EnviarDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviarPessoas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaPessoas(Equipamento, False, False)
    End Function

    Public Function ReceberRegistrosOffline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal ComunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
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

End Class
