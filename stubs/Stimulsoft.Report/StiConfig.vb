' Stand-in for the report engine: its global settings (only the translation file of its windows).

Public Class StiConfig

    Friend Shared ArquivoLocalizacao As String = ""

    ''' <summary>Guarda o arquivo de tradução; as janelas deste substituto não têm textos a traduzir.</summary>
    Public Shared Sub LoadLocalization(arquivo As String)
        ArquivoLocalizacao = arquivo
    End Sub

End Class
