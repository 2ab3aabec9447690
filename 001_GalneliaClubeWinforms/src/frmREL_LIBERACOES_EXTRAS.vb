''' <summary>
''' The extra releases starting or ending in a period (or all of them when it is left blank)
''' (Relatorios.DtRelLiberacoesExtras).
''' </summary>
Public Class frmREL_LIBERACOES_EXTRAS

    Private Sub frmREL_LIBERACOES_EXTRAS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheClassificacoes(cboCLASSIFICACAO)
        EncheCombo(cboPESSOA, "pessoas", "nome")
        EncheCombo(cboTURMA, "turmas", "nome")
        cboTIPO_DATA.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim inicio, fim As Date
        If Not LePeriodoOpcional(mskDATA_INI, mskDATA_FIM, inicio, fim) Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelLiberacoesExtras(inicio, fim, cboTIPO_DATA.SelectedIndex, Valor(cboCLASSIFICACAO), Valor(cboPESSOA), Valor(cboTURMA))
        MostraRelatorio(Me.Text, rel.DT, If(inicio = Nothing, "", TextoPeriodo(mskDATA_INI.Text, mskDATA_FIM.Text)), rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
