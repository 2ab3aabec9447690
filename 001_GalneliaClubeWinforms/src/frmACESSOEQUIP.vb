''' <summary>
''' The confirmed accesses of a period, by device (Relatorios.DtAcessosEquipamentos).
''' </summary>
Public Class frmACESSOEQUIP

    Private Sub frmACESSOEQUIP_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheEquipamentos(cboEQUIPAMENTO)
        EncheEmpresas(cboEMPRESA)
        EncheClassificacoes(cboCLASSIFICACAO)
        EncheFiltros({lblFILTRO1, lblFILTRO2, lblFILTRO3, lblFILTRO4, lblFILTRO5}, {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5})
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtAcessosEquipamentos(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboEQUIPAMENTO),
                                                                       Valor(cboEMPRESA), Valor(cboCLASSIFICACAO), chkSOMENTE_LIBERADOS.Checked, chkAGRUPAR.Checked,
                                                                       Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5))
        MostraRelatorio(Me.Text, rel.DT, TextoPeriodo(mskDATA_INI.Text, mskDATA_FIM.Text), rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
