Partial Public Class HorariosItens

    ''' <summary>A schedule window ("HH:mm" texts) with its minimum interval between accesses, in minutes.</summary>
    Public Structure stuHORARIOITENS
        Public Inicio As String
        Public Fim As String
        Public TMinimoTempo As Integer
        Public TMinimoSentido As TSentidoTempoMinimo
        Public TMinimoForaFaixa As Boolean
    End Structure

    ''' <summary>Direction the minimum interval applies to (horarios_itens.t_minimo_sentido).</summary>
    Public Enum TSentidoTempoMinimo
        QualquerSentido = 0
        EntradaSaida = 1
        SaidaEntrada = 2
    End Enum

End Class
