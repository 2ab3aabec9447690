''' <summary>A copy of the database (Sessao.ExecutaBackup) into the file the user picks.</summary>
Public Class frmBACKUP

    Private Sub frmBACKUP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        ' Proposes a file in the application folder, named with today's date as eight digits, year
        ' then month then day.
        txtARQUIVO.Text = DLLSessao.CaminhoApp & "Backup_" & Today.ToString("yyyyMMdd") & ".backup"
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Using dialogo As New SaveFileDialog
            ' The second filter entry uses *.* as both label and pattern, so any extension can be
            ' picked.
            dialogo.Filter = "Backup (*.backup)|*.backup|*.*|*.*"
            dialogo.FileName = txtARQUIVO.Text
            If dialogo.ShowDialog(Me) = DialogResult.OK Then txtARQUIVO.Text = dialogo.FileName
        End Using
    End Sub

    Private Sub btnEXECUTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXECUTAR.Click
        Dim resultado As String

        ' A blank or all-space name stops here with a message, before any backup call.
        If txtARQUIVO.Text.Trim = "" Then
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Informe o arquivo", False, False)
            Exit Sub
        End If

        ' ExecutaBackup runs on the UI thread, so the form does not respond until it returns; the
        ' wait cursor shows this.
        Me.Cursor = Cursors.WaitCursor
        resultado = DLLSessao.ExecutaBackup(txtARQUIVO.Text.Trim)
        Me.Cursor = Cursors.Default

        ' An empty string from ExecutaBackup means success; any other text is added to the error
        ' message.
        If resultado = "" Then
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Backup gerado com êxito", False, False)
        Else
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Erro ao gerar backup", False, False) & ": " & resultado
        End If
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
