''' <summary>
''' The cheques received for the receivables due or paid in a period (Relatorios.DtRelCheques).
''' </summary>
Public Class frmREL_CHEQUES

    Private Sub frmREL_CHEQUES_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheCombo(cboPESSOA, "pessoas", "nome")
        EncheCombo(cboBANCO, "bancos", "descricao", , "Todos")
        cboTIPO_DATA.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The report needs at least one filter: the period is always given.
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub
        Dim bomParaIni, bomParaFim As Date
        If Not LePeriodoOpcional(mskBOM_PARA_INI, mskBOM_PARA_FIM, bomParaIni, bomParaFim) Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelCheques(cboTIPO_DATA.SelectedIndex, CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboPESSOA),
                                                              Valor(cboBANCO), txtN_CHEQUE.Text.Trim, bomParaIni, bomParaFim)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
