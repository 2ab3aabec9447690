''' <summary>
''' The accesses of a period counted per day and classification, or per hour of the day
''' (Relatorios.DtEstatisticaDiaClassif, DtEstatisticaMaiorMovimento).
''' </summary>
Public Class frmESTATISTICAS

    Private Sub frmESTATISTICAS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheEquipamentos(cboEQUIPAMENTO)
        EncheEmpresas(cboEMPRESA)
        EncheClassificacoes(cboCLASSIFICACAO)
        EncheFiltros({lblFILTRO1, lblFILTRO2, lblFILTRO3, lblFILTRO4, lblFILTRO5}, {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5})
        cboTIPO.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim rel As Clube.Relatorios.stuRELATORIO

        If cboTIPO.SelectedIndex = 0 Then
            rel = relatorio.DtEstatisticaDiaClassif(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboEQUIPAMENTO), Valor(cboEMPRESA), Valor(cboCLASSIFICACAO),
                                                    Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5))
        Else
            rel = relatorio.DtEstatisticaMaiorMovimento(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboEQUIPAMENTO), Valor(cboEMPRESA), Valor(cboCLASSIFICACAO),
                                                        Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5))
        End If

        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.DT, TextoPeriodo(mskDATA_INI.Text, mskDATA_FIM.Text), rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
