''' <summary>Direction of an access, as stored in eventos_acessos.tipo_acesso.</summary>
Public Enum TiposRegistroAcesso
    Nulo = 0
    Entrada = 1
    Saida = 2
    Liberado = 3

    eTR_ENTRADA = Entrada
    eTR_SAIDA = Saida
End Enum

''' <summary>Reader that took an access, as stored in eventos_acessos.periferico (255 in a filter = all).</summary>
Public Enum TiposPerifericos As Byte
    Nenhum = 0
    TecladoLocal = 1
    Relogio = 2
    Catraca = 3
    Fisico = 4
    LeitorBiometrico = 5
    Virtual = 6
    PontosControle = 16
    Portais = 32
    Renner = 64

    None = Nenhum
End Enum

''' <summary>Kind of line written to the communication log.</summary>
Public Enum TipoPacoteRegistro
    pctComando
    AcionamentoCatraca
    Manual
    Evento
    Registro
    Fila
    ServidorEquipamentos
    ServerOnline
    RegistroSistema
    Enviados
    DadosRecebidos
    Resposta
    Estado
    RegistroOnline
    EstadoComunicacao
    RegistroOffline
    Coment
    Status
    Comm_Check

    eACESSO = Registro
End Enum

''' <summary>Kind of an offline record; 0 is an ordinary access.</summary>
Public Enum TiposEventoRegsOffline
    Registro_Refeitorio = 1
End Enum

''' <summary>Reading type reported by a Topdata Inner.</summary>
Public Enum TipoRegistroOnline
    Normal
    Entrada
    Saida
    Fila
End Enum

''' <summary>Side a Topdata Inner reading came from.</summary>
Public Enum TipoOrigemDados
    Entrada
    Saida
End Enum

Public Enum TipoAcaoBiometria
    Online
End Enum

''' <summary>One record collected from a device's memory.</summary>
Public Structure stuDADOSOFFLINE
    Public EquipamentoID As Integer
    Public EquipamentoCodigo As String
    Public Matricula As String
    Public Data As Date
    Public Hora As String
    Public TipoEvento As TiposEventoRegsOffline
    Public TipoRegistro As TiposRegistroAcesso
    Public TipoPeriferico As TiposPerifericos
    Public Funcao As Integer
    Public Negado As Boolean
    Public Confirmado As Boolean
End Structure

Public Structure DadosRegistroOnline
    Public Matricula As String
    Public DataHora As Date
    Public EhSaida As Boolean
    Public Periferico As TiposPerifericos
End Structure

Public Structure DadosRegistroGiro
    Public Matricula As String
    Public EhSaida As Boolean
End Structure
