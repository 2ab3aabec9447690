' Stand-in for a desk Mifare card reader/writer (driver not available here).

''' <summary>
''' The card on the reader is the file mifare.txt beside the program: reading gives the number it
''' holds, writing puts a number in it. Without the file there is no card on the reader.
''' </summary>
Public Class CartoesMifare

    Public Enum TipoAcaoHMifare
        Ler
        Gravar
    End Enum

    Public Enum ErroHMiFare
        SemErro = 0
        SemCartao = 1
    End Enum

    Public Structure stuRETORNO
        Public Erro As ErroHMiFare
        Public Mensagem As String
    End Structure

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Reads the card's number into Numero, or writes Numero to the card.</summary>
    Public Function HMifareLerGravar(ByVal Acao As TipoAcaoHMifare, ByRef Numero As String) As stuRETORNO
        Dim cartao As String = IO.Path.Combine(minhaSESSAO.CaminhoApp, "mifare.txt")
        If Not IO.File.Exists(cartao) Then
            Return New stuRETORNO With {.Erro = ErroHMiFare.SemCartao, .Mensagem = minhaSESSAO.TraduzPalavra("Nenhum cartão na leitora", False, False)}
        End If
        If Acao = TipoAcaoHMifare.Ler Then
            Numero = IO.File.ReadAllText(cartao).Trim
        Else
            IO.File.WriteAllText(cartao, Numero)
        End If
        Return New stuRETORNO With {.Erro = ErroHMiFare.SemErro, .Mensagem = ""}
    End Function

End Class
