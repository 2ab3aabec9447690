''' <summary>The line layout of the access export file (table layout_acesso_pessoal, read by Relatorios.ArquivoExportacaoAcessosPessoal).</summary>
Public Class LayoutAcessoPessoal
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>
    ''' One record line as the export writes it, with sample values: campo 2 sequence, 3 fixed
    ''' text, 4 spaces, 5/6/13 numbers (zero-padded to the value's width), 7/8/11/12 texts
    ''' (padded to the value as a width), 9/10 date and hour (the value is the format).
    ''' </summary>
    Public Function ExemploLayout() As String
        Dim linha As New Text.StringBuilder
        Dim tamanho As Integer
        Using dt As DataTable = Consulta(minhaSESSAO, "select campo, valor from layout_acesso_pessoal where valor is not null order by ordem")
            For Each r As DataRow In dt.Rows
                Dim v As String = r("valor").ToString
                Integer.TryParse(v, tamanho)
                Select Case CInt(r("campo"))
                    Case 2 : linha.Append((1).ToString(v))
                    Case 3 : linha.Append(v)
                    Case 4 : linha.Append(" "c, tamanho)
                    Case 5, 6, 13 : linha.Append("123".PadLeft(v.Length, "0"c))
                    Case 7, 8, 11, 12 : linha.Append(minhaSESSAO.TraduzPalavra("Exemplo").PadRight(tamanho).Substring(0, tamanho))
                    Case 9 : linha.Append(Today.ToString(v))
                    Case 10 : linha.Append(Now.ToString(v))
                End Select
            Next
        End Using
        Return linha.ToString
    End Function
End Class
