Partial Public Class LiberacoesManuais

    Public Structure DadosLiberacoesManuais
        Public Data As Date
        ''' <summary>
        ''' Hora is a full Date of its own, kept apart from Data.
        ''' </summary>
        Public Hora As Date
        Public UsuarioId As Integer
        Public EquipamentoId As Integer
        ''' <summary>
        ''' Unset, this reads as Unica, since that member is 0.
        ''' </summary>
        Public TipoLiberacao As TipoLiberacao
    End Structure

    ''' <summary>Kind of manual release, as stored in liberacoes_manuais.tipo_liberacao.</summary>
    Public Enum TipoLiberacao
        Unica = 0
        Continua = 1
        Cancelamento = 2

        ''' <summary>
        ''' Aliases with the same values 0, 1 and 2; either name stores the same number in
        ''' tipo_liberacao.
        ''' </summary>
        UMA_LIBERACAO = Unica
        LIBERACAO_CONTINUA = Continua
        CANCELAMENTO_CONTINUA = Cancelamento
    End Enum

End Class
