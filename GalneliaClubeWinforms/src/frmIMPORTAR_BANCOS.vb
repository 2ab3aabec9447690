''' <summary>
''' The import of companies, departments and people from another base (GalneliaClube ImportarBancos): where
''' that base is, the run with its progress, and the cancel.
''' </summary>
Public Class frmIMPORTAR_BANCOS
    Private WithEvents mImportar As Clube.ImportarBancos
    ' The kinds ImportarPontoGalnelia4 opens, in the order of cboTIPO.
    Private ReadOnly mTipos() As Comum.TiposBancoDeDados = {Comum.TiposBancoDeDados.Access, Comum.TiposBancoDeDados.SqlServer,
                                                            Comum.TiposBancoDeDados.Oracle, Comum.TiposBancoDeDados.VirtuousOracle}

    Private Sub frmIMPORTAR_BANCOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        cboTIPO.Items.AddRange({"Access", "SQL Server", "Oracle", "Virtuous Oracle"})
        cboTIPO.SelectedIndex = 0
    End Sub

    Private Sub btnIMPORTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMPORTAR.Click
        Dim resultado As String

        mImportar = New Clube.ImportarBancos(DLLSessao)
        mImportar.BancoExterno = mTipos(cboTIPO.SelectedIndex)
        mImportar.Servidor = txtSERVIDOR.Text
        mImportar.NomeBanco = txtBANCO.Text
        mImportar.Usuario = txtUSUARIO.Text
        mImportar.Senha = txtSENHA.Text

        btnIMPORTAR.Enabled = False
        btnFECHAR.Enabled = False
        btnCANCELAR.Enabled = True
        lblMENSAGEM.Text = ""

        resultado = mImportar.ImportarPontoGalnelia4()

        btnIMPORTAR.Enabled = True
        btnFECHAR.Enabled = True
        btnCANCELAR.Enabled = False
        lblMENSAGEM.Text = If(resultado = "", DLLSessao.TraduzPalavra("Importação concluída com êxito", False, False), resultado)
    End Sub

    ''' <summary>The screen stays live during the import so that Cancelar can be clicked.</summary>
    Private Sub mImportar_Progresso(ByVal Mensagem As String, ByVal Passo As Integer, ByVal Total As Integer) Handles mImportar.Progresso
        lblPROCESSO.Text = Mensagem & " " & Passo & "/" & Total
        pgbPROCESSO.Maximum = Math.Max(Total, 1)
        pgbPROCESSO.Value = Math.Min(Passo, pgbPROCESSO.Maximum)
        Application.DoEvents()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        mImportar.CancelarProcesso()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
