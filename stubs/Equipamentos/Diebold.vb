' Stand-in for a ticket printer (driver not available here): what it prints goes to impressora.txt beside the program.

''' <summary>Each ticket is appended to the file as text, one printed line per line of the file.</summary>
Public Class Diebold

    Public Enum TComunicacao
        Impressora
    End Enum

    Public Enum TEstiloFonte
        Normal
        Inverso
    End Enum

    Public Enum TLogCamada
        Todos
    End Enum

    Private minhaSESSAO As Sessao
    Private mImpressora As IO.StreamWriter

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Sub DesativarLog(ByVal Camada As TLogCamada)
        ' This printer keeps no log.
    End Sub

    ''' <summary>Opens the printer; returns the error text, or "" when it is ready.</summary>
    Public Function AbrirComunicacao(ByVal Tipo As TComunicacao, ByVal Porta As Integer) As String
        Try
            mImpressora = New IO.StreamWriter(IO.Path.Combine(minhaSESSAO.CaminhoApp, "impressora.txt"), True)
            Return ""
        Catch ex As Exception
            Return minhaSESSAO.TraduzPalavra("Não foi possível abrir a impressora", False, False) & ": " & ex.Message
        End Try
    End Function

    Public Sub ConfigurarTimeout(ByVal Leitura As Integer, ByVal Escrita As Integer)
        ' Writing to the file does not wait.
    End Sub

    Public Sub IniciaImpressao()
    End Sub

    ''' <summary>Prints the text; the style (inverse video) does not show in the file.</summary>
    Public Sub Escrever(ByVal Texto As String, ByVal Estilo As TEstiloFonte)
        mImpressora.Write(Texto)
    End Sub

    Public Sub NovaLinha()
        mImpressora.WriteLine()
    End Sub

    Public Sub FinalizaImpressao()
        mImpressora.Flush()
    End Sub

    Public Sub FecharDispositivo()
        mImpressora.Close()
    End Sub

End Class
