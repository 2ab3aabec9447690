' The shared functions that this library calls as modPUBLICO.X, where modPUBLICO names its own
' module: each hands over to the one implementation in Galnelia.Comum.modPUBLICO.
Partial Module modPUBLICO
    ''' <summary>
    ''' The value is read from the Comum module on each access, so no copy is held here that could
    ''' fall out of step.
    ''' </summary>
    Public ReadOnly Property ESPECIAL_CYLANEX As Boolean
        Get
            Return Comum.modPUBLICO.ESPECIAL_CYLANEX
        End Get
    End Property

    Public ReadOnly Property ESPECIAL_RALVIRO As Boolean
        Get
            Return Comum.modPUBLICO.ESPECIAL_RALVIRO
        End Get
    End Property

    ''' <summary>
    ''' VB bakes optional defaults into the call site, so a caller that omits Tamanho passes 16
    ''' explicitly, whatever default the Comum version declares.
    ''' </summary>
    Public Function CentralizaTexto(ByVal Texto As String, Optional ByVal Tamanho As Integer = 16) As String
        Return Comum.modPUBLICO.CentralizaTexto(Texto, Tamanho)
    End Function

    Public Sub GeraLog(ByVal SessaoAtual As Comum.Sessao, ByVal Codigo As Integer, ByVal Descricao As String)
        ' The caller's session is forwarded unchanged, so the entry is written under that session.
        Comum.modPUBLICO.GeraLog(SessaoAtual, Codigo, Descricao)
    End Sub

    Public Sub GravaErro(ByVal SessaoAtual As Comum.Sessao, ByVal Erro As Exception)
        Comum.modPUBLICO.GravaErro(SessaoAtual, Erro)
    End Sub

    Public Function HoraSegundos(ByVal Segundos As Integer) As String
        ' HoraSegundos and Segundos only forward their argument and result, so any conversion
        ' between a time text and a count of seconds is decided entirely by the Comum versions.
        Return Comum.modPUBLICO.HoraSegundos(Segundos)
    End Function

    Public Function Segundos(ByVal Hora As String) As Integer
        Return Comum.modPUBLICO.Segundos(Hora)
    End Function

    Public Sub OcultaColuna(ByVal Tabela As DataTable, ByVal Coluna As String)
        ' The same DataTable instance is forwarded, so any change the Comum version makes to it is
        ' visible to the caller.
        Comum.modPUBLICO.OcultaColuna(Tabela, Coluna)
    End Sub

    Public Function RetornaDescricaoValorEnum(ByVal Valor As [Enum]) As String
        ' Taking [Enum] lets any enum value be passed in, boxed.
        Return Comum.modPUBLICO.RetornaDescricaoValorEnum(Valor)
    End Function

    Public Function ServicoRodando(ByVal SessaoAtual As Comum.Sessao) As Boolean
        Return Comum.modPUBLICO.ServicoRodando(SessaoAtual)
    End Function

    Public Function TiraZerosEsquerda(ByVal Texto As String) As String
        Return Comum.modPUBLICO.TiraZerosEsquerda(Texto)
    End Function

    Public Function Tira_Acentos(ByVal Texto As String) As String
        Return Comum.modPUBLICO.Tira_Acentos(Texto)
    End Function
End Module
