' Stand-in for an SF-series time clock of the same maker (network protocol not available here).

''' <summary>Sets the clock's date and time and collects its records.</summary>
Public Class HenrySF
    Inherits EquipamentoSimulado

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public Function EnviaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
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

End Class
