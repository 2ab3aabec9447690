Partial Public Class Acessos

    ''' <summary>One row of eventos_acessos. Hora is in seconds since midnight.</summary>
    Public Structure stuACESSO
        Public ID As Integer
        Public PessoaID As Integer
        Public EquipamentoID As Integer
        Public Data As Date
        Public Hora As Integer
        Public TipoAcesso As TiposRegistroAcesso
        Public Descricao As String
        Public Negado As Boolean
        Public Confirmado As Boolean
        Public Periferico As TiposPerifericos
        Public FuncaoEquipID As Integer
        Public NumeroUtilizado As String
    End Structure

    ''' <summary>Period of the access limit of a schedule item (horarios_itens.tipo_limite).</summary>
    Public Enum LimiteAcessos
        Diario = 0
        Semanal = 1
        Mensal = 2
        Dias = 3
    End Enum

End Class
