''' <summary>
''' The receivables (menu Contas a Receber, or one person's from the person record): due date,
''' person, what it charges, value and what was paid. Pagar records a payment in cash today into
''' the cash account (reserved row 1, as the point of sale does) through ContasReceberPagamento, which
''' settles the receivable once fully paid; Recibo prints the receipt of the receivable's payments
''' (Relatorios.PagamentoReciboConvencional).
''' </summary>
Public Class frmCONTAS_RECEBER

    ''' <summary>0: every person.</summary>
    Private mPessoaID As Integer

    ''' <summary>Shows the receivables of this person (0: of everybody).</summary>
    Public Sub InformaPessoa(ByVal PessoaID As Integer)
        ' The id is stored before the grid is rebuilt because Atualiza_Grade reads mPessoaID as
        ' its filter; the link's caption then tells the user whose receivables are listed.
        mPessoaID = PessoaID
        ' Zero means no person filter, so no name is looked up and the caption says every person.
        If PessoaID = 0 Then
            lnkPESSOA.Text = DLLSessao.TraduzPalavra("Todas as pessoas")
        Else
            lnkPESSOA.Text = New Comum.Pessoas(DLLSessao).RetornaNome(PessoaID)
        End If
        Atualiza_Grade()
    End Sub

    Private Sub Atualiza_Grade()
        ' The description falls back from the service to the product to the receivable's own note;
        ' pago sums the receivable's payments and is 0 when it has none; "where 1 = 1" lets each
        ' optional filter below be appended as " and ...".
        Dim sql As String = "select cr.id, cr.vencimento, p.nome as pessoa, coalesce(s.descricao, pr.descricao, cr.observacao) as descricao, cr.valor," &
                            " coalesce((select sum(pg.pagto_valor) from contas_receber_pagtos pg where pg.conta_receber_id = cr.id), 0) as pago, cr.quitado" &
                            " from contas_receber cr join pessoas p on p.id = cr.pessoa_id" &
                            " left join servicos s on s.id = cr.servico_id left join produtos pr on pr.id = cr.produto_id where 1 = 1"
        ' For person 12 this appends " and cr.pessoa_id = 12"; with 0 the receivables of every
        ' person stay.
        If mPessoaID <> 0 Then sql &= " and cr.pessoa_id = " & mPessoaID.ToString
        ' Checked: only receivables not yet settled are listed.
        If chkEM_ABERTO.Checked Then sql &= " and not cr.quitado"

        dgvCONTAS.DataSource = New Comum.Consultas(DLLSessao).RetornaTabela(sql & " order by cr.vencimento, p.nome", 0, False)
        ' Columns are found by the aliases of the select above, so renaming an alias there breaks
        ' these lines.
        dgvCONTAS.Columns("id").HeaderText = "Nº"
        dgvCONTAS.Columns("vencimento").HeaderText = "Vencimento"
        dgvCONTAS.Columns("pessoa").HeaderText = "Pessoa"
        dgvCONTAS.Columns("pessoa").Width = 200
        dgvCONTAS.Columns("descricao").HeaderText = "Descrição"
        dgvCONTAS.Columns("descricao").Width = 160
        dgvCONTAS.Columns("valor").HeaderText = "Valor"
        dgvCONTAS.Columns("pago").HeaderText = "Pago"
        dgvCONTAS.Columns("quitado").HeaderText = "Quitado"
        ' Runs after the headers are set, so the captions it sees are the ones just written.
        DLLSessao.TraduzGrid(dgvCONTAS)
        ' Called directly so the value box follows the row now current after the rebuild, or is
        ' emptied when the grid has no rows.
        dgvCONTAS_SelectionChanged(Nothing, Nothing)
    End Sub

    Private Sub frmCONTAS_RECEBER_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        ' Setting Checked raises CheckedChanged when the value changes, which rebuilds the grid;
        ' InformaPessoa then sets the caption and rebuilds with the person stored before Load, so
        ' a person given earlier is kept.
        chkEM_ABERTO.Checked = True
        InformaPessoa(mPessoaID)
    End Sub

    Private Sub lnkPESSOA_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkPESSOA.LinkClicked
        ' The person picked in the search becomes the new filter.
        InformaPessoa(AbrePessoasProcura())
    End Sub

    Private Sub chkEM_ABERTO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEM_ABERTO.CheckedChanged
        Atualiza_Grade()
    End Sub

    ''' <summary>The value still to pay of the receivable picked.</summary>
    Private Sub dgvCONTAS_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCONTAS.SelectionChanged
        If dgvCONTAS.CurrentRow Is Nothing Then
            txtVALOR.Text = ""
        Else
            ' Suggests the amount still owed, e.g. valor 150 and pago 100 give "50.00", which
            ' btnPAGAR then uses as the payment.
            txtVALOR.Text = (CDbl(dgvCONTAS.CurrentRow.Cells("valor").Value) - CDbl(dgvCONTAS.CurrentRow.Cells("pago").Value)).ToString("0.00")
        End If
    End Sub

    Private Sub btnPAGAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPAGAR.Click
        If dgvCONTAS.CurrentRow Is Nothing Then Exit Sub
        ' Text that is not a number, zero or a negative value is refused; nothing here compares
        ' the value with what is still owed.
        If Not IsNumeric(txtVALOR.Text) OrElse CDbl(txtVALOR.Text) <= 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o valor corretamente"), MsgBoxStyle.Exclamation)
            txtVALOR.Focus()
            Exit Sub
        End If

        ' The payment is dated today, in cash, into account 1, for the receivable of the current
        ' row.
        Dim pagamento As New Comum.ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO
        pagamento.ContaReceberID = CInt(dgvCONTAS.CurrentRow.Cells("id").Value)
        pagamento.PagtoData = Today
        pagamento.PagtoValor = CDbl(txtVALOR.Text)
        pagamento.PagtoTipo = Comum.ContasReceberPagamento.TipoPagto.Dinheiro
        pagamento.ContaCorrenteID = 1
        Call New Comum.ContasReceberPagamento(DLLSessao).IncluirContaReceberPagamento(pagamento)

        ' Rebuilt so Pago and Quitado show the payment just recorded.
        Atualiza_Grade()
    End Sub

    Private Sub btnRECIBO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECIBO.Click
        If dgvCONTAS.CurrentRow Is Nothing Then Exit Sub

        Dim contaID As Integer = CInt(dgvCONTAS.CurrentRow.Cells("id").Value)
        Dim consulta As New Comum.Consultas(DLLSessao)
        ' Ordered by date so the last row is the latest payment, whose date becomes the receipt's
        ' date below.
        Dim pagtos As DataTable = consulta.RetornaTabela("select pagto_data, pagto_valor from contas_receber_pagtos where conta_receber_id = " & contaID.ToString & " order by pagto_data", 0, False)
        ' A receivable with no payment has nothing to acknowledge, so no receipt is made.
        If pagtos.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Esta conta não tem pagamentos"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim rel As New Clube.Relatorios(DLLSessao)
        Dim recibo As New Clube.Relatorios.stuRECIBO

        ' The club is the company of the reserved row 1.
        Dim empresa As DataRow = consulta.RetornaTabela("select nome, cnpj, endereco, cidade, uf, telefone from empresas where id = 1", 0, False).Rows(0)
        recibo.NomeEmpresa = empresa("nome").ToString
        recibo.CnpjCPF = empresa("cnpj").ToString
        recibo.Endereco = empresa("endereco").ToString
        recibo.Cidade = empresa("cidade").ToString
        recibo.Estado = empresa("uf").ToString
        recibo.Fone = empresa("telefone").ToString

        ' Gives the person to print and the receipt number the receivable may already hold.
        Dim conta As DataRow = consulta.RetornaTabela("select pessoa_id, numero_recibo from contas_receber where id = " & contaID.ToString, 0, False).Rows(0)
        Dim pessoa As New Comum.Pessoas.stuPESSOA
        Call New Comum.Pessoas(DLLSessao).LocalizarPessoa(CInt(conta("pessoa_id")), pessoa)
        recibo.MatriculaAluno = pessoa.NIdentificador
        recibo.NomeAluno = pessoa.Nome
        recibo.RG = pessoa.RG

        ' CampoIdentificadorRecibo 1: the receipt's own number, given on its first print; else the receivable's.
        If DLLSessao.LerConfig("CampoIdentificadorRecibo") = "1" Then
            ' First print: the number is the largest so far plus one (largest 41 gives 42, none
            ' gives 1) and is stored on the receivable so that later prints reuse it.
            If IsDBNull(conta("numero_recibo")) Then
                Dim bd As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(DLLSessao)
                recibo.NroRecibo = CInt(consulta.RetornaTabela("select coalesce(max(numero_recibo), 0) + 1 from contas_receber", 0, False).Rows(0)(0))
                bd.Inicia_Update("contas_receber")
                bd.Insere_Campo("numero_recibo", recibo.NroRecibo, DBA.TiposCampos.Inteiro)
                bd.Insere_Where("id", contaID, DBA.TiposCampos.Inteiro)
                bd.Atualiza()
            Else
                ' Reprint: the number given earlier is kept.
                recibo.NroRecibo = CInt(conta("numero_recibo"))
            End If
        Else
            ' Without that option the receivable's own id is the receipt number.
            recibo.NroRecibo = contaID
        End If

        recibo.NroVias = 1
        recibo.Frase = DLLSessao.TraduzPalavra("Recebemos de") & " " & pessoa.Nome & " " & DLLSessao.TraduzPalavra("a importância abaixo, referente a") & ":"
        ' The receipt is dated by the latest payment.
        recibo.DataPagto = CDate(pagtos.Rows(pagtos.Rows.Count - 1)("pagto_data"))

        ' Item 0 is the heading of the list; the paid items follow it and make the total.
        ReDim recibo.ServicoVectoValor(pagtos.Rows.Count)
        ' ReDim with the count gives Count + 1 items, e.g. 3 payments make items 0 to 3, so
        ' payment i lands in item i + 1 and item 0 keeps an empty description.
        recibo.ServicoVectoValor(0).Descricao = ""
        For i As Integer = 0 To pagtos.Rows.Count - 1
            With recibo.ServicoVectoValor(i + 1)
                ' Every item repeats the receivable's description and due date; only the value and
                ' date change per payment.
                .Descricao = dgvCONTAS.CurrentRow.Cells("descricao").Value.ToString
                ' When service, product and note are all empty the item reads e.g. "Conta 57".
                If .Descricao = "" Then .Descricao = DLLSessao.TraduzPalavra("Conta") & " " & contaID.ToString
                .Vencimento = CDate(dgvCONTAS.CurrentRow.Cells("vencimento").Value).ToString("dd/MM/yyyy")
                .ValorPago = CDbl(pagtos.Rows(i)("pagto_valor")).ToString("0.00")
                ' Each payment is printed as cash.
                .Especie = DLLSessao.TraduzPalavra("Dinheiro")
                .DataPagamento = CDate(pagtos.Rows(i)("pagto_data")).ToString("dd/MM/yyyy")
            End With
        Next

        Dim report As New Stimulsoft.Report.StiReport
        report.ReportName = DLLSessao.TraduzPalavra("Recibo")
        ' The receipt's data are registered under the name "recibo" before the report is
        ' configured and shown.
        report.RegData("recibo", rel.PagamentoReciboConvencional(recibo))
        Comum.modPUBLICO.ConfiguraRelatorio(report, Nothing, DLLSessao.CaminhoApp, NomePrograma)
        report.Show()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
