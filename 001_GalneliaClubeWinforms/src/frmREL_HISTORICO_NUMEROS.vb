''' <summary>
''' The numbers the people used in a period, by the start or the end of each use
''' (Relatorios.DtRelNumerosUtilizados).
''' </summary>
Public Class frmREL_HISTORICO_NUMEROS

    Private Sub frmREL_HISTORICO_NUMEROS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheCombo(cboPESSOA, "pessoas", "nome")
        cboTIPO_DATA.SelectedIndex = 0
        cboTIPO_NUMERO.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelNumerosUtilizados(cboTIPO_DATA.SelectedIndex, cboTIPO_NUMERO.SelectedIndex, CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text),
                                                                        ValorOuNada(cboPESSOA), cboPESSOA.Text, txtNUMERO.Text, chkDESLIGADAS.Checked)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
