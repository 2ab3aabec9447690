''' <summary>
''' The import of people from a text file (GalneliaClube ImportacaoPessoas). The file named here is also the
''' one the scheduled task imports (config ImpPesArquivo).
''' </summary>
Public Class frmIMPORTAR_PESSOAS

    Private Sub frmIMPORTAR_PESSOAS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        ' Starts from the path saved last, the same setting that btnIMPORTAR_Click writes.
        txtARQUIVO.Text = DLLSessao.LerConfig("ImpPesArquivo")
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Using dialogo As New OpenFileDialog
            ' The filter pairs a label with a pattern: text files first, then all files.
            dialogo.Filter = "*.txt|*.txt|*.*|*.*"
            If dialogo.ShowDialog(Me) = DialogResult.OK Then txtARQUIVO.Text = dialogo.FileName
        End Using
    End Sub

    Private Sub btnIMPORTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMPORTAR.Click
        Dim resposta As Clube.ImportacaoPessoas.stuRESPOSTA_IMPORTACAO

        ' The path is saved before the import runs, so it is kept even when the file turns out to
        ' be missing or unreadable.
        DLLSessao.SalvarConfig("ImpPesArquivo", txtARQUIVO.Text)
        ' The import runs on this thread, and the wait cursor marks the blocking call.
        Me.Cursor = Cursors.WaitCursor
        resposta = New Clube.ImportacaoPessoas(DLLSessao).ImportarArquivo(txtARQUIVO.Text)
        Me.Cursor = Cursors.Default

        ' Only these three answers change the label; any other answer leaves the previous message
        ' in place.
        Select Case resposta.Resposta
            Case Clube.ImportacaoPessoas.TipoResposta.ArquivoImportacaoNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Arquivo de importação não encontrado", False, False)
            Case Clube.ImportacaoPessoas.TipoResposta.ErroAbrirArquivo
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Erro ao abrir arquivo de importação. Verifique se o usuário tem permissão de leitura ou se o arquivo está sendo usado por outro usuário.", False, False)
            Case Clube.ImportacaoPessoas.TipoResposta.Ok
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Arquivo importado com êxito", False, False) & ": " & resposta.Importadas & " " & DLLSessao.TraduzPalavra("pessoas", False, False)
                ' Rejected lines are mentioned only when there are some. For example, 40 imported
                ' and 2 rejected reads "...: 40 pessoas, 2 linhas recusadas...".
                If resposta.Recusadas > 0 Then
                    lblMENSAGEM.Text &= ", " & resposta.Recusadas & " " & DLLSessao.TraduzPalavra("linhas recusadas (ver o log de erros)", False, False)
                End If
        End Select
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
