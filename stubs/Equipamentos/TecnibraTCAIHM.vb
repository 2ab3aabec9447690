' Stand-in for a TCA-IHM turnstile terminal (network protocol not available here).

''' <summary>
''' One terminal, given by InformaEquipamento, with Conectar/Desconectar around each job. Its settings
''' (ParametrosConfiguracao) are read from the equipment's config text. For online biometrics it holds the
''' templates loaded by BioOn_CarregaTemplate and matches a finger against them byte by byte. While connected, its
''' arm's turns come from EntradaGiro (a test, or its input file's "giro;entrada" or "giro;saida") and a card deposited
''' in its urn from the input file's line "cofre" (DepositouCartao); nothing here reads cards for an access.
''' </summary>
Public Class TecnibraTCAIHM
    Inherits EquipamentoSimulado

    Public Enum tBiometriaOnline
        boNENHUM
        boVERIFICACAO
        boIDENTIFICACAO
    End Enum

    Public Structure stuParametrosIHM
        Public BiometriaOnline As tBiometriaOnline
    End Structure

    Public Event Girou(ByVal Lado As Char, ByVal Id_Equipamento As Integer)
    Public Event DepositouCartao(ByVal Id_Equipamento As Integer)
    Public Event Erro(ByVal Erro As Exception)
    Public Event MudouEstadoComunicacao(ByVal Conectado As Boolean, ByVal IDEquipamento As Integer)
    Public Event HouveReconexao(ByVal IDEquipamento As Integer)

    Private mEquipamento As Equipamentos.stuEQUIPAMENTO
    Private ReadOnly mTemplates As New List(Of KeyValuePair(Of String, Byte()))

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    Public Sub InformaEquipamento(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO)
        mEquipamento = Equipamento
    End Sub

    Public ReadOnly Property EquipamentoID As Integer
        Get
            Return mEquipamento.ID
        End Get
    End Property

    Public ReadOnly Property ParametrosConfiguracao As stuParametrosIHM
        Get
            Return MemoriaEquipamento.LeConfig(Of stuParametrosIHM)(mEquipamento.Config)
        End Get
    End Property

    Public Sub Conectar()
        EntraNaLinha(mEquipamento)
        RaiseEvent MudouEstadoComunicacao(True, mEquipamento.ID)
    End Sub

    Public Sub Desconectar()
        SaemDaLinha()
        RaiseEvent MudouEstadoComunicacao(False, mEquipamento.ID)
    End Sub

#Region "Offline"

    Public Function EnviarDataHora() As Boolean
        Return Not GravaDataHora(mEquipamento).ErroComunicacao
    End Function

    Public Function RecebeRegistrosOffline() As Boolean
        Return Not ColetaRegistros(mEquipamento).ErroComunicacao
    End Function

    Public Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return ListaOffline
    End Function

    Public Sub ApagaListaDadosOffline()
        LimpaListaOffline()
    End Sub

    Public Function EnviaDigitais(ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return GravaDigitais(mEquipamento, Lista)
    End Function

    Public Function RecebeListaDigitais(ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ListaDigitais(mEquipamento, Lista)
    End Function

    Public Function RecebeDigitais(ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ImportaDigitais(mEquipamento, Lista)
    End Function

    Public Function ApagarDigitais(ByVal Codigos As String()) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(mEquipamento, Codigos)
    End Function

    Public Function ApagarDigitaisTodas() As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(mEquipamento)
    End Function

#End Region

#Region "Online"

    Protected Overrides Sub AvisaGiro(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Saida As Boolean)
        RaiseEvent Girou(If(Saida, "S"c, "E"c), Equipamento.ID)
    End Sub

    Protected Overrides Sub AvisaLinha(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Campos As String())
        If Campos(0) = "cofre" Then RaiseEvent DepositouCartao(Equipamento.ID)
    End Sub

    Public Sub LiberarAcesso(ByVal Resposta As stuRESPOSTA_ONLINE)
        Registra(mEquipamento.ID, "Liberação " & Resposta.Liberacao.ToString & ": " & Resposta.Mensagem)
    End Sub

    Public Sub BioOn_CarregaTemplate(ByVal Matricula As String, ByVal Template As Byte())
        SyncLock mTemplates
            mTemplates.Add(New KeyValuePair(Of String, Byte())(Matricula, Template))
        End SyncLock
    End Sub

    Public Sub BioOn_LimpaTemplates()
        SyncLock mTemplates
            mTemplates.Clear()
        End SyncLock
    End Sub

    ''' <summary>The matrícula of the first template loaded equal to this one (only among Matricula's, if given); Nothing when none is.</summary>
    Public Function BioOn_ProcuraTemplate(ByVal Template As Byte(), ByVal Matricula As String) As String
        SyncLock mTemplates
            For Each carregado In mTemplates
                If (Matricula = "" OrElse carregado.Key = Matricula) AndAlso carregado.Value.SequenceEqual(Template) Then Return carregado.Key
            Next
        End SyncLock
        Return Nothing
    End Function

#End Region

End Class
