' Builds two accounts-receivable reports. The detailed one has a row per payment and the
' summarized one has a row per receivable. Each returns a stuRELATORIO holding the data table, a
' translated subtitle and a company logo. Each method writes SQL text into a StringBuilder from
' its filter parameters, adding the matching translated subtitle phrase next to each filter, and
' runs it through Consultas.RetornaTabela. Filter IDs of zero or less are skipped, and the current
' user's classification and company restrictions are added on top of the caller's choices. After
' the query, ContasReceber may drop people by financial situation, the first row's empresa_id
' picks the logo, and that column is removed before returning.
Imports System.Text
Imports Galnelia.Comum
Imports System.Data
Imports Galnelia.Comum.modPUBLICO

Partial Public Class Relatorios

    ''' <summary>
    ''' Returns the detailed report. The left join to contas_receber_pagtos yields one row per
    ''' payment, so a receivable paid in two installments appears twice, and one with no payments
    ''' appears once with empty payment columns. Each *Nome argument is used only as subtitle text
    ''' beside its ID.
    ''' </summary>
    Public Function DtRelContasReceber(ByVal DataIni As Date, ByVal DataFim As Date, ByVal PessoaID As Integer, ByVal PessoaNome As String, ByVal ServicoID As Integer, ByVal ServicoNome As String, ByVal ProdutoID As Integer, ByVal ProdutoNome As String, ByVal ClassificacaoID As Integer, ByVal ClassificacaoNome As String, ByVal Status As Integer, ByVal TipoData As Integer, ByVal TurmaID As Integer, ByVal Ordem As TipoOrdenacaoContasReceber, ByVal Decrescente As Boolean, ByVal TipoServicoID As Integer, ByVal TipoServicoNome As String, ByVal TipoProdutoID As Integer, ByVal TipoProdutoNome As String, ByVal UsuarioID As Integer, ByVal UsuarioPagamento As Boolean, ByVal TipoPagamentoID As Integer, ByVal TipoPagamentoNome As String, ByVal PessoasDesligadas As Boolean, situacaoFinanceira As TiposSituacaoFinanceira) As stuRELATORIO
        Dim stRETORNO As New stuRELATORIO
        Dim asSQL As New Text.StringBuilder
        Dim objCONSULTAS As New Consultas(minhaSESSAO)
        Dim rsTABELA As DataTable
        Dim objEMPRESAS As Empresas
        Dim cod As Integer
        Dim sbSubTitulo As New StringBuilder
        Dim restricoes As String
        cod = 0
        objEMPRESAS = New Empresas(minhaSESSAO, False, False)
        Dim Usuarios As New Usuarios(minhaSESSAO)
        ' The case expression shows the product description when the receivable has a product and
        ' otherwise the service description, so each row carries a single item name in the servico
        ' column.
        asSQL.Append("select p.id, p.n_folha, p.n_identificador, p.nome, c.descricao as classificacao, p.empresa_id, ")
        asSQL.Append("cr.id as crid, cr.vencimento as data, case when cr.produto_id is null then s.descricao else pr.descricao end as servico, cr.valor, cr.quitado, cr.observacao, ")
        asSQL.Append("crp.pagto_data, crp.pagto_valor, crp.pagto_tipo, cc.descricao as conta_corrente ")
        asSQL.Append("from contas_receber cr ")
        asSQL.Append("left join contas_receber_pagtos crp on cr.id = crp.conta_receber_id ")
        asSQL.Append("left join contas_correntes cc on crp.conta_corrente_id = cc.id ")
        asSQL.Append("left join servicos s on cr.servico_id = s.id ")
        asSQL.Append("left join produtos pr on cr.produto_id = pr.id ")
        asSQL.Append("inner join pessoas p on cr.pessoa_id = p.id ")
        asSQL.Append("inner join classificacoes c on p.classificacao_id = c.id ")
        ' The class filter is written as an inner join rather than a WHERE condition, so
        ' receivables of people not enrolled in that class drop out.
        If TurmaID > 0 Then
            asSQL.Append("inner join pessoas_turmas pt on pt.pessoa_id = cr.pessoa_id ")
            asSQL.Append("and pt.turma_id = ")
            asSQL.Append(TurmaID.ToString())
            asSQL.Append(" ")
        End If
        asSQL.Append(" WHERE ")

        ' This optional condition comes first and ends with its own "and" because one date range
        ' below is always written, which gives every later filter a preceding condition to follow
        ' with a leading "and".
        If UsuarioID > 0 And UsuarioPagamento = True Then
            asSQL.Append(" crp.alteracao_usu_id = ")
            asSQL.Append(UsuarioID.ToString())
            asSQL.Append(" and ")
        End If

        ' Any TipoData other than vencimento_conta filters on payment date. Because crp comes from
        ' a left join, receivables without payments have a null pagto_data and fail the
        ' comparison, so that mode shows only paid rows.
        If TipoData = CInt(TpData.vencimento_conta) Then
            asSQL.Append(" cr.vencimento >= ")
            asSQL.Append(objCONSULTAS.DataSQL(DataIni))
            asSQL.Append(" and cr.vencimento <= ")
            asSQL.Append(objCONSULTAS.DataSQL(DataFim))
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            asSQL.Append(" crp.pagto_data >= ")
            asSQL.Append(objCONSULTAS.DataSQL(DataIni))
            asSQL.Append(" and crp.pagto_data <= ")
            asSQL.Append(objCONSULTAS.DataSQL(DataFim))
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If
        ' The subtitle opens with the date basis and range, as "Vencimento de dd/MM/yyyy até
        ' dd/MM/yyyy. ", with the connecting words lowercased, before any per-filter phrases are
        ' added.
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower())
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(DataIni.ToString("dd/MM/yyyy"))
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower())
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(DataFim.ToString("dd/MM/yyyy"))
        sbSubTitulo.Append(". ")

        If PessoaID > 0 Then
            asSQL.Append(" and p.id = ")
            asSQL.Append(PessoaID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(PessoaNome)
            sbSubTitulo.Append(". ")
        End If

        If ServicoID > 0 Then
            asSQL.Append(" and cr.servico_id = ")
            asSQL.Append(ServicoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Serviço", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(ServicoNome)
            sbSubTitulo.Append(". ")
        End If

        If TipoServicoID > 0 Then
            asSQL.Append(" and s.tipo_servico_id = ")
            asSQL.Append(TipoServicoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Serviço", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(TipoServicoNome)
            sbSubTitulo.Append(". ")
        End If

        If ProdutoID > 0 Then
            asSQL.Append(" and cr.produto_id = ")
            asSQL.Append(ProdutoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Produto", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(ProdutoNome)
            sbSubTitulo.Append(". ")
        End If

        If TipoProdutoID > 0 Then
            asSQL.Append(" and pr.tipo_produto_id = ")
            asSQL.Append(TipoProdutoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(TipoProdutoNome)
            sbSubTitulo.Append(". ")
        End If

        ' The filter uses 0 for "none", while stored pagto_tipo codes start at 0, so the ID is
        ' shifted down by one. TipoPagamentoID 1 matches code 0, which the naming loop below shows
        ' as Dinheiro.
        If TipoPagamentoID > 0 Then
            asSQL.Append(" and crp.pagto_tipo = ")
            asSQL.Append((TipoPagamentoID - 1).ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(TipoPagamentoNome)
            sbSubTitulo.Append(". ")
        End If

        ' The user's classification restrictions apply only when no classification is chosen
        ' explicitly. The returned text is placed right after "in", so it must already form the
        ' complete SQL list, and an empty string adds nothing.
        If ClassificacaoID > 0 Then
            asSQL.Append(" and p.classificacao_id = ")
            asSQL.Append(ClassificacaoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(ClassificacaoNome)
            sbSubTitulo.Append(". ")
        Else
            restricoes = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restricoes.Length > 0 Then
                asSQL.Append(" and p.classificacao_id in ")
                asSQL.Append(restricoes)
            End If
        End If

        ' The class name for the subtitle comes from a separate query, read from the first column
        ' of its first row.
        If TurmaID > 0 Then
            Dim tbTurmas As DataTable = objCONSULTAS.RetornaTabela("select nome from turmas where id = " & TurmaID.ToString, 0, False)
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Turma", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(tbTurmas.Rows(0).Item(0).ToString)
            sbSubTitulo.Append(". ")
        End If

        ' Without UsuarioPagamento, the user filter targets the receivable's alteracao_usu_id
        ' instead of the payment's, which was handled at the start of the WHERE clause.
        If UsuarioID > 0 And UsuarioPagamento = False Then
            asSQL.Append(" and cr.alteracao_usu_id = ")
            asSQL.Append(UsuarioID.ToString())
        End If

        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                sbSubTitulo.Append(" ")
            End If
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append((New Usuarios(minhaSESSAO).RetornaNome(UsuarioID)))
            sbSubTitulo.Append(". ")
        End If

        ' Company restrictions are applied on every call, independent of the filter arguments.
        restricoes = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricoes.Length > 0 Then
            asSQL.Append(" and p.empresa_id in ")
            asSQL.Append(restricoes)
        End If

        ' Status 1 keeps settled accounts, Status 2 keeps unsettled ones, and 0 applies no status
        ' filter.
        If Status > 0 Then
            asSQL.Append(" and cr.quitado = ")
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            sbSubTitulo.Append(": ")
            If Status = 1 Then
                asSQL.Append(objCONSULTAS.BooleanSQL(True))
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                asSQL.Append(objCONSULTAS.BooleanSQL(False))
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            sbSubTitulo.Append(". ")
        End If

        ' Unless PessoasDesligadas is set, people in the Desligado state are excluded, with the
        ' enum appended as its integer value.
        If PessoasDesligadas = False Then
            asSQL.Append(" AND p.estado <> ")
            asSQL.Append(CInt(TipoEstadoPessoa.Desligado))
        End If

        asSQL.Append(" order by ")

        ' For any order other than person or registration number, p.nome is placed first so rows
        ' stay grouped by person. For example, Ordem NConta with Decrescente gives "order by
        ' p.nome, cr.id desc", where desc affects only cr.id.
        If Ordem <> TipoOrdenacaoContasReceber.Pessoa And Ordem <> TipoOrdenacaoContasReceber.Matricula Then
            asSQL.Append("p.nome, ")
        End If

        Select Case Ordem
            Case TipoOrdenacaoContasReceber.DataPrevisto
                asSQL.Append("cr.vencimento")
            Case TipoOrdenacaoContasReceber.DataRealizado
                asSQL.Append("crp.pagto_data")
            Case TipoOrdenacaoContasReceber.Pessoa
                asSQL.Append("p.nome")
            Case TipoOrdenacaoContasReceber.Matricula
                asSQL.Append("p.n_folha")
            Case TipoOrdenacaoContasReceber.Servico
                asSQL.Append("s.descricao")
            Case TipoOrdenacaoContasReceber.Produto
                asSQL.Append("pr.descricao")
            Case TipoOrdenacaoContasReceber.NConta
                asSQL.Append("cr.id")
            Case TipoOrdenacaoContasReceber.ValorPrevisto
                asSQL.Append("cr.valor")
            Case TipoOrdenacaoContasReceber.ValorRealizado
                asSQL.Append("crp.pagto_valor")
        End Select

        If Decrescente Then
            asSQL.Append(" desc")
        End If

        rsTABELA = objCONSULTAS.RetornaTabela(asSQL.ToString, 0, False)
        ' A new string column receives the translated payment type name, since the numeric code
        ' column cannot hold text.
        rsTABELA.Columns.Add("pagto_tipo_nome", GetType(String))

        For Each row As DataRow In rsTABELA.Rows
            ' Rows without a payment keep a null name, and codes outside 0 to 5 also stay null
            ' because no case matches them.
            If Not row.Item("pagto_tipo") Is DBNull.Value Then
                Select Case CByte(row.Item("pagto_tipo"))
                    Case 0
                        row.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Dinheiro", False, False)
                    Case 1
                        row.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Cheque", False, False)
                    Case 2
                        row.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Cartão de Crédito", False, False)
                    Case 3
                        row.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Cartão de Débito", False, False)
                    Case 4
                        row.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Transferência Bancária", False, False)
                    Case 5
                        row.Item("pagto_tipo_nome") = minhaSESSAO.TraduzPalavra("Outro", False, False)
                End Select
            End If
        Next

        ' The numeric column is removed before the rename so the text column can take the name
        ' pagto_tipo without a duplicate-name clash. Consumers then read the name where the code
        ' used to be.
        rsTABELA.Columns.Remove("pagto_tipo")
        rsTABELA.Columns.Item("pagto_tipo_nome").ColumnName = "pagto_tipo"

        If situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            Dim contasReceber As New ContasReceber(minhaSESSAO)
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Situação Financeira", False, False))
            sbSubTitulo.Append(": ")
            If situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(rsTABELA, True, "id")
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Liberado", False, False))
            Else
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(rsTABELA, False, "id")
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Bloqueado", False, False))
            End If
            sbSubTitulo.Append(". ")
        End If

        ' The logo comes from the company of the first remaining row, so the sort order decides
        ' which company is used when rows span several. An empty result falls back to company 1.
        If rsTABELA.Rows.Count > 0 Then
            cod = CType(rsTABELA.Rows(0).Item("empresa_id"), Integer)
        Else
            cod = 1
        End If

        ' empresa_id is needed only to pick the logo, so it is removed from the report table.
        rsTABELA.Columns.Remove("empresa_id")

        ' The config value must equal the exact text "True"; any other value, including a
        ' different casing, leaves n_identificador unmasked.
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            modPUBLICO.OcultaColuna(rsTABELA, "n_identificador")
        End If

        stRETORNO.DT = rsTABELA
        stRETORNO.Subtitulo = sbSubTitulo.ToString
        stRETORNO.Logo = objEMPRESAS.RetornaLogo(cod)
        Return stRETORNO
    End Function

    ''' <summary>
    ''' Returns the summarized report with one row per receivable, built from a subquery that
    ''' aggregates payments per account into the latest payment date and the sum of payment values.
    ''' Outer filters are gathered in asSQL2 and joined into the WHERE clause at the end. Unlike the
    ''' detailed report, no p.nome key is put in front of the order.
    ''' </summary>
    Public Function DtRelContasReceberResumido(ByVal DataIni As Date, ByVal DataFim As Date, ByVal PessoaID As Integer, ByVal PessoaNome As String, ByVal ServicoID As Integer, ByVal ServicoNome As String, ByVal ProdutoID As Integer, ByVal ProdutoNome As String, ByVal ClassificacaoID As Integer, ByVal ClassificacaoNome As String, ByVal Status As Integer, ByVal TipoData As Integer, ByVal TurmaID As Integer, ByVal Ordem As TipoOrdenacaoContasReceber, ByVal Decrescente As Boolean, ByVal TipoServicoID As Integer, ByVal TipoServicoNome As String, ByVal TipoProdutoID As Integer, ByVal TipoProdutoNome As String, ByVal UsuarioID As Integer, ByVal UsuarioPagamento As Boolean, ByVal TipoPagamentoID As Integer, ByVal TipoPagamentoNome As String, ByVal PessoasDesligadas As Boolean, situacaoFinanceira As TiposSituacaoFinanceira) As stuRELATORIO
        Dim stRETORNO As New stuRELATORIO
        Dim asSQL As New Text.StringBuilder
        Dim asSQL2 As New Text.StringBuilder
        Dim objCONSULTAS As New Consultas(minhaSESSAO)
        Dim rsTABELA As DataTable
        Dim objEMPRESAS As Empresas
        Dim cod As Integer
        Dim sbSubTitulo As New StringBuilder
        Dim restricoes As String
        cod = 0
        objEMPRESAS = New Empresas(minhaSESSAO, False, False)
        Dim Usuarios As New Usuarios(minhaSESSAO)

        ' crp.* brings the subquery's three columns: pagto_data, pagto_valor and conta_receber_id.
        ' p.id is selected only when the financial-situation filter needs it, and it is dropped
        ' after that filter runs.
        asSQL.Append("select p.empresa_id, p.n_folha, p.nome, cr.id as conta_numero, case when cr.produto_id is null then s.descricao else pr.descricao end as servico, cr.vencimento, cr.valor, crp.* ")
        If situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            asSQL.Append(", p.id ")
        End If
        asSQL.Append("from contas_receber cr ")
        asSQL.Append("inner join pessoas p on p.id = cr.pessoa_id ")
        asSQL.Append("left join servicos s on s.id = cr.servico_id ")
        asSQL.Append("left join produtos pr on pr.id = cr.produto_id ")
        ' The subquery is inner-joined when a payment-side filter is active, so accounts with no
        ' matching payments drop out. Otherwise a left join keeps unpaid accounts, with null
        ' payment columns.
        If TipoPagamentoID > 0 Or TipoData = CInt(TpData.pagto_data) Or (UsuarioID > 0 And UsuarioPagamento = True) Then
            asSQL.Append(" inner join ")
        Else
            asSQL.Append(" left join ")
        End If
        ' Aggregation example: payments of 100 and 50 on two dates give one row with pagto_valor
        ' 150 and the later of the two dates.
        asSQL.Append(" (select max(crp.pagto_data) as pagto_data, sum(crp.pagto_valor) as pagto_valor, conta_receber_id ")
        asSQL.Append("from contas_receber_pagtos crp WHERE ")

        ' The user condition ends with its own "and" because one of the date conditions below is
        ' always written inside the subquery.
        If UsuarioID > 0 And UsuarioPagamento = True Then
            asSQL.Append(" crp.alteracao_usu_id = ")
            asSQL.Append(UsuarioID.ToString())
            asSQL.Append(" and ")
        End If

        ' By due date, the subquery aggregates only payments of accounts due in the range, and the
        ' same due date range is applied again to the outer query through asSQL2.
        If TipoData = CInt(TpData.vencimento_conta) Then
            asSQL.Append(" crp.conta_receber_id in ( ")
            asSQL.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            asSQL.Append(" i.vencimento >= ")
            asSQL.Append(objCONSULTAS.DataSQL(DataIni))
            asSQL.Append(" and i.vencimento <= ")
            asSQL.Append(objCONSULTAS.DataSQL(DataFim))
            asSQL.Append(" ) ")
        Else
            ' By payment date, only payments inside the range are summed, so an account paid both
            ' inside and outside the range shows only the in-range total and latest in-range date.
            ' No outer date condition is added, because the inner join already keeps only accounts
            ' with an in-range payment.
            asSQL.Append(" crp.pagto_data >= ")
            asSQL.Append(objCONSULTAS.DataSQL(DataIni))
            asSQL.Append(" and crp.pagto_data <= ")
            asSQL.Append(objCONSULTAS.DataSQL(DataFim))
        End If

        ' The payment type filter sits inside the subquery, so the sum covers only payments of
        ' that type, with the same minus-one shift as the detailed report.
        If TipoPagamentoID > 0 Then
            asSQL.Append(" AND crp.pagto_tipo = ")
            asSQL.Append((TipoPagamentoID - 1).ToString())
        End If

        ' Grouping by conta_receber_id makes the joined subquery produce at most one row per
        ' receivable, so the outer query cannot repeat an account.
        asSQL.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")

        If TurmaID > 0 Then
            asSQL.Append(" inner join pessoas_turmas pt on pt.pessoa_id = cr.pessoa_id and ")
            asSQL.Append(" pt.turma_id = ")
            asSQL.Append(TurmaID.ToString())
            asSQL.Append(" ")
        End If

        ' Every outer condition in asSQL2 starts with a five-character " and " prefix, which is
        ' stripped from the first one when the WHERE clause is built.
        If TipoData = CInt(TpData.vencimento_conta) Then
            asSQL2.Append(" and cr.vencimento >= ")
            asSQL2.Append(objCONSULTAS.DataSQL(DataIni))
            asSQL2.Append(" and cr.vencimento <= ")
            asSQL2.Append(objCONSULTAS.DataSQL(DataFim))
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower())
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(DataIni.ToString("dd/MM/yyyy"))
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower())
        sbSubTitulo.Append(" ")
        sbSubTitulo.Append(DataFim.ToString("dd/MM/yyyy"))
        sbSubTitulo.Append(". ")

        If PessoaID > 0 Then
            asSQL2.Append(" and p.id = ")
            asSQL2.Append(PessoaID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(PessoaNome)
            sbSubTitulo.Append(". ")
        End If

        ' Without UsuarioPagamento, the user filter moves to the receivable's own alteracao_usu_id
        ' on the outer query.
        If UsuarioID > 0 And UsuarioPagamento = False Then
            asSQL2.Append(" and cr.alteracao_usu_id = ")
            asSQL2.Append(UsuarioID.ToString())
        End If

        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                sbSubTitulo.Append(" ")
            End If
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append((New Usuarios(minhaSESSAO).RetornaNome(UsuarioID)))
            sbSubTitulo.Append(". ")
        End If

        If ServicoID > 0 Then
            asSQL2.Append(" and cr.servico_id = ")
            asSQL2.Append(ServicoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Serviço", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(ServicoNome)
            sbSubTitulo.Append(". ")
        End If

        If TipoServicoID > 0 Then
            asSQL2.Append(" and s.tipo_servico_id = ")
            asSQL2.Append(TipoServicoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Serviço", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(TipoServicoNome)
            sbSubTitulo.Append(". ")
        End If

        If ProdutoID > 0 Then
            asSQL2.Append(" and cr.produto_id = ")
            asSQL2.Append(ProdutoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Produto", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(ProdutoNome)
            sbSubTitulo.Append(". ")
        End If

        If TipoProdutoID > 0 Then
            asSQL2.Append(" and pr.tipo_produto_id = ")
            asSQL2.Append(TipoProdutoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(TipoProdutoNome)
            sbSubTitulo.Append(". ")
        End If

        ' Payment type only adds subtitle text here, because its filter is already written into
        ' the subquery.
        If TipoPagamentoID > 0 Then
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(TipoPagamentoNome)
            sbSubTitulo.Append(". ")
        End If

        If ClassificacaoID > 0 Then
            asSQL2.Append(" and p.classificacao_id = ")
            asSQL2.Append(ClassificacaoID.ToString())
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(ClassificacaoNome)
            sbSubTitulo.Append(". ")
        Else
            restricoes = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restricoes.Length > 0 Then
                asSQL2.Append(" and p.classificacao_id in ")
                asSQL2.Append(restricoes)
            End If
        End If

        If TurmaID > 0 Then
            Dim tbTurmas As DataTable = objCONSULTAS.RetornaTabela("select nome from turmas where id = " & TurmaID.ToString, 0, False)
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Turma", False, False))
            sbSubTitulo.Append(": ")
            sbSubTitulo.Append(tbTurmas.Rows(0).Item(0).ToString)
            sbSubTitulo.Append(". ")
        End If

        ' Company restrictions are applied on every call, as in the detailed report.
        restricoes = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricoes.Length > 0 Then
            asSQL2.Append(" and p.empresa_id in ")
            asSQL2.Append(restricoes)
        End If

        If Status > 0 Then
            asSQL2.Append(" and cr.quitado = ")
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            sbSubTitulo.Append(": ")
            If Status = 1 Then
                asSQL2.Append(objCONSULTAS.BooleanSQL(True))
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                asSQL2.Append(objCONSULTAS.BooleanSQL(False))
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            sbSubTitulo.Append(". ")
        End If

        If PessoasDesligadas = False Then
            asSQL2.Append(" AND p.estado <> ")
            asSQL2.Append(CInt(TipoEstadoPessoa.Desligado))
        End If

        ' Substring(5) drops the leading " and " or " AND " of the first condition, so " and p.id
        ' = 7 and cr.servico_id = 3" becomes " WHERE p.id = 7 and cr.servico_id = 3". With no
        ' outer condition, no WHERE is added.
        If asSQL2.Length > 0 Then asSQL.Append(" WHERE " & asSQL2.ToString.Substring(5))

        asSQL.Append(" order by ")
        ' Sorting by crp columns uses the aggregated values, so DataRealizado orders by latest
        ' payment date and ValorRealizado by total paid.
        Select Case Ordem
            Case TipoOrdenacaoContasReceber.DataPrevisto
                asSQL.Append("cr.vencimento")
            Case TipoOrdenacaoContasReceber.DataRealizado
                asSQL.Append("crp.pagto_data")
            Case TipoOrdenacaoContasReceber.Pessoa
                asSQL.Append("p.nome")
            Case TipoOrdenacaoContasReceber.Matricula
                asSQL.Append("p.n_folha")
            Case TipoOrdenacaoContasReceber.Servico
                asSQL.Append("s.descricao")
            Case TipoOrdenacaoContasReceber.Produto
                asSQL.Append("pr.descricao")
            Case TipoOrdenacaoContasReceber.NConta
                asSQL.Append("cr.id")
            Case TipoOrdenacaoContasReceber.ValorPrevisto
                asSQL.Append("cr.valor")
            Case TipoOrdenacaoContasReceber.ValorRealizado
                asSQL.Append("crp.pagto_valor")
        End Select

        If Decrescente Then
            asSQL.Append(" desc")
        End If

        ' Per-payment columns such as pagto_tipo are not produced here, so this table needs no
        ' payment-type name mapping.
        rsTABELA = objCONSULTAS.RetornaTabela(asSQL.ToString, 0, False)

        If situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            Dim contasReceber As New ContasReceber(minhaSESSAO)
            sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Situação Financeira", False, False))
            sbSubTitulo.Append(": ")
            If situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(rsTABELA, True, "id")
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Liberado", False, False))
            Else
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(rsTABELA, False, "id")
                sbSubTitulo.Append(minhaSESSAO.TraduzPalavra("Bloqueado", False, False))
            End If
            ' The id column was selected only for this filter, so it is removed here. When the
            ' filter is off, the column was never selected.
            rsTABELA.Columns.Remove("id")
            sbSubTitulo.Append(". ")
        End If

        ' As in the detailed report, the first row's company picks the logo and an empty result
        ' falls back to company 1.
        If rsTABELA.Rows.Count > 0 Then
            cod = CType(rsTABELA.Rows(0).Item("empresa_id"), Integer)
        Else
            cod = 1
        End If

        rsTABELA.Columns.Remove("empresa_id")

        stRETORNO.DT = rsTABELA
        stRETORNO.Subtitulo = sbSubTitulo.ToString
        stRETORNO.Logo = objEMPRESAS.RetornaLogo(cod)
        Return stRETORNO
    End Function

End Class
