''' <summary>
''' The extra blocks due, starting or ending in a period; the report fills the template itself
''' (Relatorios.DtRelBloqueiosExtras).
''' </summary>
Public Class frmREL_BLOQUEIOS_EXTRAS

    Private Sub frmREL_BLOQUEIOS_EXTRAS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheClassificacoes(cboCLASSIFICACAO)
        EncheCombo(cboPESSOA, "pessoas", "nome")
        EncheCombo(cboTURMA, "turmas", "nome")
        cboTIPO_DATA.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub

        Using nRelatorio As New Stimulsoft.Report.StiReport
            Call New Clube.Relatorios(DLLSessao).DtRelBloqueiosExtras(cboTIPO_DATA.SelectedIndex, CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text),
                                                                      cboCLASSIFICACAO.Text, Valor(cboCLASSIFICACAO), cboPESSOA.Text, Valor(cboPESSOA),
                                                                      nRelatorio, Valor(cboTURMA))
            Exibe(nRelatorio, Me.Text, Nothing)
        End Using
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
