''' <summary>
''' The receivables of a period, complete or summarised, by service or by product, or the accounts
''' due in it (Relatorios.DtRelContasReceber, DtRelContasReceberResumido,
''' DtRelContasReceberServicoCompleto/Resumido, DtRelContasReceberProdutoCompleto/Resumido,
''' DtContasReceber).
''' </summary>
Public Class frmREL_CONTAS_RECEBER

    ''' <summary>cboTIPO's last line: DtContasReceber, with its own statuses, company and person filters.</summary>
    Private Const CONTAS_DO_PERIODO As Integer = 6

    Private Sub frmREL_CONTAS_RECEBER_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheCombo(cboPESSOA, "pessoas", "nome")
        EncheEmpresas(cboEMPRESA)
        EncheClassificacoes(cboCLASSIFICACAO)
        EncheCombo(cboTURMA, "turmas", "nome")
        EncheCombo(cboTIPO_SERVICO, "tipos_servicos", "descricao", , "Todos")
        EncheCombo(cboSERVICO, "servicos", "descricao", , "Todos")
        EncheCombo(cboTIPO_PRODUTO, "produtos_tipos", "descricao", , "Todos")
        EncheCombo(cboPRODUTO, "produtos", "descricao", , "Todos")
        EncheCombo(cboUSUARIO, "usuarios", "nome", , "Todos")
        EncheFiltros({lblFILTRO1, lblFILTRO2, lblFILTRO3, lblFILTRO4, lblFILTRO5}, {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5})
        For Each combo In {cboTIPO, cboTIPO_DATA, cboTIPO_PAGAMENTO, cboSITUACAO_FINANCEIRA, cboORDEM}
            combo.SelectedIndex = 0
        Next
    End Sub

    ''' <summary>The statuses each report knows: settled or not, or also due and overdue for the accounts of the period.</summary>
    Private Sub cboTIPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTIPO.SelectedIndexChanged
        cboSTATUS.Items.Clear()
        If cboTIPO.SelectedIndex = CONTAS_DO_PERIODO Then
            cboSTATUS.Items.AddRange({"Todas", "A vencer", "Em atraso", "Quitadas"})
        Else
            cboSTATUS.Items.AddRange({"Todas", "Quitadas", "A quitar"})
        End If
        cboSTATUS.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim inicio As Date = CDate(mskDATA_INI.Text), fim As Date = CDate(mskDATA_FIM.Text)
        Dim pessoa As Integer = Valor(cboPESSOA), classificacao As Integer = Valor(cboCLASSIFICACAO), usuario As Integer = Valor(cboUSUARIO)
        Dim servico As Integer = Valor(cboSERVICO), tipoServico As Integer = Valor(cboTIPO_SERVICO)
        Dim produto As Integer = Valor(cboPRODUTO), tipoProduto As Integer = Valor(cboTIPO_PRODUTO)
        Dim status As Integer = cboSTATUS.SelectedIndex, tipoData As Integer = cboTIPO_DATA.SelectedIndex
        Dim tipoPagamento As Integer = cboTIPO_PAGAMENTO.SelectedIndex
        Dim ordem As Clube.Relatorios.TipoOrdenacaoContasReceber = cboORDEM.SelectedIndex
        Dim rel As Clube.Relatorios.stuRELATORIO

        Select Case cboTIPO.SelectedIndex
            Case 0
                rel = relatorio.DtRelContasReceber(inicio, fim, pessoa, cboPESSOA.Text, servico, cboSERVICO.Text, produto, cboPRODUTO.Text, classificacao, cboCLASSIFICACAO.Text,
                                                   status, tipoData, Valor(cboTURMA), ordem, chkDECRESCENTE.Checked, tipoServico, cboTIPO_SERVICO.Text, tipoProduto, cboTIPO_PRODUTO.Text,
                                                   usuario, chkUSUARIO_PAGAMENTO.Checked, tipoPagamento, cboTIPO_PAGAMENTO.Text, chkDESLIGADAS.Checked, cboSITUACAO_FINANCEIRA.SelectedIndex)
            Case 1
                rel = relatorio.DtRelContasReceberResumido(inicio, fim, pessoa, cboPESSOA.Text, servico, cboSERVICO.Text, produto, cboPRODUTO.Text, classificacao, cboCLASSIFICACAO.Text,
                                                           status, tipoData, Valor(cboTURMA), ordem, chkDECRESCENTE.Checked, tipoServico, cboTIPO_SERVICO.Text, tipoProduto, cboTIPO_PRODUTO.Text,
                                                           usuario, chkUSUARIO_PAGAMENTO.Checked, tipoPagamento, cboTIPO_PAGAMENTO.Text, chkDESLIGADAS.Checked, cboSITUACAO_FINANCEIRA.SelectedIndex)
            Case 2
                rel = relatorio.DtRelContasReceberServicoCompleto(inicio, fim, pessoa, cboPESSOA.Text, servico, cboSERVICO.Text, classificacao, cboCLASSIFICACAO.Text,
                                                                  tipoServico, cboTIPO_SERVICO.Text, tipoPagamento, cboTIPO_PAGAMENTO.Text, Valor(cboTURMA), cboTURMA.Text,
                                                                  status, tipoData, usuario, chkUSUARIO_PAGAMENTO.Checked, ordem, chkDECRESCENTE.Checked, chkDESLIGADAS.Checked)
            Case 3
                rel = relatorio.DtRelContasReceberServicoResumido(inicio, fim, pessoa, cboPESSOA.Text, servico, cboSERVICO.Text, classificacao, cboCLASSIFICACAO.Text,
                                                                  tipoServico, cboTIPO_SERVICO.Text, tipoPagamento, cboTIPO_PAGAMENTO.Text, Valor(cboTURMA), cboTURMA.Text,
                                                                  status, tipoData, usuario, chkUSUARIO_PAGAMENTO.Checked, ordem, chkDECRESCENTE.Checked, chkDESLIGADAS.Checked)
            Case 4
                rel = relatorio.DtRelContasReceberProdutoCompleto(inicio, fim, pessoa, cboPESSOA.Text, produto, cboPRODUTO.Text, classificacao, cboCLASSIFICACAO.Text,
                                                                  tipoProduto, cboTIPO_PRODUTO.Text, tipoPagamento, cboTIPO_PAGAMENTO.Text,
                                                                  status, tipoData, usuario, chkUSUARIO_PAGAMENTO.Checked, ordem, chkDECRESCENTE.Checked, chkDESLIGADAS.Checked)
            Case 5
                rel = relatorio.DtRelContasReceberProdutoResumido(inicio, fim, pessoa, cboPESSOA.Text, produto, cboPRODUTO.Text, classificacao, cboCLASSIFICACAO.Text,
                                                                  tipoProduto, cboTIPO_PRODUTO.Text, tipoPagamento, cboTIPO_PAGAMENTO.Text,
                                                                  status, tipoData, usuario, chkUSUARIO_PAGAMENTO.Checked, ordem, chkDECRESCENTE.Checked, chkDESLIGADAS.Checked)
            Case Else
                ' The types chosen go as lists of one id.
                rel = relatorio.DtContasReceber(inicio, fim, pessoa, Valor(cboEMPRESA), classificacao,
                                                If(tipoServico > 0, tipoServico.ToString, ""), If(tipoProduto > 0, tipoProduto.ToString, ""), status,
                                                Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5))
        End Select

        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
