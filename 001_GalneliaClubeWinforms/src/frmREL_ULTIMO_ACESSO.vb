''' <summary>
''' Each person's last access, optionally only those older or newer than some days, hours or
''' minutes (Relatorios.RelatorioUltimoAcesso).
''' </summary>
Public Class frmREL_ULTIMO_ACESSO

    Private Sub frmREL_ULTIMO_ACESSO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheEmpresas(cboEMPRESA)
        EncheClassificacoes(cboCLASSIFICACAO)
        EncheFiltros({lblFILTRO1, lblFILTRO2, lblFILTRO3, lblFILTRO4, lblFILTRO5}, {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5})
        cboOPERADOR.SelectedIndex = 0
        cboUNIDADE.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' A blank amount lists every last access.
        Dim quantidade As Integer? = Nothing
        If IsNumeric(txtQUANTIDADE.Text) Then quantidade = CInt(txtQUANTIDADE.Text)

        Dim rel = New Clube.Relatorios(DLLSessao).RelatorioUltimoAcesso(Valor(cboEMPRESA), Valor(cboCLASSIFICACAO),
                                                                       Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5),
                                                                       chkSEM_ACESSO.Checked, cboOPERADOR.SelectedIndex, quantidade, cboUNIDADE.SelectedIndex)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
