''' <summary>
''' The cash flow of one bank account in a period, expected or realised: analytic, simple or the
''' daily balance of the chart (Relatorios.DtRelFluxoCaixaAnalitico, DtRelFluxoCaixaSimples,
''' DtRelFluxoCaixaGrafico).
''' </summary>
Public Class frmREL_FLUXO_CAIXA

    Private Sub frmREL_FLUXO_CAIXA_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        ' The flow is always of one account.
        EncheCombo(cboCONTA_CORRENTE, "contas_correntes", "descricao", , "")
        For Each combo In {cboTIPO, cboTIPO_PERIODO, cboMOVIMENTACAO}
            combo.SelectedIndex = 0
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub

        If cboCONTA_CORRENTE.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma conta corrente", False, False), MsgBoxStyle.Exclamation)
            cboCONTA_CORRENTE.Focus()
            Exit Sub
        End If

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim inicio As Date = CDate(mskDATA_INI.Text), fim As Date = CDate(mskDATA_FIM.Text)
        ' No opening balance is given: the report computes it.
        Dim saldo As Double? = Nothing
        Dim rel As Clube.Relatorios.stuRELATORIO

        Select Case cboTIPO.SelectedIndex
            Case 0
                rel = relatorio.DtRelFluxoCaixaAnalitico(cboTIPO_PERIODO.SelectedIndex, inicio, fim, Valor(cboCONTA_CORRENTE), cboMOVIMENTACAO.SelectedIndex, saldo, chkBOM_PARA.Checked)
            Case 1
                rel = relatorio.DtRelFluxoCaixaSimples(cboTIPO_PERIODO.SelectedIndex, inicio, fim, Valor(cboCONTA_CORRENTE), cboMOVIMENTACAO.SelectedIndex, saldo, chkBOM_PARA.Checked)
            Case Else
                rel = relatorio.DtRelFluxoCaixaGrafico(cboTIPO_PERIODO.SelectedIndex, inicio, fim, Valor(cboCONTA_CORRENTE), cboMOVIMENTACAO.SelectedIndex, chkBOM_PARA.Checked, saldo)
        End Select

        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
