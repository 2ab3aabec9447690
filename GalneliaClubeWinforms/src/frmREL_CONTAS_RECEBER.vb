''' <summary>
''' The receivables of a period, complete or summarised, by service or by product, or the accounts
''' due in it (Relatorios.DtRelContasReceber, DtRelContasReceberResumido,
''' DtRelContasReceberServicoCompleto/Resumido, DtRelContasReceberProdutoCompleto/Resumido,
''' DtContasReceber).
''' </summary>
Public Class frmREL_CONTAS_RECEBER
    Inherits frmRELATORIO

    ''' <summary>cboTIPO's last line: DtContasReceber, with its own statuses, company and person filters.</summary>
    Private Const CONTAS_DO_PERIODO As Integer = 6

    ''' <summary>
    ''' WithEvents lets cboTIPO_SelectedIndexChanged refill the status list. The item positions are
    ''' the case numbers in btnOK_Click, and the last one equals CONTAS_DO_PERIODO.
    ''' </summary>
    Friend WithEvents cboTIPO As secCOMBOBOX = Escolha(250, "Completo", "Resumido", "Por serviço - completo", "Por serviço - resumido", "Por produto - completo", "Por produto - resumido", "Contas do período")
    Friend cboTIPO_DATA As secCOMBOBOX = Escolha(130, "Vencimento", "Pagamento")
    Friend cboTIPO_SERVICO As secCOMBOBOX = Tabela("tipos_servicos", "descricao", "Todos")
    Friend cboSERVICO As secCOMBOBOX = Tabela("servicos", "descricao", "Todos")
    Friend cboTIPO_PRODUTO As secCOMBOBOX = Tabela("produtos_tipos", "descricao", "Todos")
    Friend cboPRODUTO As secCOMBOBOX = Tabela("produtos", "descricao", "Todos")
    Friend cboTIPO_PAGAMENTO As secCOMBOBOX = Escolha(250, "Todos", "Dinheiro", "Cheque", "Cartão de Crédito", "Cartão de Débito", "Transferência Bancária", "Outro")
    Friend cboUSUARIO As secCOMBOBOX = Tabela("usuarios", "nome", "Todos")
    Friend chkUSUARIO_PAGAMENTO As CheckBox = Marca("Do pagamento", 120)
    ''' <summary>
    ''' The status list is filled in cboTIPO_SelectedIndexChanged, so its items depend on the report
    ''' chosen.
    ''' </summary>
    Friend cboSTATUS As secCOMBOBOX = Combo()
    Friend cboSITUACAO_FINANCEIRA As secCOMBOBOX = Escolha(250, "Todos", "Somente liberados", "Somente bloqueados")
    ''' <summary>
    ''' The position of each item becomes a TipoOrdenacaoContasReceber value in btnOK_Click, so
    ''' reordering this list changes the sort that is sent.
    ''' </summary>
    Friend cboORDEM As secCOMBOBOX = Escolha(250, "Data prevista", "Data realizada", "Pessoa", "Matrícula", "Serviço", "Nº da conta", "Valor previsto", "Valor realizado", "Produto")
    Friend chkDECRESCENTE As CheckBox = Marca("Decrescente", 112)
    Friend chkDESLIGADAS As CheckBox = Marca("Incluir pessoas desligadas", 232)

    Public Sub New()
        Linha("Relatório", cboTIPO)
        Linha("Data", cboTIPO_DATA)
        Periodo()
        Pessoa()
        Empresa()
        Classificacao()
        Turma()
        Linha("Tipo de serviço", cboTIPO_SERVICO)
        Linha("Serviço", cboSERVICO)
        Linha("Tipo de produto", cboTIPO_PRODUTO)
        Linha("Produto", cboPRODUTO)
        Linha("Tipo de pagamento", cboTIPO_PAGAMENTO)
        Linha("Usuário", cboUSUARIO, chkUSUARIO_PAGAMENTO)
        Linha("Status", cboSTATUS)
        Linha("Situação financeira", cboSITUACAO_FINANCEIRA)
        Linha("Ordem", cboORDEM, chkDECRESCENTE)
        Linha("", chkDESLIGADAS)
        ' The cboFILTRO1 to cboFILTRO5 values are read only in the "Contas do período" branch of
        ' btnOK_Click.
        Filtros()
        Monta("Relatório - Contas a Receber")
    End Sub

    ''' <summary>The statuses each report knows: settled or not, or also due and overdue for the accounts of the period.</summary>
    Private Sub cboTIPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTIPO.SelectedIndexChanged
        ' The list is cleared first so the two sets of statuses never mix when the report changes.
        cboSTATUS.Items.Clear()
        ' For example, index 6 loads four statuses, where index 2 means overdue. Any other report
        ' loads three, where index 2 means not settled.
        If cboTIPO.SelectedIndex = CONTAS_DO_PERIODO Then
            cboSTATUS.Items.AddRange({"Todas", "A vencer", "Em atraso", "Quitadas"})
        Else
            cboSTATUS.Items.AddRange({"Todas", "Quitadas", "A quitar"})
        End If
        ' Going back to the first item, Todas, keeps the status index valid for the list just
        ' loaded.
        cboSTATUS.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Every one of the seven reports needs the period, so it is checked before any box is
        ' read.
        If Not ConsistePeriodo() Then Exit Sub

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim inicio As Date = CDate(mskDATA_INI.Text), fim As Date = CDate(mskDATA_FIM.Text)
        ' Valor turns each combo's choice into the id that is sent. Most branches also pass the
        ' matching Text beside it.
        Dim pessoa As Integer = Valor(cboPESSOA), classificacao As Integer = Valor(cboCLASSIFICACAO), usuario As Integer = Valor(cboUSUARIO)
        Dim servico As Integer = Valor(cboSERVICO), tipoServico As Integer = Valor(cboTIPO_SERVICO)
        Dim produto As Integer = Valor(cboPRODUTO), tipoProduto As Integer = Valor(cboTIPO_PRODUTO)
        ' The status is an index into whichever list cboTIPO last loaded, so the same number means
        ' different statuses in the last branch.
        Dim status As Integer = cboSTATUS.SelectedIndex, tipoData As Integer = cboTIPO_DATA.SelectedIndex
        Dim tipoPagamento As Integer = cboTIPO_PAGAMENTO.SelectedIndex
        ' The combo index becomes the enum value directly. For example, index 8, Produto, is the
        ' ninth member.
        Dim ordem As Clube.Relatorios.TipoOrdenacaoContasReceber = cboORDEM.SelectedIndex
        Dim rel As Clube.Relatorios.stuRELATORIO

        ' Indexes 0 and 1 take every filter. Indexes 2 and 3 drop the product filters. Indexes 4
        ' and 5 drop the service and turma filters. Any other index gives the accounts of the
        ' period.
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
            ' This branch ignores the date type, turma, payment type, user, order, direction,
            ' financial situation and the deactivated flag. Instead it takes the company and the
            ' five extra filters.
            Case Else
                ' The types chosen go as lists of one id.
                rel = relatorio.DtContasReceber(inicio, fim, pessoa, Valor(cboEMPRESA), classificacao,
                                                If(tipoServico > 0, tipoServico.ToString, ""), If(tipoProduto > 0, tipoProduto.ToString, ""), status,
                                                Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5))
        End Select

        ' The title is the form's Text followed by the chosen report name, for example with " -
        ' Resumido" added for index 1.
        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
