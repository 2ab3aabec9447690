''' <summary>Who created and last changed a record, and when.</summary>
Public Structure ControleDeRegistro
    Public CriacaoIDUsuario As Integer
    Public CriacaoData As Date
    Public AlteracaoIDUsuario As Integer
    Public AlteracaoData As Date
End Structure

''' <summary>Kind of an event in eventos_registros.tipo.</summary>
Public Enum Eventos_Tipos
    UrgenciaMedicamentos = 1
End Enum

''' <summary>Date a receivables report filters on.</summary>
Public Enum TpData
    vencimento_conta = 0
    pagto_data = 1
End Enum
