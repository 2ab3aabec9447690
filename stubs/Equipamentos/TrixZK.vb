' Stand-in for a fingerprint/card access terminal (network protocol not available here).

''' <summary>
''' Offline work goes through EquipamentoSimulado. Online, IniciarOnline reports the equipment
''' connected, and each reading given to EntradaAcesso (a test, or the equipment's entrada.txt) is reported as a record.
''' </summary>
Public Class TrixZK
    Inherits EquipamentoSimulado

    Public Event ReportarEventoOnline(ByVal dadosAcesso As stuDADOSOFFLINE)
    Public Event MudouEstadoConexao(ByVal dadosEquip As Equipamentos.stuEQUIPAMENTO, ByVal conectado As Boolean)

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public Function EnviaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviarPessoas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE
        Return GravaPessoas(Equipamento, SomenteSemDigital, IgnorarBloqueados)
    End Function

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

    Public Function ApagarDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Codigos As String()) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento, Codigos)
    End Function

    Public Function ApagarTodasDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento)
    End Function

    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstadoConexao(Equipamento, True)
    End Sub

    Public Sub Desconectar()
        For Each equipamento In SaemDaLinha()
            RaiseEvent MudouEstadoConexao(equipamento, False)
        Next
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent ReportarEventoOnline(New stuDADOSOFFLINE With {
            .EquipamentoID = Equipamento.ID, .EquipamentoCodigo = Equipamento.Codigo, .Matricula = Matricula,
            .Data = Today, .Hora = Now.ToString("HH:mm:ss"), .Confirmado = True,
            .TipoRegistro = If(Saida, TiposRegistroAcesso.Saida, TiposRegistroAcesso.Entrada)})
    End Sub

End Class
