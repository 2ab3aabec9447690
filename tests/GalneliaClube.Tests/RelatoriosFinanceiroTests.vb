Imports Galnelia.Comum
Imports Galnelia.Clube
Imports Ordem = Galnelia.Clube.Relatorios.TipoOrdenacaoContasReceber

''' <summary>Receivables, receipts, payables, cash flow and the point-of-sale reports (Relatorios .vb, .2, .8 to .13, _CONTASRECEB).</summary>
Public Class RelatoriosFinanceiroTests

    ''' <summary>
    ''' Every fixture and expected value is placed relative to this shared day, so the subtitle
    ''' assertions with fixed date text line up with it.
    ''' </summary>
    Private Shared ReadOnly Dia As Date = Cenario.Dia

    ''' <summary>
    ''' A person with, due in Dia..Dia+2: a service account paid in cash, a service account paid by cheque
    ''' (settled) and a product account unpaid. Returns the person; Servico/Produto get their ids.
    ''' </summary>
    Private Shared Function Contas(ByVal d As Cenario, ByRef Servico As Integer, ByRef Produto As Integer) As Integer
        Dim p = d.Pessoa()
        Servico = d.Novo("servicos", "descricao, tipo_servico_id", Unico("Natação"), d.Novo("tipos_servicos", "descricao", "Esportes"))
        Produto = d.Novo("produtos", "descricao, tipo_produto_id", Unico("Camiseta"), d.Novo("produtos_tipos", "descricao", Unico("Roupas")))
        ' Paid in full, in cash, on its due day; the reports show this payment as "Dinheiro".
        d.Pagamento(d.Conta(p, Dia, 80, "servico_id", Servico), Dia, 80)
        ' Due the next day and flagged quitado, this account is paid three days later with
        ' pagto_tipo 1, which the detailed report shows as "Cheque"; the later payment date is
        ' what the data_pago and pagto_data assertions look for.
        d.Pagamento(d.Conta(p, Dia.AddDays(1), 60, "servico_id", Servico, "quitado", True), Dia.AddDays(3), 60, "pagto_tipo", 1)
        ' No payment is recorded, so this product account stays open and shows an empty payment
        ' type and payment value.
        d.Conta(p, Dia.AddDays(2), 25, "produto_id", Produto)
        Return p
    End Function

    ''' <summary>
    ''' Only the two lines with values count toward the total: 30 + 20 = 50, which the tests expect
    ''' as "R$ 50,00" and "Valor Total Pago: 50,00". NroVias = 2 makes the conventional receipt
    ''' produce one row per copy.
    ''' </summary>
    Private Shared Function Recibo() As Relatorios.stuRECIBO
        Return New Relatorios.stuRECIBO With {.NomeEmpresa = "Clube", .Cidade = "Campinas", .NroRecibo = 123, .NroVias = 2, .DataPagto = Dia,
            .MatriculaAluno = "77", .NomeAluno = "Ana", .Classificacao = "Sócio", .Frase = "Recebemos de Ana",
            .ServicoVectoValor = {New Relatorios.stuLISTA_SERVICO With {.Descricao = "Quitação"},
                                  New Relatorios.stuLISTA_SERVICO With {.Descricao = "Mensalidade", .Vencimento = "10/03/2021", .ValorPago = "30,00", .Especie = "Dinheiro", .DataPagamento = "10/03/2021"},
                                  New Relatorios.stuLISTA_SERVICO With {.Descricao = "Taxa", .Vencimento = "10/03/2021", .ValorPago = "20,00", .Especie = "Dinheiro", .DataPagamento = "10/03/2021"}}}
    End Function

    <Fact>
    Public Sub ContasEmAtrasoPorPessoaDescontamOsPagamentos()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' This account of 100 is ten days late and half paid, leaving 50 open. The one three
            ' days late adds 100, the settled one is left out and the one not yet due is not
            ' counted, so the single row shows 10 days and 50 + 100 = 150.
            d.Pagamento(d.Conta(p, Today.AddDays(-10), 100), Today.AddDays(-9), 50)
            d.Conta(p, Today.AddDays(-3), 100)
            d.Conta(p, Today.AddDays(-20), 100, "quitado", True)
            d.Conta(p, Today.AddDays(5), 100)
            Dim f As New Relatorios.stuFILTRO_CONTA_RECEBER_ATRASO With {.Pessoa = p, .DiasAtraso = 10, .TipoOperador = Relatorios.TOperadorContasReceber.Maior}
            Dim dt = New Relatorios(d.Sessao).DtContasReceberEmAtraso(f)
            Assert.Equal({"10"}, Cenario.Coluna(dt, "dias"))
            Assert.Equal(150.0, CDbl(dt.Rows(0)("valor")))
            ' The largest delay is exactly 10 days, so it passes at 10 but fails at 11: with the
            ' Maior operator the boundary value itself is kept.
            f.DiasAtraso = 11
            Assert.Empty(New Relatorios(d.Sessao).DtContasReceberEmAtraso(f).Rows)
            ' With a service filter only accounts of that service count, so the new 100 account
            ' five days late is the only one summed once the threshold drops to 0.
            f.Servico = d.Novo("servicos", "descricao", "Mensalidade")
            d.Conta(p, Today.AddDays(-5), 100, "servico_id", f.Servico)
            f.DiasAtraso = 0
            Assert.Equal(100.0, CDbl(New Relatorios(d.Sessao).DtContasReceberEmAtraso(f).Rows(0)("valor")))
        End Using
    End Sub

    <Fact>
    Public Sub ReciboConvencionalUmaLinhaPorVia()
        Using d As New Cenario
            ' The dictionary's second row, copy 2, carries the same header and totals as copy 1.
            ' In ServicoDescricao the first description appears as is, and each later one is
            ' prefixed with "- ", every item ending in vbNewLine.
            Dim dt = New Relatorios(d.Sessao).PagamentoReciboConvencional(Recibo())
            Assert.Equal({"1", "2"}, Cenario.Coluna(dt, "Via"))
            Assert.Equal("RECIBO Nro 123", dt.Rows(1)("NRecibo"))
            Assert.Equal("R$ 50,00", dt.Rows(1)("TotalRecibo"))
            Assert.Equal("Quitação" & vbNewLine & "- Mensalidade" & vbNewLine & "- Taxa" & vbNewLine, dt.Rows(1)("ServicoDescricao"))
        End Using
    End Sub

    <Fact>
    Public Sub ReciboMatricialEmQuarentaColunas()
        Using d As New Cenario
            ' Splitting on Environment.NewLine lets each printed line be checked against the
            ' 40-column limit and matched as a whole, padding included.
            Dim linhas = New Relatorios(d.Sessao).PagamentoReciboMatricial(Recibo()).Split({Environment.NewLine}, StringSplitOptions.None)
            Assert.Contains("Mensalidade        10/03/2021      30,00", linhas)
            Assert.Contains("Valor Total Pago: 50,00", linhas)
            Assert.All(linhas, Sub(l) Assert.True(l.Length <= 40, l))
        End Using
    End Sub

    <Fact>
    Public Sub ContasDoPeriodoPorTipoDeServicoComOPago()
        Using d As New Cenario
            Dim s, pr As Integer
            Dim p = Contas(d, s, pr)
            ' The service type id is read back from the database and passed as the parenthesized
            ' list "(id)" that TiposServicos expects. That leaves out the product account, so only
            ' the 80 and 60 service accounts remain, in due-date order.
            Dim tipo = CInt(Valor("select tipo_servico_id from servicos where id = " & s))
            Dim dt = New Relatorios(d.Sessao).DtContasReceber(Dia, Dia.AddDays(30), p, TiposServicos:="(" & tipo & ")").DT
            Assert.Equal({"80", "60"}, Cenario.Coluna(dt, "valor_pago"))
            Assert.Equal(Dia.AddDays(3), dt.Rows(1)("data_pago"))
            ' StatusConta 2 leaves two of the three accounts created by Contas.
            Assert.Equal(2, New Relatorios(d.Sessao).DtContasReceber(Dia, Dia.AddDays(30), p, StatusConta:=2).DT.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ContasAReceberDetalhadasUmaLinhaPorPagamento()
        Using d As New Cenario
            Dim s, pr As Integer
            Dim p = Contas(d, s, pr)
            ' Ordering by due date puts the three accounts at Dia, Dia+1 and Dia+2, giving the
            ' payment types Dinheiro, Cheque and empty for the unpaid one. The subtitle renders
            ' the Dia..Dia+30 range.
            Dim rel = New Relatorios(d.Sessao).DtRelContasReceber(Dia, Dia.AddDays(30), p, d.Nome(p), 0, "", 0, "", 0, "", 0, 0, 0, Ordem.DataPrevisto, False, 0, "", 0, "", 0, False, 0, "", False, Relatorios.TiposSituacaoFinanceira.Todos)
            Assert.Equal({"Dinheiro", "Cheque", ""}, Cenario.Coluna(rel.DT, "pagto_tipo"))
            Assert.StartsWith("Vencimento de 10/03/2021 até 09/04/2021. Pessoa: ", rel.Subtitulo)
        End Using
    End Sub

    <Fact>
    Public Sub ContasAReceberResumidasSomamOsPagamentos()
        Using d As New Cenario
            Dim s, pr As Integer
            Dim p = Contas(d, s, pr)
            ' This account of 90 is settled by two partial payments, 50 + 40.
            Dim conta = d.Conta(p, Dia, 90, "servico_id", s)
            d.Pagamento(conta, Dia, 50)
            d.Pagamento(conta, Dia.AddDays(1), 40)
            ' The range Dia..Dia keeps only the accounts due on Dia, 80 and 90, ordered by
            ' expected value. The summary folds the two payments into one row: pagto_valor 90 and
            ' pagto_data taken from the later payment, Dia+1. Values come back as text with a
            ' period and two decimals.
            Dim dt = New Relatorios(d.Sessao).DtRelContasReceberResumido(Dia, Dia, p, "", 0, "", 0, "", 0, "", 0, 0, 0, Ordem.ValorPrevisto, False, 0, "", 0, "", 0, False, 0, "", False, Relatorios.TiposSituacaoFinanceira.Todos).DT
            Assert.Equal({"80.00", "90.00"}, Cenario.Coluna(dt, "valor"))
            Assert.Equal({"80.00", "90.00"}, Cenario.Coluna(dt, "pagto_valor"))
            Assert.Equal(Dia.AddDays(1), dt.Rows(1)("pagto_data"))
        End Using
    End Sub

    <Fact>
    Public Sub ContasPorServicoCompletoEResumido()
        Using d As New Cenario
            Dim s, pr As Integer
            Dim p = Contas(d, s, pr)
            Dim r As New Relatorios(d.Sessao)
            ' The per-service report ignores the product account, leaving the 80 and 60 payments.
            Dim completo = r.DtRelContasReceberServicoCompleto(Dia, Dia.AddDays(30), p, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, 0, 0, False, Ordem.DataPrevisto, False, False).DT
            Assert.Equal({"80.00", "60.00"}, Cenario.Coluna(completo, "pagto_valor"))
            Dim resumido = r.DtRelContasReceberServicoResumido(Dia, Dia.AddDays(30), p, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, 0, 0, False, Ordem.DataPrevisto, False, False).DT
            Assert.Equal(1, resumido.Rows.Count)
            ' The two service accounts collapse into one row: 2 accounts, 80 + 60 = 140 expected
            ' and 140 paid. Only one counts as quitados, although both are paid, because only the
            ' cheque account has the quitado flag set.
            Assert.Equal({"2", "140.00", "1", "140.00"}, {"quantidade", "valor", "quitados", "pagto_valor"}.Select(Function(c) Cenario.Coluna(resumido, c)(0)))
            Dim tipo = CInt(Valor("select tipo_servico_id from servicos where id = " & s))
            Assert.Equal(1, r.DtRelContasReceberServicoResumido(Dia, Dia.AddDays(30), p, "", 0, "", 0, "", tipo, "", 0, "", 0, "", 0, 0, 0, False, Ordem.DataPrevisto, False, False).DT.Rows.Count)
            ' Ordering by product still lists both service rows; the ordering choice does not
            ' filter.
            Assert.Equal(2, r.DtRelContasReceberServicoCompleto(Dia, Dia.AddDays(30), p, "", 0, "", 0, "", 0, "", 0, "", 0, "", 0, 0, 0, False, Ordem.Produto, False, False).DT.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ContasPorProdutoCompletoEResumido()
        Using d As New Cenario
            Dim s, pr As Integer
            Dim p = Contas(d, s, pr)
            Dim r As New Relatorios(d.Sessao)
            Dim completo = r.DtRelContasReceberProdutoCompleto(Dia, Dia.AddDays(30), p, "", 0, "", 0, "", 0, "", 0, "", 0, 0, 0, False, Ordem.DataPrevisto, False, False).DT
            ' Only the unpaid 25 product account appears. The summary shows 0 settled and an empty
            ' pagto_valor because it has no payment.
            Assert.Equal({"25.00"}, Cenario.Coluna(completo, "valor"))
            Dim resumido = r.DtRelContasReceberProdutoResumido(Dia, Dia.AddDays(30), p, "", 0, "", 0, "", 0, "", 0, "", 0, 0, 0, False, Ordem.DataPrevisto, False, False).DT
            Assert.Equal({"1", "25.00", "0", ""}, {"quantidade", "valor", "quitados", "pagto_valor"}.Select(Function(c) Cenario.Coluna(resumido, c)(0)))
            Assert.Equal(1, r.DtRelContasReceberProdutoCompleto(Dia, Dia.AddDays(30), p, "", 0, "", 0, "", 0, "", 0, "", 0, 0, 0, False, Ordem.Servico, False, False).DT.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ContasAPagarPorCredor()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' The first payable has only a forecast, the second also a due date and total. Both
            ' fall in Dia..Dia+5 and both list the person's name as credor.
            d.Novo("contas_pagar", "pessoa_id, previsao_data, previsao_valor", p, Dia, 10)
            d.Novo("contas_pagar", "pessoa_id, previsao_data, previsao_valor, vencimento, valor_total", p, Dia.AddDays(1), 20, Dia.AddDays(1), 20)
            Dim rel = New Relatorios(d.Sessao).DtContasPagar(Dia, Dia.AddDays(5), 0, p, 0)
            Assert.Equal({d.Nome(p), d.Nome(p)}, Cenario.Coluna(rel.DT, "credor"))
        End Using
    End Sub

    ''' <summary>
    ''' A new account with 100 opening balance and 10 received before Dia; in the period 30 paid on
    ''' Dia+1 and 40 received on Dia+2. Returns the account.
    ''' </summary>
    Private Shared Function Caixa(ByVal d As Cenario) As Integer
        ' The opening balance of 100 plus the 10 received on Dia-1 gives 110 entering the period.
        ' The 30 payable on Dia+1 brings it to 80, and the 40 received on Dia+2 brings it to 120.
        Dim cc = d.Novo("contas_correntes", "descricao, saldo_inicial", Unico("Banco"), 100)
        Dim p = d.Pessoa()
        Dim s = d.Novo("servicos", "descricao", "Mensalidade")
        d.Pagamento(d.Conta(p, Dia.AddDays(-2), 10, "servico_id", s), Dia.AddDays(-1), 10, "conta_corrente_id", cc)
        d.Pagamento(d.Conta(p, Dia, 40, "servico_id", s), Dia.AddDays(2), 40, "conta_corrente_id", cc)
        ' The observacao "Luz" ends up at the end of this payable's historico line.
        d.Novo("contas_pagar", "pessoa_id, previsao_data, previsao_valor, vencimento, valor_total, conta_corrente_id, observacao", p, Dia, 30, Dia.AddDays(1), 30, cc, "Luz")
        Return cc
    End Function

    <Fact>
    Public Sub FluxoDeCaixaAnalitico()
        Using d As New Cenario
            Dim cc = Caixa(d)
            ' Passing Nothing lets the report compute the opening balance itself. On return, the
            ' ByRef value holds the closing balance, 120.
            Dim saldo As Double? = Nothing
            Dim dt = New Relatorios(d.Sessao).DtRelFluxoCaixaAnalitico(1, Dia, Dia.AddDays(5), cc, 0, saldo, False).DT
            ' The first row is the balance carried in, 110. After it come the 30 payment, giving
            ' 80, and the 40 receipt, giving 120.
            Assert.Equal({110.0, 80.0, 120.0}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("saldo"))))
            Assert.EndsWith(" - Luz", dt.Rows(1)("historico").ToString)
            Assert.StartsWith("Mensalidade - ", dt.Rows(2)("historico").ToString)
            Assert.Equal(120.0, saldo)
        End Using
    End Sub

    <Fact>
    Public Sub FluxoDeCaixaSimplesPorDia()
        Using d As New Cenario
            Dim cc = Caixa(d)
            ' A supplied opening balance replaces the computed one, so the rows run 1000, 1000 -
            ' 30 = 970 and 970 + 40 = 1010.
            Dim saldo As Double? = 1000
            Dim dt = New Relatorios(d.Sessao).DtRelFluxoCaixaSimples(1, Dia, Dia.AddDays(5), cc, 0, saldo, False).DT
            ' The first row is dated the day before the period and carries the opening balance;
            ' after it comes one row per day with movement.
            Assert.Equal({Dia.AddDays(-1), Dia.AddDays(1), Dia.AddDays(2)}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDate(r("data"))))
            Assert.Equal({1000.0, 970.0, 1010.0}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("saldo"))))
        End Using
    End Sub

    <Fact>
    Public Sub FluxoDeCaixaGraficoPreencheOsDiasSemMovimento()
        Using d As New Cenario
            Dim cc = Caixa(d)
            Dim dt = New Relatorios(d.Sessao).DtRelFluxoCaixaGrafico(1, Dia, Dia.AddDays(3), cc, 0, False, Nothing).DT
            ' Days without movement (Dia and Dia+3) are filled in with the previous balance, so
            ' the chart series has no gaps.
            Assert.Equal({Dia.AddDays(-1), Dia, Dia.AddDays(1), Dia.AddDays(2), Dia.AddDays(3)}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDate(r("data"))))
            Assert.Equal({110.0, 110.0, 80.0, 120.0, 120.0}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("saldo"))))
        End Using
    End Sub

    ''' <summary>Filters of the point-of-sale reports with no stock or price limit.</summary>
    Private Shared Function Consumo(ByVal TipoProdutoID As Integer) As Relatorios.stuFILTROS_CONSUMO
        ' The period Dia..Dia+5 leaves the Dia-5 entry of product A before the start date.
        Return New Relatorios.stuFILTROS_CONSUMO With {.Estoque = Double.MinValue, .Preco = Double.MinValue, .TipoProdutoID = TipoProdutoID,
            .FluxoEstoqueDataIni = Dia, .FluxoEstoqueDataFim = Dia.AddDays(5), .Ordenacao = Relatorios.ConsumoTipoOrdem.Codigo}
    End Function

    ''' <summary>Product type with A (min 5, has 3, 2,50) and B (min 1, has 10, 7,00) and their stock movements.</summary>
    Private Shared Function Produtos(ByVal d As Cenario, ByRef A As Integer) As Integer
        Dim t = d.Novo("produtos_tipos", "descricao", Unico("Tipo"))
        ' A has fewer units available (3) than its minimum (5); B has 10 against a minimum of 1.
        A = d.Novo("produtos", "codigo, descricao, tipo_produto_id, qt_minimo, qt_disponivel, valor_venda", "A", Unico("Bala"), t, 5, 3, 2.5)
        Dim b = d.Novo("produtos", "codigo, descricao, tipo_produto_id, qt_minimo, qt_disponivel, valor_venda", "B", Unico("Suco"), t, 1, 10, 7)
        d.Novo("produtos_estoque", "produto_id, data, hora, quantidade, criacao_usu_id", A, Dia.AddDays(-5), "10:00", 10, 1)
        ' This is the only movement between 12:00 and 13:00: 3 units of A sold at 2,50.
        d.Novo("produtos_estoque", "produto_id, data, hora, quantidade, valor_unitario, pessoa_id, criacao_usu_id", A, Dia, "12:30", -3, 2.5, d.Pessoa(), 1)
        d.Novo("produtos_estoque", "produto_id, data, hora, quantidade, criacao_usu_id", A, Dia.AddDays(1), "09:00", 5, 1)
        d.Novo("produtos_estoque", "produto_id, data, hora, quantidade, criacao_usu_id", b, Dia.AddDays(2), "09:00", -1, 1)
        Return t
    End Function

    <Fact>
    Public Sub FluxoDeEstoqueComOEstoqueInicial()
        Using d As New Cenario
            Dim a As Integer
            Dim f = Consumo(Produtos(d, a))
            Dim dt = New Relatorios(d.Sessao).DtRelConsumoFluxoEstoque(f).DT
            ' Each product opens with an "Estoque Inicial" row summing its movements before the
            ' period: 10 for A and 0 for B. After it come the in-period movements, with A before B
            ' because of the Codigo ordering.
            Assert.Equal({10.0, -3, 5, 0, -1}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("quantidade"))))
            Assert.Equal({"A", "A", "A", "B", "B"}, Cenario.Coluna(dt, "codigo"))
            Assert.Equal("Estoque Inicial", dt.Rows(3)("obs"))
            ' Giving both products the same description and ordering by it checks that each
            ' product still gets its own opening-stock row.
            Executa("update produtos set descricao = 'Doce' where tipo_produto_id = " & f.TipoProdutoID)
            d.Novo("produtos_estoque", "produto_id, data, hora, quantidade, criacao_usu_id", a, Dia.AddDays(3), "09:00", 1, 1)
            f.Ordenacao = Relatorios.ConsumoTipoOrdem.Descricao
            Assert.Equal(2, New Relatorios(d.Sessao).DtRelConsumoFluxoEstoque(f).DT.Select("obs = 'Estoque Inicial'").Length)
        End Using
    End Sub

    <Fact>
    Public Sub EstoqueSomenteParaReposicao()
        Using d As New Cenario
            Dim a As Integer
            Dim f = Consumo(Produtos(d, a))
            f.SomenteProdutosParaReposicao = True
            ' Only A is below its minimum, 3 < 5, so B is left out.
            Assert.Equal({"A"}, Cenario.Coluna(New Relatorios(d.Sessao).DtRelConsumoEstoque(f).DT, "codigo"))
        End Using
    End Sub

    <Fact>
    Public Sub RelacaoDeConsumoDoUsuario()
        Using d As New Cenario
            Dim a As Integer
            Produtos(d, a)
            ' The 12:00–13:00 window with user 1 keeps only the 12:30 sale. It is shown as a
            ' positive 3 units, and the total is 3 × 2,5 = 7,5.
            Dim dt = New Relatorios(d.Sessao).DtRelConsumoRelacaoConsumo(Dia, Dia.AddDays(5), "12:00", "13:00", 1).DT
            Dim linha = dt.Select("descricao = '" & Valor("select descricao from produtos where id = " & a).ToString & "'").Single
            Assert.Equal(3.0, CDbl(linha("quantidade")))
            Assert.Equal(7.5, CDbl(linha("total")))
        End Using
    End Sub

    <Fact>
    Public Sub ChequesRecebidosDoBanco()
        Using d As New Cenario
            Dim p = d.Pessoa(), banco = d.Novo("bancos", "descricao", Unico("Banco"))
            ' Cheque 000123 is used to pay an account on Dia.
            Dim cheque = d.Novo("cheques", "n_cheque, titular, banco_id, valor, bom_para", "000123", "Ana", banco, 80, Dia.AddDays(10))
            d.Pagamento(d.Conta(p, Dia, 80), Dia, 80, "pagto_tipo", 1, "cheque_id", cheque)
            ' Cheque 000124 is tied to no payment and has no bom_para; the result lists only
            ' 000123.
            d.Novo("cheques", "n_cheque, banco_id, valor", "000124", banco, 10)
            Dim dt = New Relatorios(d.Sessao).DtRelCheques(0, Dia, Dia, 0, banco, "", Nothing, Nothing).DT
            Assert.Equal({"000123"}, Cenario.Coluna(dt, "n_cheque"))
            ' pessoa_conta comes from the account the cheque paid.
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(dt, "pessoa_conta"))
        End Using
    End Sub

End Class
