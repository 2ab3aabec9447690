' Builds the data for the accounts-receivable reports: a detailed list by service, a summary per
' service, and a detailed list by product. Each function returns a stuRELATORIO holding the
' DataTable, a translated subtitle describing the filters applied, and a company logo. Each
' function assembles one SQL string over contas_receber. The string joins a derived table that
' collapses each account's payments into its latest payment date and total paid, then adds a WHERE
' built from the optional filters, then ordering or grouping. Explicit filters append both a
' condition to comandoDiv and a label to periodoTxt. The user's classification and company
' restrictions and the exclusion of inactive people only narrow the query. All three functions
' rely on minhaSESSAO for translation, querying and the current user's restrictions.
Partial Public Class Relatorios

    ''' <summary>
    ''' Returns one row per receivable account with its service, instructor, person, due date and
    ''' amount, plus the latest payment date and summed paid amount. Integer ID parameters of 0 or
    ''' less switch their filter off, and the matching name parameters are used only in the
    ''' subtitle. TipoData chooses whether the period applies to due dates or to payment dates.
    ''' </summary>
    Public Function DtRelContasReceberServicoCompleto(DataIni As Date, DataFim As Date, PessoaID As Integer, PessoaNome As String, _
                                                      ServicoID As Integer, ServicoNome As String, ClassificacaoID As Integer, ClassificacaoNome As String, _
                                                      TipoServicoID As Integer, TipoServicoNome As String, TipoPagamentoID As Integer, TipoPagamentoNome As String, _
                                                      TurmaID As Integer, TurmaNome As String, Status As Integer, TipoData As Integer, _
                                                      UsuarioID As Integer, UsuarioPagamento As Boolean, Ordem As TipoOrdenacaoContasReceber, Decrescente As Boolean, _
                                                      PessoasDesligadas As Boolean) As stuRELATORIO

        Dim ret As New stuRELATORIO
        ' comando holds the whole SQL. comandoDiv collects WHERE conditions, each beginning with
        ' the five characters " and " or " AND ", so the leading one can be cut off when they are
        ' joined.
        Dim comando, comandoDiv As New Text.StringBuilder
        Dim cons As New Comum.Consultas(minhaSESSAO)
        Dim dt As DataTable
        Dim cliEmpresas As Empresas
        Dim periodoTxt As New Text.StringBuilder
        Dim usuRestr As Comum.Usuarios
        Dim restr, restrEmpresa As String
        Dim empresaID As Integer = 0

        cliEmpresas = New Empresas(minhaSESSAO, False, False)
        usuRestr = New Comum.Usuarios(minhaSESSAO)

        ' empresa_id is selected only to pick the logo, and it is removed from the table before
        ' the result is returned.
        comando.Append("select s.id as servico_id, s.descricao as servico, i.nome as instrutor, p.n_folha, ")
        comando.Append("p.nome, cr.id, cr.vencimento, cr.valor, crp.pagto_data, crp.pagto_valor, p.empresa_id ")
        comando.Append("from contas_receber cr ")

        ' An inner join keeps only accounts with at least one payment passing the subquery's
        ' filters, which is needed whenever the report is about payments (a payment type, a
        ' payment-date period or payments recorded by a given user). Otherwise the left join also
        ' keeps unpaid accounts, with null pagto_data and pagto_valor.
        If TipoPagamentoID > 0 Or TipoData = CInt(Comum.TpData.pagto_data) Or (UsuarioID > 0 And UsuarioPagamento) Then
            comando.Append(" inner join ")
        Else
            comando.Append(" left join ")
        End If

        ' The derived table groups payments by account, so each account joins to at most one row:
        ' max gives the latest payment date and sum the total paid. For example, payments of 50
        ' and 30 within the filter become one row with pagto_valor 80.
        comando.Append(" (select max(crp.pagto_data) as pagto_data, sum(crp.pagto_valor) as pagto_valor, conta_receber_id ")
        comando.Append("from contas_receber_pagtos crp WHERE ")

        ' This condition ends in " and " because one of the two date branches below always
        ' follows, so the subquery's WHERE is always completed.
        If UsuarioID > 0 And UsuarioPagamento Then
            comando.Append(" crp.alteracao_usu_id = ")
            comando.Append(UsuarioID.ToString())
            comando.Append(" and ")
        End If

        ' With a due-date period, payments count only for accounts due within the range, whenever
        ' they were paid. With a payment-date period, only payments made within the range count,
        ' and the outer query adds no due-date condition.
        If TipoData = CInt(Comum.TpData.vencimento_conta) Then
            comando.Append(" crp.conta_receber_id in ( ")
            comando.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            comando.Append(" i.vencimento >= ")
            comando.Append(cons.DataSQL(DataIni))
            comando.Append(" and i.vencimento <= ")
            comando.Append(cons.DataSQL(DataFim))
            comando.Append(" ) ")
        Else
            comando.Append(" crp.pagto_data >= ")
            comando.Append(cons.DataSQL(DataIni))
            comando.Append(" and crp.pagto_data <= ")
            comando.Append(cons.DataSQL(DataFim))
        End If

        ' The parameter is one higher than the stored pagto_tipo, leaving 0 to mean no filter; for
        ' example, TipoPagamentoID 3 filters pagto_tipo = 2.
        If TipoPagamentoID > 0 Then
            comando.Append(" AND crp.pagto_tipo = ")
            comando.Append((TipoPagamentoID - 1).ToString())
        End If

        comando.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")


        comando.Append("inner join pessoas p on cr.pessoa_id = p.id ")
        comando.Append("inner join servicos s on cr.servico_id = s.id ")
        ' The instructor is left-joined, so services without one still appear with a null
        ' instructor.
        comando.Append("left join pessoas i on s.instrutor_id = i.id ")

        ' The pessoas_turmas join is added only when a turma is requested; its pt.turma_id
        ' condition is appended to comandoDiv further down.
        If TurmaID > 0 Then
            comando.Append("inner join pessoas_turmas pt on pt.pessoa_id = cr.pessoa_id ")
        End If

        ' The due-date range is applied again to the accounts themselves, because the left join
        ' alone would keep accounts due outside the range with null payment columns.
        If TipoData = CInt(Comum.TpData.vencimento_conta) Then
            comandoDiv.Append(" and cr.vencimento >= ")
            comandoDiv.Append(cons.DataSQL(DataIni))
            comandoDiv.Append(" and cr.vencimento <= ")
            comandoDiv.Append(cons.DataSQL(DataFim))

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If

        ' The subtitle reads as the translated date kind followed by "de DataIni até DataFim. " in
        ' dd/MM/yyyy, then one "Label: name. " segment per active filter.
        periodoTxt.Append(" ")
        periodoTxt.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        periodoTxt.Append(" ")
        periodoTxt.Append(DataIni.ToString("dd/MM/yyyy"))
        periodoTxt.Append(" ")
        periodoTxt.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        periodoTxt.Append(" ")
        periodoTxt.Append(DataFim.ToString("dd/MM/yyyy"))
        periodoTxt.Append(". ")

        If PessoaID > 0 Then
            comandoDiv.Append(" and p.id = ")
            comandoDiv.Append(PessoaID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(PessoaNome)
            periodoTxt.Append(". ")
        End If

        If ServicoID > 0 Then
            comandoDiv.Append(" and cr.servico_id = ")
            comandoDiv.Append(ServicoID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Serviço", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(ServicoNome)
            periodoTxt.Append(". ")
        End If

        ' A chosen classification replaces the user's classification restrictions. Only when none
        ' is chosen is the string from RetornaRestricoesClassif appended, directly after "in", so
        ' a non-empty result serves as the SQL list; an empty string adds nothing.
        If ClassificacaoID > 0 Then
            comandoDiv.Append(" and p.classificacao_id = ")
            comandoDiv.Append(ClassificacaoID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(ClassificacaoNome)
            periodoTxt.Append(". ")
        Else
            restr = usuRestr.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restr.Length > 0 Then
                comandoDiv.Append(" and p.classificacao_id in ")
                comandoDiv.Append(restr)
            End If
        End If

        If TipoServicoID > 0 Then
            comandoDiv.Append(" and s.tipo_servico_id = ")
            comandoDiv.Append(TipoServicoID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Tipo de Serviço", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(TipoServicoNome)
            periodoTxt.Append(". ")
        End If

        ' The payment type was already applied inside the payments subquery, so here it only adds
        ' the subtitle label.
        If TipoPagamentoID > 0 Then
            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(TipoPagamentoNome)
            periodoTxt.Append(". ")
        End If

        If TurmaID > 0 Then
            comandoDiv.Append(" and pt.turma_id = ")
            comandoDiv.Append(TurmaID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Turma", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(TurmaNome)
            periodoTxt.Append(". ")
        End If

        ' The user's company restriction is applied whenever it is non-empty, whatever other
        ' filters are set, and it is not mentioned in the subtitle.
        restrEmpresa = usuRestr.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restrEmpresa.Length > 0 Then
            comandoDiv.Append(" and p.empresa_id in ")
            comandoDiv.Append(restrEmpresa)
        End If

        ' When UsuarioPagamento is false, the user filter targets the user recorded on the account
        ' itself. When it is true, the filter was applied to the payments inside the subquery
        ' instead.
        If UsuarioID > 0 And (Not UsuarioPagamento) Then
            comandoDiv.Append(" and cr.alteracao_usu_id = ")
            comandoDiv.Append(UsuarioID.ToString())
        End If

        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                periodoTxt.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                periodoTxt.Append(" ")
            End If

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            periodoTxt.Append(": ")
            ' The user's name is looked up by UsuarioID. It is preceded by the translated
            ' "Pagamentos" when the filter is on payments.
            periodoTxt.Append(New Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
            periodoTxt.Append(". ")
        End If

        ' Status 1 keeps settled accounts and 2 keeps unsettled ones. The BooleanSQL value
        ' completes the comparison appended just before.
        If Status > 0 Then
            comandoDiv.Append(" and cr.quitado = ")
            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            periodoTxt.Append(": ")
            If Status = 1 Then
                comandoDiv.Append(cons.BooleanSQL(True))
                periodoTxt.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                comandoDiv.Append(cons.BooleanSQL(False))
                periodoTxt.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            periodoTxt.Append(". ")
        End If

        ' Unless inactive people are requested, persons in the Desligado state are excluded; this
        ' condition adds no subtitle label.
        If PessoasDesligadas = False Then
            comandoDiv.Append(" AND p.estado <> ")
            comandoDiv.Append(CInt(Comum.TipoEstadoPessoa.Desligado))
        End If

        ' Substring(5) drops the leading " and " of the first condition, so " and p.id = 7 and
        ' cr.servico_id = 3" becomes "p.id = 7 and cr.servico_id = 3". An empty comandoDiv
        ' produces no WHERE at all.
        If comandoDiv.Length > 0 Then comando.Append(" WHERE " & comandoDiv.ToString.Substring(5))
        comando.Append(" order by ")

        ' Rows are grouped by service description first and the chosen key sorts within each
        ' service; for example, Ordem Pessoa gives "order by s.descricao, p.nome". For Servico the
        ' prefix is skipped so the key is not repeated.
        If Ordem <> TipoOrdenacaoContasReceber.Servico Then
            comando.Append("s.descricao, ")
        End If

        Select Case Ordem
            Case TipoOrdenacaoContasReceber.DataPrevisto
                comando.Append("cr.vencimento")
            Case TipoOrdenacaoContasReceber.DataRealizado
                comando.Append("crp.pagto_data")
            Case TipoOrdenacaoContasReceber.Pessoa
                comando.Append("p.nome")
            Case TipoOrdenacaoContasReceber.Matricula
                comando.Append("p.n_folha")
            Case TipoOrdenacaoContasReceber.Servico, TipoOrdenacaoContasReceber.Produto
                comando.Append("s.descricao")
            Case TipoOrdenacaoContasReceber.NConta
                comando.Append("cr.id")
            Case TipoOrdenacaoContasReceber.ValorPrevisto
                comando.Append("cr.valor")
            Case TipoOrdenacaoContasReceber.ValorRealizado
                comando.Append("crp.pagto_valor")
        End Select

        ' " desc" applies only to the last key, so the service grouping stays ascending while the
        ' chosen key is reversed.
        If Decrescente Then
            comando.Append(" desc")
        End If


        dt = cons.RetornaTabela(comando.ToString, 0, False)

        ' The logo follows the company of the first row's person, falling back to company 1 when
        ' there are no rows. This read must come before the column is removed.
        If dt.Rows.Count > 0 Then
            empresaID = CInt(dt.Rows(0)("empresa_id"))
        Else
            empresaID = 1
        End If

        ' The column is removed after the logo lookup so it does not reach the report table.
        dt.Columns.Remove("empresa_id")

        ret.DT = dt
        ret.Subtitulo = periodoTxt.ToString()
        ret.Logo = cliEmpresas.RetornaLogo(empresaID)

        Return ret
    End Function

    ''' <summary>
    ''' Returns one row per service with its count of accounts, total due, number settled and total
    ''' paid, using the same filters as the detailed version. All account-level filters apply inside
    ''' the totals derived table before grouping by servico_id. The outer inner join to servicos
    ''' leaves out services with no matching accounts.
    ''' </summary>
    Public Function DtRelContasReceberServicoResumido(DataIni As Date, DataFim As Date, PessoaID As Integer, PessoaNome As String, _
                                                       ServicoID As Integer, ServicoNome As String, ClassificacaoID As Integer, ClassificacaoNome As String, _
                                                       TipoServicoID As Integer, TipoServicoNome As String, TipoPagamentoID As Integer, TipoPagamentoNome As String, _
                                                       TurmaID As Integer, TurmaNome As String, Status As Integer, TipoData As Integer, _
                                                       UsuarioID As Integer, UsuarioPagamento As Boolean, Ordem As TipoOrdenacaoContasReceber, Decrescente As Boolean, _
                                                       PessoasDesligadas As Boolean) As stuRELATORIO

        Dim ret As New stuRELATORIO
        Dim comando, comandoDiv As New Text.StringBuilder
        Dim cons As New Comum.Consultas(minhaSESSAO)
        Dim dt As DataTable
        Dim cliEmpresas As Empresas
        Dim periodoTxt As New Text.StringBuilder
        Dim usuRestr As Comum.Usuarios
        Dim restr As String

        cliEmpresas = New Empresas(minhaSESSAO, False, False)
        usuRestr = New Comum.Usuarios(minhaSESSAO)

        comando.Append("select s.descricao as servico, i.nome as instrutor, totais.quantidade, totais.valor, totais.quitados, totais.pagto_valor ")
        comando.Append("from servicos s ")
        ' quitados counts settled accounts by adding 1 for each row whose quitado is true, so 5
        ' accounts with 3 settled give quantidade 5 and quitados 3. The pagto_valor sum adds the
        ' per-account totals from the payments derived table, and accounts without payments
        ' contribute nulls, which sum ignores.
        comando.Append("inner join (select cr.servico_id, count(cr.id) as quantidade, sum(cr.valor) as valor, sum(case when cr.quitado = ")
        comando.Append(cons.BooleanSQL(True))
        comando.Append(" then 1 else 0 end) as quitados, sum(crp.pagto_valor) as pagto_valor ")
        comando.Append("from contas_receber cr ")

        If TipoPagamentoID > 0 Or TipoData = CInt(Comum.TpData.pagto_data) Or (UsuarioID > 0 And UsuarioPagamento) Then
            comando.Append(" inner join ")
        Else
            comando.Append(" left join ")
        End If

        comando.Append(" (select max(crp.pagto_data) as pagto_data, sum(crp.pagto_valor) as pagto_valor, conta_receber_id ")
        comando.Append("from contas_receber_pagtos crp WHERE ")

        If UsuarioID > 0 And UsuarioPagamento Then
            comando.Append(" crp.alteracao_usu_id = ")
            comando.Append(UsuarioID.ToString())
            comando.Append(" and ")
        End If

        If TipoData = CInt(Comum.TpData.vencimento_conta) Then
            comando.Append(" crp.conta_receber_id in ( ")
            comando.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            comando.Append(" i.vencimento >= ")
            comando.Append(cons.DataSQL(DataIni))
            comando.Append(" and i.vencimento <= ")
            comando.Append(cons.DataSQL(DataFim))
            comando.Append(" ) ")
        Else
            comando.Append(" crp.pagto_data >= ")
            comando.Append(cons.DataSQL(DataIni))
            comando.Append(" and crp.pagto_data <= ")
            comando.Append(cons.DataSQL(DataFim))
        End If

        If TipoPagamentoID > 0 Then
            comando.Append(" AND crp.pagto_tipo = ")
            comando.Append((TipoPagamentoID - 1).ToString())
        End If

        comando.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")

        ' servicos is not joined inside the totals table; it is joined only in the outer query,
        ' which is why the service-type filter below uses a subquery.
        comando.Append("inner join pessoas p on cr.pessoa_id = p.id ")

        If TurmaID > 0 Then
            ' Here the turma join goes through p.id, which equals cr.pessoa_id by the join just
            ' above.
            comando.Append("inner join pessoas_turmas pt on pt.pessoa_id = p.id ")
        End If

        If TipoData = CInt(Comum.TpData.vencimento_conta) Then
            comandoDiv.Append(" and cr.vencimento >= ")
            comandoDiv.Append(cons.DataSQL(DataIni))
            comandoDiv.Append(" and cr.vencimento <= ")
            comandoDiv.Append(cons.DataSQL(DataFim))

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If

        periodoTxt.Append(" ")
        periodoTxt.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        periodoTxt.Append(" ")
        periodoTxt.Append(DataIni.ToString("dd/MM/yyyy"))
        periodoTxt.Append(" ")
        periodoTxt.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        periodoTxt.Append(" ")
        periodoTxt.Append(DataFim.ToString("dd/MM/yyyy"))
        periodoTxt.Append(". ")

        If PessoaID > 0 Then
            comandoDiv.Append(" and p.id = ")
            comandoDiv.Append(PessoaID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(PessoaNome)
            periodoTxt.Append(". ")
        End If

        If ServicoID > 0 Then
            comandoDiv.Append(" and cr.servico_id = ")
            comandoDiv.Append(ServicoID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Serviço", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(ServicoNome)
            periodoTxt.Append(". ")
        End If

        If ClassificacaoID > 0 Then
            comandoDiv.Append(" and p.classificacao_id = ")
            comandoDiv.Append(ClassificacaoID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(ClassificacaoNome)
            periodoTxt.Append(". ")
        Else
            restr = usuRestr.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restr.Length > 0 Then
                comandoDiv.Append(" and p.classificacao_id in ")
                comandoDiv.Append(restr)
            End If
        End If

        If TipoServicoID > 0 Then
            ' The service type is resolved through a subquery on servicos, because only
            ' contas_receber, the payments table, pessoas and optionally pessoas_turmas are in
            ' scope inside totals.
            comandoDiv.Append(" and cr.servico_id in (select ts.id from servicos ts where ts.tipo_servico_id = ")
            comandoDiv.Append(TipoServicoID.ToString())
            comandoDiv.Append(")")

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Tipo de Serviço", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(TipoServicoNome)
            periodoTxt.Append(". ")
        End If

        If TipoPagamentoID > 0 Then
            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(TipoPagamentoNome)
            periodoTxt.Append(". ")
        End If

        If TurmaID > 0 Then
            comandoDiv.Append(" and pt.turma_id = ")
            comandoDiv.Append(TurmaID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Turma", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(TurmaNome)
            periodoTxt.Append(". ")
        End If

        ' restr is reused for the company restrictions once the classification check has finished
        ' with it.
        restr = usuRestr.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restr.Length > 0 Then
            comandoDiv.Append(" and p.empresa_id in ")
            comandoDiv.Append(restr)
        End If

        If UsuarioID > 0 And (Not UsuarioPagamento) Then
            comandoDiv.Append(" and cr.alteracao_usu_id = ")
            comandoDiv.Append(UsuarioID.ToString())
        End If

        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                periodoTxt.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                periodoTxt.Append(" ")
            End If

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(New Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
            periodoTxt.Append(". ")
        End If

        If Status > 0 Then
            comandoDiv.Append(" and cr.quitado = ")
            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            periodoTxt.Append(": ")
            If Status = 1 Then
                comandoDiv.Append(cons.BooleanSQL(True))
                periodoTxt.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                comandoDiv.Append(cons.BooleanSQL(False))
                periodoTxt.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            periodoTxt.Append(". ")
        End If

        If PessoasDesligadas = False Then
            comandoDiv.Append(" AND p.estado <> ")
            comandoDiv.Append(CInt(Comum.TipoEstadoPessoa.Desligado))
        End If

        ' The WHERE closes inside the derived table, before its group by, so the filters act on
        ' individual accounts rather than on per-service totals.
        If comandoDiv.Length > 0 Then comando.Append(" WHERE " & comandoDiv.ToString.Substring(5))

        comando.Append(" group by cr.servico_id) totais on totais.servico_id = s.id ")

        ' The instructor is joined after grouping, as a left join, so services without one keep
        ' their totals.
        comando.Append("left join pessoas i on s.instrutor_id = i.id ")
        comando.Append("order by s.descricao")

        dt = cons.RetornaTabela(comando.ToString, 0, False)

        ret.DT = dt
        ret.Subtitulo = periodoTxt.ToString()
        ' The logo is always company 1 here, since the summary rows carry no empresa_id.
        ret.Logo = cliEmpresas.RetornaLogo(1)

        Return ret
    End Function

    ''' <summary>
    ''' Product version of the detailed report, with the same payments subquery, join choice and
    ''' filter handling. Accounts are joined to produtos through cr.produto_id, and this version has
    ''' no instructor or turma. Because that join is an inner join, accounts without a matching
    ''' product are dropped.
    ''' </summary>
    Public Function DtRelContasReceberProdutoCompleto(DataIni As Date, DataFim As Date, PessoaID As Integer, PessoaNome As String, _
                                                      ProdutoID As Integer, ProdutoNome As String, ClassificacaoID As Integer, ClassificacaoNome As String, _
                                                      TipoProdutoID As Integer, TipoProdutoNome As String, TipoPagamentoID As Integer, TipoPagamentoNome As String, _
                                                      Status As Integer, TipoData As Integer, _
                                                      UsuarioID As Integer, UsuarioPagamento As Boolean, Ordem As TipoOrdenacaoContasReceber, Decrescente As Boolean, _
                                                      PessoasDesligadas As Boolean) As stuRELATORIO

        Dim ret As New stuRELATORIO
        Dim comando, comandoDiv As New Text.StringBuilder
        Dim cons As New Comum.Consultas(minhaSESSAO)
        Dim dt As DataTable
        Dim cliEmpresas As Empresas
        Dim periodoTxt As New Text.StringBuilder
        Dim usuRestr As Comum.Usuarios
        Dim restr, restrEmpresa As String
        Dim empresaID As Integer = 0

        cliEmpresas = New Empresas(minhaSESSAO, False, False)
        usuRestr = New Comum.Usuarios(minhaSESSAO)

        comando.Append("select pr.id as produto_id, pr.descricao as produto, p.n_folha, ")
        comando.Append("p.nome, cr.id, cr.vencimento, cr.valor, crp.pagto_data, crp.pagto_valor, p.empresa_id ")
        comando.Append("from contas_receber cr ")

        If TipoPagamentoID > 0 Or TipoData = CInt(Comum.TpData.pagto_data) Or (UsuarioID > 0 And UsuarioPagamento) Then
            comando.Append(" inner join ")
        Else
            comando.Append(" left join ")
        End If

        comando.Append(" (select max(crp.pagto_data) as pagto_data, sum(crp.pagto_valor) as pagto_valor, conta_receber_id ")
        comando.Append("from contas_receber_pagtos crp WHERE ")

        If UsuarioID > 0 And UsuarioPagamento Then
            comando.Append(" crp.alteracao_usu_id = ")
            comando.Append(UsuarioID.ToString())
            comando.Append(" and ")
        End If

        If TipoData = CInt(Comum.TpData.vencimento_conta) Then
            comando.Append(" crp.conta_receber_id in ( ")
            comando.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            comando.Append(" i.vencimento >= ")
            comando.Append(cons.DataSQL(DataIni))
            comando.Append(" and i.vencimento <= ")
            comando.Append(cons.DataSQL(DataFim))
            comando.Append(" ) ")
        Else
            comando.Append(" crp.pagto_data >= ")
            comando.Append(cons.DataSQL(DataIni))
            comando.Append(" and crp.pagto_data <= ")
            comando.Append(cons.DataSQL(DataFim))
        End If

        If TipoPagamentoID > 0 Then
            comando.Append(" AND crp.pagto_tipo = ")
            comando.Append((TipoPagamentoID - 1).ToString())
        End If

        comando.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")

        comando.Append("inner join pessoas p on cr.pessoa_id = p.id ")
        comando.Append("inner join produtos pr on cr.produto_id = pr.id ")

        If TipoData = CInt(Comum.TpData.vencimento_conta) Then
            comandoDiv.Append(" and cr.vencimento >= ")
            comandoDiv.Append(cons.DataSQL(DataIni))
            comandoDiv.Append(" and cr.vencimento <= ")
            comandoDiv.Append(cons.DataSQL(DataFim))

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If

        periodoTxt.Append(" ")
        periodoTxt.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        periodoTxt.Append(" ")
        periodoTxt.Append(DataIni.ToString("dd/MM/yyyy"))
        periodoTxt.Append(" ")
        periodoTxt.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        periodoTxt.Append(" ")
        periodoTxt.Append(DataFim.ToString("dd/MM/yyyy"))
        periodoTxt.Append(". ")

        If PessoaID > 0 Then
            comandoDiv.Append(" and p.id = ")
            comandoDiv.Append(PessoaID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(PessoaNome)
            periodoTxt.Append(". ")
        End If

        If ProdutoID > 0 Then
            comandoDiv.Append(" and cr.produto_id = ")
            comandoDiv.Append(ProdutoID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Produto", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(ProdutoNome)
            periodoTxt.Append(". ")
        End If

        If ClassificacaoID > 0 Then
            comandoDiv.Append(" and p.classificacao_id = ")
            comandoDiv.Append(ClassificacaoID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(ClassificacaoNome)
            periodoTxt.Append(". ")
        Else
            restr = usuRestr.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restr.Length > 0 Then
                comandoDiv.Append(" and p.classificacao_id in ")
                comandoDiv.Append(restr)
            End If
        End If

        ' The product type is checked on the joined produtos row, so no subquery is needed here.
        If TipoProdutoID > 0 Then
            comandoDiv.Append(" and pr.tipo_produto_id = ")
            comandoDiv.Append(TipoProdutoID.ToString())

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(TipoProdutoNome)
            periodoTxt.Append(". ")
        End If

        If TipoPagamentoID > 0 Then
            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(TipoPagamentoNome)
            periodoTxt.Append(". ")
        End If

        If UsuarioID > 0 And (Not UsuarioPagamento) Then
            comandoDiv.Append(" and cr.alteracao_usu_id = ")
            comandoDiv.Append(UsuarioID.ToString())
        End If

        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                periodoTxt.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                periodoTxt.Append(" ")
            End If

            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            periodoTxt.Append(": ")
            periodoTxt.Append(New Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
            periodoTxt.Append(". ")
        End If

        ' The company restriction comes after the user filter in this function; the order of
        ' conditions does not change the result, because all are joined by "and".
        restrEmpresa = usuRestr.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restrEmpresa.Length > 0 Then
            comandoDiv.Append(" and p.empresa_id in ")
            comandoDiv.Append(restrEmpresa)
        End If

        If Status > 0 Then
            comandoDiv.Append(" and cr.quitado = ")
            periodoTxt.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            periodoTxt.Append(": ")
            If Status = 1 Then
                comandoDiv.Append(cons.BooleanSQL(True))
                periodoTxt.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                comandoDiv.Append(cons.BooleanSQL(False))
                periodoTxt.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            periodoTxt.Append(". ")
        End If

        If PessoasDesligadas = False Then
            comandoDiv.Append(" AND p.estado <> ")
            comandoDiv.Append(CInt(Comum.TipoEstadoPessoa.Desligado))
        End If

        If comandoDiv.Length > 0 Then comando.Append(" WHERE " & comandoDiv.ToString.Substring(5))
        comando.Append(" order by ")

        ' Rows are grouped by product description first. Produto and Servico both map to
        ' pr.descricao, and ordering by Produto skips the prefix.
        If Ordem <> TipoOrdenacaoContasReceber.Produto Then
            comando.Append("pr.descricao, ")
        End If

        Select Case Ordem
            Case TipoOrdenacaoContasReceber.DataPrevisto
                comando.Append("cr.vencimento")
            Case TipoOrdenacaoContasReceber.DataRealizado
                comando.Append("crp.pagto_data")
            Case TipoOrdenacaoContasReceber.Pessoa
                comando.Append("p.nome")
            Case TipoOrdenacaoContasReceber.Matricula
                comando.Append("p.n_folha")
            Case TipoOrdenacaoContasReceber.Produto, TipoOrdenacaoContasReceber.Servico
                comando.Append("pr.descricao")
            Case TipoOrdenacaoContasReceber.NConta
                comando.Append("cr.id")
            Case TipoOrdenacaoContasReceber.ValorPrevisto
                comando.Append("cr.valor")
            Case TipoOrdenacaoContasReceber.ValorRealizado
                comando.Append("crp.pagto_valor")
        End Select

        If Decrescente Then
            comando.Append(" desc")
        End If

        dt = cons.RetornaTabela(comando.ToString, 0, False)

        ' As in the service report, the first row's company chooses the logo, with company 1 when
        ' the result is empty, and the column is dropped afterwards.
        If dt.Rows.Count > 0 Then
            empresaID = CInt(dt.Rows(0)("empresa_id"))
        Else
            empresaID = 1
        End If

        dt.Columns.Remove("empresa_id")

        ret.DT = dt
        ret.Subtitulo = periodoTxt.ToString()
        ret.Logo = cliEmpresas.RetornaLogo(empresaID)

        Return ret
    End Function

End Class
