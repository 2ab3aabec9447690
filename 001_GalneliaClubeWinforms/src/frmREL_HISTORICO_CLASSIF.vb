''' <summary>
''' The classifications the people had in a period, by the start or the end of each
''' (Relatorios.DtRelHistoricoClassificacao).
''' </summary>
Public Class frmREL_HISTORICO_CLASSIF

    Private Sub frmREL_HISTORICO_CLASSIF_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheCombo(cboPESSOA, "pessoas", "nome")
        EncheClassificacoes(cboCLASSIFICACAO)
        cboTIPO_DATA.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelHistoricoClassificacao(cboTIPO_DATA.SelectedIndex, CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text),
                                                                             ValorOuNada(cboPESSOA), cboPESSOA.Text, Valor(cboCLASSIFICACAO), cboCLASSIFICACAO.Text)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
