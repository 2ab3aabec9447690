Partial Public Class Equipamentos

    ''' <summary>One row of equipamentos. Tipo is the model code, Config the model's own settings text.</summary>
    Public Structure stuEQUIPAMENTO
        Public ID As Integer
        Public Codigo As String
        Public Descricao As String
        Public Tipo As Integer
        Public VersaoEpron As Integer
        Public IP As String
        Public Config As String
        Public Online As Boolean
        Public ComunicarServidor As Boolean
        Public Catraca As Boolean
        Public ControladorID As Integer
        Public AmbienteID As Integer
        Public TempoMsg As Byte
        Public ControlarGiro As Boolean
        Public ControlarUrna As Boolean
        Public LadoAutomatico As Boolean
        Public DesativarVisitantes As Boolean
        Public IgnorarRegistro As Integer
        Public RevistaAcessos As Integer
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
        Public ProcessoConectadoID As Integer
        Public ProcessoDesconectadoID As Integer
    End Structure

    ''' <summary>Model codes (equipamentos.tipo) the access rules single out.</summary>
    Public Enum TiposEquipamento
        Catraca = 1
        LeitoraCartaoDeProxChrono = 2
        LeitorControleCarga = 6
        eEQUIP_SCANNER_V4 = 15
    End Enum

    ''' <summary>Direction whose records an equipment drops (equipamentos.ignorar_registro; 0 keeps both).</summary>
    Public Enum TiposIgnorarRegistro
        Entrada = 1
        Saida = 2
    End Enum

End Class
