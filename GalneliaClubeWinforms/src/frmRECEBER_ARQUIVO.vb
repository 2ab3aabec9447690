''' <summary>
''' Receives a punch file (GalneliaClube ArquivoImportacao) into the accesses. Renomear keeps the file under a
''' new name instead of deleting it; the scheduled task reads that choice too (config ImpRegRenomear).
''' </summary>
Public Class frmRECEBER_ARQUIVO

    Private Sub frmRECEBER_ARQUIVO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim renomear As Boolean
        DLLSessao.TraduzTela(Me)
        ' Boolean.TryParse leaves renomear False when the setting is missing or is not a
        ' true/false text, so the box then starts unchecked.
        Boolean.TryParse(DLLSessao.LerConfig("ImpRegRenomear"), renomear)
        chkRENOMEAR.Checked = renomear
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Using dialogo As New OpenFileDialog
            dialogo.Filter = "*.txt|*.txt|*.*|*.*"
            ' The folder is joined by plain concatenation, so CaminhoApp must already end with a
            ' path separator, as in the other paths built from it.
            dialogo.InitialDirectory = DLLSessao.CaminhoApp & "batidas"
            If dialogo.ShowDialog(Me) = DialogResult.OK Then txtARQUIVO.Text = dialogo.FileName
        End Using
    End Sub

    Private Sub btnRECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECEBER.Click
        Dim resposta As Clube.ArquivoImportacao.stuRESPOSTA_IMPORTACAO

        ' The choice is stored before importing, so it is kept even when the import below reports
        ' an error.
        DLLSessao.SalvarConfig("ImpRegRenomear", chkRENOMEAR.Checked.ToString)
        Me.Cursor = Cursors.WaitCursor
        ' The import runs on the UI thread, so the window does not respond until ImportarArquivo
        ' returns.
        resposta = New Clube.ArquivoImportacao(DLLSessao).ImportarArquivo(txtARQUIVO.Text, chkRENOMEAR.Checked)
        Me.Cursor = Cursors.Default

        ' A result not listed in these cases leaves lblMENSAGEM unchanged, still showing the
        ' previous message.
        Select Case resposta.Resposta
            Case Clube.ArquivoImportacao.TipoResposta.Ok
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Registros importados", False, False) & ": " & resposta.Registros
            Case Clube.ArquivoImportacao.TipoResposta.ArquivoImportacaoNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Arquivo de importação não encontrado", False, False)
            Case Clube.ArquivoImportacao.TipoResposta.ErroAbrirArquivo
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Erro ao abrir arquivo de importação", False, False) & ". " & DLLSessao.TraduzPalavra("Verifique se o usuário tem permissão de leitura", False, False) & " " & DLLSessao.TraduzPalavra("ou se o arquivo está sendo usado por outro usuário", False, False)
            Case Clube.ArquivoImportacao.TipoResposta.FicheiroSemConfiguracao
                ' The layout shown is one record per line with five semicolon-separated fields,
                ' for example a registration number, a date, a time, entrada or saida, and an
                ' equipment code.
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Nenhuma linha do arquivo segue o layout", False, False) & ": " & DLLSessao.TraduzPalavra("matrícula;dd/MM/aaaa;HH:mm:ss;entrada|saida;código do equipamento", False, False)
            Case Clube.ArquivoImportacao.TipoResposta.SemEquipamentosCadastrados
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("O cadastro de equipamentos está vazio", False, False) & ". " & DLLSessao.TraduzPalavra("É necessário cadastrar equipamentos antes de importar os dados", False, False)
        End Select
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
