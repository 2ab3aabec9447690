''' <summary>
''' The accesses of one day, or the day's presence (entries and exits paired per person)
''' (Relatorios.DtAcessosDiario, DtAcessosDiarioRelPresenca).
''' </summary>
Public Class frmACESSODIARIO

    ''' <summary>The reader of each line of cboPERIFERICO (Comum.TiposPerifericos; 255: all).</summary>
    Private ReadOnly Perifericos() As Byte = {255, 0, 1, 2, 3, 4, 5, 6, 16, 32, 64}

    Private Sub frmACESSODIARIO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheCombo(cboPESSOA, "pessoas", "nome")
        EncheEmpresas(cboEMPRESA)
        EncheClassificacoes(cboCLASSIFICACAO)
        EncheEquipamentos(clbEQUIPAMENTOS)
        EncheFiltros({lblFILTRO1, lblFILTRO2, lblFILTRO3, lblFILTRO4, lblFILTRO5}, {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5})
        For Each combo In {cboTIPO, cboTIPO_ACESSO, cboSENTIDO, cboPERIFERICO}
            combo.SelectedIndex = 0
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not IsDate(mskDATA.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA.Focus()
            Exit Sub
        End If

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim equipamentos As String = String.Join(",", EquipamentosMarcados(clbEQUIPAMENTOS))
        Dim rel As Clube.Relatorios.stuRELATORIO

        If cboTIPO.SelectedIndex = 0 Then
            rel = relatorio.DtAcessosDiario(CDate(mskDATA.Text), Valor(cboEMPRESA), Valor(cboCLASSIFICACAO), mskHORA_INI.Text, mskHORA_FIM.Text,
                                            Valor(cboPESSOA), cboTIPO_ACESSO.SelectedIndex, cboSENTIDO.SelectedIndex, equipamentos,
                                            Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5),
                                            Perifericos(cboPERIFERICO.SelectedIndex), chkPRIMEIRO_ACESSO.Checked)
        Else
            rel = relatorio.DtAcessosDiarioRelPresenca(CDate(mskDATA.Text), Valor(cboEMPRESA), Valor(cboCLASSIFICACAO), mskHORA_INI.Text, mskHORA_FIM.Text,
                                                       Valor(cboPESSOA), equipamentos, chkSOMENTE_TOTAIS.Checked, chkSOMENTE_INCOMPLETOS.Checked,
                                                       Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5),
                                                       Perifericos(cboPERIFERICO.SelectedIndex))
        End If

        MostraRelatorio(Me.Text, rel.DT, DLLSessao.TraduzPalavra("Data", False, False) & ": " & mskDATA.Text, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
