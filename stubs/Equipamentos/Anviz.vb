' Stand-in for a fingerprint/face access terminal (network protocol not available here).

''' <summary>Date/time, people, records and fingerprints through EquipamentoSimulado.</summary>
Public Class Anviz
    Inherits EquipamentoSimulado

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public Function EnviaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviarPessoas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE
        Return GravaPessoas(Equipamento, SomenteSemDigital, IgnorarBloqueados)
    End Function

    ''' <summary>Collects the records; they replace the list of the last collection.</summary>
    Public Function RecebeRegistrosOffline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal ComunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Return ColetaRegistros(Equipamento)
    End Function

    Public ReadOnly Property RetornaListaDadosOffline As List(Of stuDADOSOFFLINE)
        Get
            Return ListaOffline()
        End Get
    End Property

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

    Public Function ApagarTodasDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento)
    End Function

End Class
