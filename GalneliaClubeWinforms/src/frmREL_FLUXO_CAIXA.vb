''' <summary>
''' The cash flow of one bank account in a period, expected or realised: analytic, simple or the
''' daily balance of the chart (Relatorios.DtRelFluxoCaixaAnalitico, DtRelFluxoCaixaSimples,
''' DtRelFluxoCaixaGrafico).
''' </summary>
Public Class frmREL_FLUXO_CAIXA
    Inherits frmRELATORIO

    ''' <summary>
    ''' The position picks the builder in btnOK_Click: 0 for analytic, 1 for simple, and any other
    ''' index for the chart.
    ''' </summary>
    Friend cboTIPO As secCOMBOBOX = Escolha(250, "Analítico", "Simples", "Gráfico")
    ''' <summary>
    ''' Passed as an index: 0 for expected values, 1 for realised values.
    ''' </summary>
    Friend cboTIPO_PERIODO As secCOMBOBOX = Escolha(130, "Previstos", "Realizados")
    ' The flow is always of one account.
    Friend cboCONTA_CORRENTE As secCOMBOBOX = Tabela("contas_correntes", "descricao", "")
    ''' <summary>
    ''' Passed as is: 0 for all movements, 1 for entries, 2 for exits.
    ''' </summary>
    Friend cboMOVIMENTACAO As secCOMBOBOX = Escolha(130, "Todas", "Entradas", "Saídas")
    Friend chkBOM_PARA As CheckBox = Marca("Cheques pela data ""bom para""", 248)

    Public Sub New()
        Linha("Relatório", cboTIPO)
        Linha("Valores", cboTIPO_PERIODO)
        Periodo()
        Linha("Conta corrente", cboCONTA_CORRENTE)
        Linha("Movimentação", cboMOVIMENTACAO)
        Linha("", chkBOM_PARA)
        Monta("Relatório - Fluxo de Caixa")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo() Then Exit Sub

        ' With no account picked, the handler warns, moves focus to the combo and stops before
        ' building any report.
        If cboCONTA_CORRENTE.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma conta corrente", False, False), MsgBoxStyle.Exclamation)
            cboCONTA_CORRENTE.Focus()
            Exit Sub
        End If

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        ' Both dates are read only after the period check has passed.
        Dim inicio As Date = CDate(mskDATA_INI.Text), fim As Date = CDate(mskDATA_FIM.Text)
        ' No opening balance is given: the report computes it.
        Dim saldo As Double? = Nothing
        Dim rel As Clube.Relatorios.stuRELATORIO

        ' The chart builder takes the "bom para" flag before the balance, unlike the other two
        ' builders. The other arguments go in the same order to all three.
        Select Case cboTIPO.SelectedIndex
            Case 0
                rel = relatorio.DtRelFluxoCaixaAnalitico(cboTIPO_PERIODO.SelectedIndex, inicio, fim, Valor(cboCONTA_CORRENTE), cboMOVIMENTACAO.SelectedIndex, saldo, chkBOM_PARA.Checked)
            Case 1
                rel = relatorio.DtRelFluxoCaixaSimples(cboTIPO_PERIODO.SelectedIndex, inicio, fim, Valor(cboCONTA_CORRENTE), cboMOVIMENTACAO.SelectedIndex, saldo, chkBOM_PARA.Checked)
            Case Else
                rel = relatorio.DtRelFluxoCaixaGrafico(cboTIPO_PERIODO.SelectedIndex, inicio, fim, Valor(cboCONTA_CORRENTE), cboMOVIMENTACAO.SelectedIndex, chkBOM_PARA.Checked, saldo)
        End Select

        ' The title adds the chosen report name, for example " - Gráfico" for index 2.
        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
