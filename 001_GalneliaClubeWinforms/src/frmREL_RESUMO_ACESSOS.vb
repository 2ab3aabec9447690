''' <summary>
''' Per person, the accesses of a period and the time spent inside, and who did not come
''' (Relatorios.DtRelResumoDeAcessos).
''' </summary>
Public Class frmREL_RESUMO_ACESSOS

    Private Sub frmREL_RESUMO_ACESSOS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheClassificacoes(cboCLASSIFICACAO)
        EncheEmpresas(cboEMPRESA)
        For Each combo In {cboSITUACAO, cboSITUACAO_FINANCEIRA, cboMOSTRAR}
            combo.SelectedIndex = 0
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim inicio, fim As Date
        If Not LePeriodoOpcional(mskDATA_INI, mskDATA_FIM, inicio, fim) Then Exit Sub

        ' The report adds every person's time to this total.
        Dim tempoGeral As Long = 0
        Dim rel = New Clube.Relatorios(DLLSessao).DtRelResumoDeAcessos(inicio, fim, Valor(cboCLASSIFICACAO), Valor(cboEMPRESA),
                                                                      CInt(Val(txtLIMITE_ACESSOS.Text)), CInt(Val(txtLIMITE_TEMPO.Text)), tempoGeral,
                                                                      cboMOSTRAR.SelectedIndex, chkBATIDAS_IMPARES.Checked,
                                                                      cboSITUACAO.SelectedIndex - 1, cboSITUACAO_FINANCEIRA.SelectedIndex)
        MostraRelatorio(Me.Text, rel.DT, If(inicio = Nothing, "", TextoPeriodo(mskDATA_INI.Text, mskDATA_FIM.Text)), rel.Logo,
                        "TempoGeral", Comum.modPUBLICO.HoraSegundos(tempoGeral))
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
