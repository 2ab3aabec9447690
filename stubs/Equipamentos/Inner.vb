' Stand-in for the Inner access terminals (network protocol not available here).

''' <summary>
''' Offline jobs of an Inner terminal, and the online link that one object keeps with every terminal given to
''' IniciarOnline. Online, what a person does at a terminal comes in through EntradaAcesso and EntradaGiro; the
''' answers sent back are kept in Enviados and logged through SalvarLog.
''' </summary>
Public Class Inner
    Inherits EquipamentoSimulado

    ''' <summary>
    ''' Simulates Inner terminals on top of EquipamentoSimulado, and offline jobs go straight to its
    ''' helpers. One object keeps every terminal given to IniciarOnline on the line, reports it as
    ''' Conectado and hands over its held records at once. Accesses and turns reach RegistroOnline;
    ''' a turn has an empty badge and GravarGiro set. Replies are stored under the terminal's id and
    ''' logged with that id padded to five digits. PausarComunicacao marks terminals Parado, and
    ''' FinalizarOnline marks each one it takes off Desconectado.
    ''' </summary>
    Public Enum EstadoOnline
        Desconhecido
        Conectado
        Desconectado
        Parado
        Rejeitado
    End Enum

    Public Event MudouEstado(ByVal CodigoInner As String, ByVal Estado As EstadoOnline)
    Public Event ReceberRegistrosOff(ByVal RegistrosOff As List(Of stuDADOSOFFLINE))
    Public Event RegistroOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Cracha As String, ByVal Tipo As TipoRegistroOnline,
                                ByVal Master As Boolean, ByVal Funcao As Byte, ByVal GravarGiro As Boolean, ByVal Origem As TipoOrigemDados,
                                ByVal Periferico As TiposPerifericos, ByVal IgnorarAmbosVisitantes As Boolean)
    Public Event SalvarLog(ByVal Tipo As TipoPacoteRegistro, ByVal Linha As String)

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

#Region "Offline"

    Public Function EnviaDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviaPessoasHorarios(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE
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

    Public Function EnviaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return GravaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeListaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ListaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ImportaDigitais(Equipamento, Lista)
    End Function

    Public Function ApagaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Codigos As String()) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento, Codigos)
    End Function

    Public Function ApagaDigitaisTodas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento)
    End Function

    ''' <summary>One template made of the two captures of a finger (the first one, then the second).</summary>
    Public Function CriaTemplateInner(ByVal Matricula As String, ByVal Primeira As Byte(), ByVal Segunda As Byte()) As Byte()
        Return Primeira.Concat(Segunda).ToArray
    End Function

#End Region

#Region "Online"

    ''' <summary>
    ''' Puts a terminal on the online link: it reports itself connected and hands over the records it holds.
    ''' </summary>
    Public Sub IniciarOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        EntraNaLinha(Equipamento)
        RaiseEvent MudouEstado(Equipamento.Codigo, EstadoOnline.Conectado)
        Dim registros As List(Of stuDADOSOFFLINE) = Memoria(Equipamento).ColetaRegistros(minhaSESSAO, Equipamento)
        If registros.Count > 0 Then RaiseEvent ReceberRegistrosOff(registros)
    End Sub

    ''' <summary>Takes one terminal off the online link.</summary>
    Public Sub PausarComunicacao(ByVal IDEquipamento As Integer)
        For Each equipamento In SaemDaLinha(IDEquipamento)
            RaiseEvent MudouEstado(equipamento.Codigo, EstadoOnline.Parado)
        Next
    End Sub

    Public Sub FinalizarOnline()
        For Each equipamento In SaemDaLinha()
            RaiseEvent MudouEstado(equipamento.Codigo, EstadoOnline.Desconectado)
        Next
    End Sub

    Public Sub ResponderOnline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Resposta As stuRESPOSTA_ONLINE, ByVal ComFuncao As Boolean,
                               Optional ByVal Visitante As Boolean = False)
        Dim linha As String = LinhaResposta(Resposta) & If(Visitante, ";visitante", "")
        Registra(Equipamento.ID, linha)
        RaiseEvent SalvarLog(TipoPacoteRegistro.Resposta, Equipamento.ID.ToString("00000") & " " & linha)
    End Sub

    Protected Overrides Sub AvisaAcesso(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Matricula As String, ByVal Saida As Boolean, ByVal Periferico As TiposPerifericos)
        RaiseEvent RegistroOnline(Equipamento, Matricula, If(Saida, TipoRegistroOnline.Saida, TipoRegistroOnline.Entrada), False, 0, False,
                                  If(Saida, TipoOrigemDados.Saida, TipoOrigemDados.Entrada), Periferico, False)
    End Sub

    ''' <summary>A turn comes as a record with GravarGiro.</summary>
    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent RegistroOnline(Equipamento, "", If(Saida, TipoRegistroOnline.Saida, TipoRegistroOnline.Entrada), False, 0, True,
                                  If(Saida, TipoOrigemDados.Saida, TipoOrigemDados.Entrada), TiposPerifericos.Catraca, False)
    End Sub

#End Region

End Class
