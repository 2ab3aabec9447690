Partial Public Class RelatoriosPersonalizados

    Public Enum ResultadoGravacaoRelatorioPersonalizado
        _0_OK = 0
        _1_PREENCHA_NOME = 1
        _2_NOME_INVALIDO = 2
        _3_NOME_EXISTENTE = 3
        _4_PREENCHA_SQL = 4
        _5_PREENCHA_LAYOUT = 5
        _6_REGISTRO_NAO_ENCONTRADO = 6
    End Enum

    ''' <summary>A row of rel_personalizados; ID 0 until it is saved.</summary>
    Public Class DadosRelatorioPersonalizado
        Public Property ID As Integer
        Public Property Nome As String = ""
        Public Property DadosSql As DadosSql
        ''' <summary>The report layout file (.mrt).</summary>
        Public Property ArquivoMrt As String = ""
    End Class

End Class
