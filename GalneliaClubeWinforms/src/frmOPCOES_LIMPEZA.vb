''' <summary>The clean-up of the base (GalneliaClube LimpezaBanco): its settings, a run with its progress, and the cancel.</summary>
Public Class frmOPCOES_LIMPEZA
    ''' <summary>
    ''' WithEvents routes Processo events to mLimpeza_Processo. The object is created in Load, so
    ''' every handler here relies on Load having run.
    ''' </summary>
    Private WithEvents mLimpeza As Clube.LimpezaBanco

    Private Sub frmOPCOES_LIMPEZA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        mLimpeza = New Clube.LimpezaBanco(DLLSessao)

        Dim configs As Clube.LimpezaBanco.stCONFIG = mLimpeza.ReceberConfiguracoes()
        txtDIAS.Text = configs.DesligarPessoasDias.ToString
        txtDIAS_DEBITO.Text = configs.DesligarPessoasDiasDebito.ToString
    End Sub

    ''' <summary>The settings on the screen become the saved ones (the run and the scheduled task read those).</summary>
    Private Sub Salva()
        Dim configs As New Clube.LimpezaBanco.stCONFIG
        ' TryParse leaves 0 on failure, so empty or non-numeric days are saved as 0.
        Integer.TryParse(txtDIAS.Text, configs.DesligarPessoasDias)
        Integer.TryParse(txtDIAS_DEBITO.Text, configs.DesligarPessoasDiasDebito)
        mLimpeza.AlterarConfiguracoes(configs)
    End Sub

    Private Sub btnSALVAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR.Click
        Salva()
        lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Configurações salvas", False, False)
    End Sub

    Private Sub btnEXECUTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXECUTAR.Click
        Dim resultado As String

        ' Saves first so the run reads the values now on screen.
        Salva()
        ' The run is synchronous on the UI thread. Only Cancelar stays enabled, and clicks reach
        ' it through DoEvents in mLimpeza_Processo.
        btnSALVAR.Enabled = False
        btnEXECUTAR.Enabled = False
        btnFECHAR.Enabled = False
        btnCANCELAR.Enabled = True
        lblMENSAGEM.Text = ""

        ' An empty result means success. Any other text is shown as it stands.
        resultado = mLimpeza.ExecutaLimpeza()

        btnSALVAR.Enabled = True
        btnEXECUTAR.Enabled = True
        btnFECHAR.Enabled = True
        btnCANCELAR.Enabled = False
        lblPROCESSO.Text = ""
        lblMENSAGEM.Text = If(resultado = "", DLLSessao.TraduzPalavra("Limpeza concluída com êxito", False, False), resultado)
    End Sub

    ''' <summary>Step 0 announces the total; the screen stays live meanwhile so that Cancelar can be clicked.</summary>
    Private Sub mLimpeza_Processo(ByVal Mensagem As String, ByVal Passo As Integer, ByVal Total As Integer) Handles mLimpeza.Processo
        lblPROCESSO.Text = DLLSessao.TraduzPalavra(Mensagem, False, False) & " " & Passo & "/" & Total
        ' Max keeps Maximum at least 1 when Total is 0. Min keeps Value within range, so Passo 5
        ' with Total 3 fills the bar at 3.
        pgbPROCESSO.Maximum = Math.Max(Total, 1)
        pgbPROCESSO.Value = Math.Min(Passo, pgbPROCESSO.Maximum)
        ' Handles pending clicks and repaints, so the progress text shows and Cancelar can be
        ' pressed.
        Application.DoEvents()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        ' This only asks the run to stop. The buttons come back when ExecutaLimpeza returns in
        ' btnEXECUTAR_Click.
        mLimpeza.Cancelar()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
