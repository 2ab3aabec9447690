''' <summary>
''' The payables expected or due in a period (Relatorios.DtContasPagar).
''' </summary>
Public Class frmREL_CONTAS_PAGAR

    Private Sub frmREL_CONTAS_PAGAR_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheEmpresas(cboEMPRESA)
        EncheCombo(cboPESSOA, "pessoas", "nome")
        For Each combo In {cboTIPO_DATA, cboSTATUS, cboORDEM}
            combo.SelectedIndex = 0
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtContasPagar(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboEMPRESA), Valor(cboPESSOA), cboTIPO_DATA.SelectedIndex,
                                                               cboSTATUS.SelectedIndex, cboORDEM.SelectedIndex, chkAGRUPADO.Checked, chkDECRESCENTE.Checked)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
