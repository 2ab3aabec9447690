Imports System.IO
Imports System.Net
Imports System.Threading

''' <summary>
''' The transfers of the task service: the update file from an http:// or ftp:// address
''' (IniciaDownload) and the backup file to an FTP folder (IniciaUpload), each on a thread of its
''' own; the end is told by TerminouTodoDownload / TerminouTodoUpload, the fault behind ErroExecutar
''' by UltimoErro.
''' </summary>
Partial Public Class Download
    Public Event TerminouTodoDownload(ByVal e As RespostaDownloadArquivo)
    Public Event TerminouTodoUpload(ByVal e As RespostaUploadArquivo)

    ''' <summary>The login on the server for the transfers that follow.</summary>
    Public InformaCredenciais As NetworkCredential

    Private mUltimoErro As Exception

    Public ReadOnly Property UltimoErro As Exception
        Get
            Return mUltimoErro
        End Get
    End Property

    ''' <summary>Endereco into Destino; a file already at Destino is this version, downloaded before.</summary>
    Public Sub IniciaDownload(ByVal Endereco As String, ByVal Destino As String)
        Inicia(Sub() RaiseEvent TerminouTodoDownload(Baixa(Endereco, Destino)))
    End Sub

    ''' <summary>
    ''' The local file Arquivo to the FTP address Destino (the service's folder and the file name).
    ''' A name already there is written over or the file gets the date and time in its name
    ''' (AcaoArquivoExiste); when the server has no space left the oldest files of the folder are
    ''' deleted one by one until it fits, or it stops (AcaoSemEspaco). ServicoId names the maker's
    ''' service the folder belongs to; only its server uses it.
    ''' </summary>
    Public Sub IniciaUpload(ByVal Destino As String, ByVal Arquivo As String, ByVal ServicoId As Integer,
                            ByVal AcaoSemEspaco As TipoAcaoLmiteEsgotado, ByVal AcaoArquivoExiste As TipoAcaoArquivoExiste)
        Inicia(Sub() RaiseEvent TerminouTodoUpload(Envia(Destino, Arquivo, AcaoSemEspaco, AcaoArquivoExiste)))
    End Sub

    Private Sub Inicia(ByVal Transferencia As ThreadStart)
        Dim t As New Thread(Transferencia)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Function Baixa(ByVal Endereco As String, ByVal Destino As String) As RespostaDownloadArquivo
        If File.Exists(Destino) Then Return RespostaDownloadArquivo.ArquivoJaBaixado
        Try
            Using cliente As New WebClient With {.Credentials = InformaCredenciais}
                cliente.DownloadFile(Endereco, Destino & ".tmp")
            End Using
            File.Move(Destino & ".tmp", Destino)
            Return RespostaDownloadArquivo.Ok
        Catch ex As WebException When FalhaConexao(ex)
            Return RespostaDownloadArquivo.FalhaConectarServidor
        Catch ex As Exception
            mUltimoErro = ex
            Return RespostaDownloadArquivo.ErroExecutar
        End Try
    End Function

    Private Function Envia(ByVal Destino As String, ByVal Arquivo As String, ByVal AcaoSemEspaco As TipoAcaoLmiteEsgotado,
                           ByVal AcaoArquivoExiste As TipoAcaoArquivoExiste) As RespostaUploadArquivo
        If Not File.Exists(Arquivo) OrElse New FileInfo(Arquivo).Length = 0 Then Return RespostaUploadArquivo.ArquivoLocalInvalido
        Try
            Dim pasta As String = Destino.Substring(0, Destino.LastIndexOf("/"c) + 1)
            Dim nomes As New List(Of String)
            Using resposta As WebResponse = Pedido(pasta, WebRequestMethods.Ftp.ListDirectory).GetResponse(), leitor As New StreamReader(resposta.GetResponseStream())
                nomes.AddRange(leitor.ReadToEnd().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(n) Path.GetFileName(n)))
            End Using
            If AcaoArquivoExiste = TipoAcaoArquivoExiste.Renomear AndAlso nomes.Contains(Path.GetFileName(Destino)) Then
                Destino = pasta & Path.GetFileNameWithoutExtension(Destino) & "_" & Now.ToString("yyyyMMddHHmmss") & Path.GetExtension(Destino)
            End If

            Dim antigos As Queue(Of String) = Nothing
            Do
                Try
                    Dim pedidoEnvio As FtpWebRequest = Pedido(Destino, WebRequestMethods.Ftp.UploadFile)
                    Using origem As FileStream = File.OpenRead(Arquivo), saida As Stream = pedidoEnvio.GetRequestStream()
                        origem.CopyTo(saida)
                    End Using
                    pedidoEnvio.GetResponse().Close()
                    Return RespostaUploadArquivo.Ok
                Catch ex As WebException When SemEspaco(ex)
                    If AcaoSemEspaco = TipoAcaoLmiteEsgotado.Cancelar Then Return RespostaUploadArquivo.LimiteEsgotado
                    Try
                        If antigos Is Nothing Then antigos = New Queue(Of String)(nomes.OrderBy(Function(n) Data(pasta & n)))
                        If antigos.Count = 0 Then Return RespostaUploadArquivo.LimiteEsgotado
                        Pedido(pasta & antigos.Dequeue(), WebRequestMethods.Ftp.DeleteFile).GetResponse().Close()
                    Catch exApagar As Exception
                        mUltimoErro = exApagar
                        Return RespostaUploadArquivo.FalhaApagarArquivosAntigos
                    End Try
                End Try
            Loop
        Catch ex As WebException When FalhaConexao(ex)
            Return RespostaUploadArquivo.FalhaConectarServidor
        Catch ex As Exception
            mUltimoErro = ex
            Return RespostaUploadArquivo.ErroExecutar
        End Try
    End Function

    Private Function Pedido(ByVal Endereco As String, ByVal Metodo As String) As FtpWebRequest
        Dim p As FtpWebRequest = CType(WebRequest.Create(Endereco), FtpWebRequest)
        p.Method = Metodo
        p.Credentials = InformaCredenciais
        Return p
    End Function

    Private Function Data(ByVal Endereco As String) As Date
        Using resposta As FtpWebResponse = CType(Pedido(Endereco, WebRequestMethods.Ftp.GetDateTimestamp).GetResponse(), FtpWebResponse)
            Return resposta.LastModified
        End Using
    End Function

    Private Shared Function FalhaConexao(ByVal ex As WebException) As Boolean
        If ex.Status = WebExceptionStatus.ProtocolError AndAlso TypeOf ex.Response Is FtpWebResponse Then
            Return CType(ex.Response, FtpWebResponse).StatusCode = FtpStatusCode.NotLoggedIn
        End If
        Return ex.Status = WebExceptionStatus.ConnectFailure OrElse ex.Status = WebExceptionStatus.NameResolutionFailure OrElse ex.Status = WebExceptionStatus.Timeout
    End Function

    Private Shared Function SemEspaco(ByVal ex As WebException) As Boolean
        Dim resposta As FtpWebResponse = TryCast(ex.Response, FtpWebResponse)
        Return resposta IsNot Nothing AndAlso (resposta.StatusCode = FtpStatusCode.ActionNotTakenInsufficientSpace OrElse resposta.StatusCode = FtpStatusCode.FileActionAborted)
    End Function
End Class
