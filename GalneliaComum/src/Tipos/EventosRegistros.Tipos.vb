Partial Public Class EventosRegistros

    ''' <summary>One row of eventos_registros. Hora is in seconds since midnight.</summary>
    Public Structure stuREGISTRO
        Public PessoaID As Integer
        Public NIdentificador As String
        Public EquipamentoID As Integer
        Public Data As Date
        Public Hora As Integer
    End Structure

End Class
