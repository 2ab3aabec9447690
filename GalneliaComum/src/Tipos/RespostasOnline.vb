Imports System.Runtime.Serialization

''' <summary>
''' Answer of the online server to an access. ProcessaAcessoOnline ends with NaoAutorizado, Entrada or
''' Saida, and the device mappings (Henry 7x, Proveu, urn) read those same values under their own names.
''' </summary>
Public Enum TiposRespostaOnline
    NaoAutorizado = 0
    Autorizado = 1
    Entrada = 2
    Saida = 3
    LiberacaoParcial = 4
    LiberadoComRelogioBloqueado = 5
    SemResposta = 6
    Rejeicao = 7
    Tente_Novamente = 8
    Dependencia_nao_permitida = 9

    Negado = NaoAutorizado
    Negar = NaoAutorizado
    NaoLiberado = NaoAutorizado
    NaoLibera = NaoAutorizado
    Nenhum = NaoAutorizado
    Liberado = Autorizado
    Liberar = Autorizado
    LiberadoComRelogio = Entrada
    Liberacao = Entrada
    LiberadoSemRelogio = Saida
    LiberarAutomatico = Saida
End Enum

''' <summary>Why an access was denied. Nenhum (0) is the value of every answer that was not denied.</summary>
Public Enum TipoAcessoNegado
    Nenhum = 0
    AcessoRestrito
    AguardarRevista
    AmbienteLotado
    BloquearNIdComNProv
    ConsultaFinanceira
    EntradaNegada
    EquipamentoNaoExiste
    ForaHorario
    ForaRota
    ForaValidade
    LimiteAcessoExcedido
    MatriculaNaoEncontrado
    NProvisorioBloqueado
    PessoaBloqueada
    PessoaDesligada
    SaidaNegada
    SenhaIncorreta
    TempoEsgotado
    TempoMinimoCurto
End Enum

<DataContract>
Public Structure stuRESPOSTA_ONLINE
    <DataMember> Public Liberacao As TiposRespostaOnline
    <DataMember> Public Mensagem As String
    <DataMember> Public TempoMensagem As Byte
    <DataMember> Public TipoAcessoNegado As TipoAcessoNegado
    <DataMember> Public SemDigital As Boolean
    <DataMember> Public EhVisitante As Boolean
End Structure

<DataContract>
Public Structure stuRESPOSTA_OFFLINE
    <DataMember> Public ErroComunicacao As Boolean
    <DataMember> Public MensagemErro As String
    <DataMember> Public RegistrosProcessados As Integer
End Structure

<DataContract>
Public Structure stuACESSO_SUPREMA
    <DataMember> Public EquipamentoID As Integer
    <DataMember> Public Saida As Boolean
    <DataMember> Public Template As Byte()
End Structure

<DataContract>
Public Structure stuRESPOSTA_ACESSO_SUPREMA
    <DataMember> Public DataHora As Date
    <DataMember> Public Negado As Boolean
    <DataMember> Public PessoaID As Integer
    <DataMember> Public Resposta As String
End Structure
