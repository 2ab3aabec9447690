' Builds the data tables for four reports: a daily cash flow with a running balance, a day-by-day
' version of that flow for charts, a list of people by birthday, and each person's latest access
' event. Each function builds a SQL string in a StringBuilder from its arguments and runs it
' through Consultas.RetornaTabela. It then reshapes the returned DataTable in memory by adding,
' computing and dropping columns and by inserting or deleting rows, and packs it with a company
' logo and, in most cases, a translated subtitle. DtRelFluxoCaixaGrafico calls
' DtRelFluxoCaixaSimples and depends on its rows being sorted by date with an opening-balance row
' first. DtRelFluxoCaixaSimples also returns its closing balance through a ByRef argument, so that
' consecutive calls can carry a balance from one to the next.
Partial Public Class Relatorios

    ''' <summary>
    ''' TipoPeriodo 0 reads forecast dates and values; any other value reads due dates, actual
    ''' totals and received payments. TipoMovimentacao 0 combines payables and receivables, 1 keeps
    ''' only receivables (entrada) and 2 keeps only payables (saida). UltimoSaldo, when it has a
    ''' value, replaces the computed opening balance, and on return it holds the closing balance.
    ''' </summary>
    Public Function DtRelFluxoCaixaSimples(ByVal TipoPeriodo As Integer, ByVal DataIni As Date, ByVal DataFim As Date, ByVal ContaCorrenteID As Integer, ByVal TipoMovimentacao As Integer, ByRef UltimoSaldo As Double?, ByVal UsarBomPara As Boolean) As stuRELATORIO
        Dim stuRet As New stuRELATORIO()
        Dim cConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim empresas As New Empresas(minhaSESSAO)
        Dim contasCorrentes As New Galnelia.Comum.ContasCorrentes(minhaSESSAO)
        Dim dt As DataTable, dr As DataRow
        Dim sql As New System.Text.StringBuilder()
        Dim subtitulo As New System.Text.StringBuilder()
        Dim saldo As Double
        Dim i As Integer

        ' The outer query sums a derived table "fluxo" per date, so payables and receivables that
        ' fall on the same day end up in one row.
        sql.Append("select fluxo.data, ")

        ' Whichever side is left out is still selected as a null column, so the table always has
        ' data, entrada and saida for the balance loop below.
        If TipoMovimentacao = 2 Then
            sql.Append("null as entrada, ")
        Else
            sql.Append("sum(fluxo.entrada) as entrada, ")
        End If

        If TipoMovimentacao = 1 Then
            sql.Append("null as saida ")
        Else
            sql.Append("sum(fluxo.saida) as saida ")
        End If

        sql.Append("from (")

        ' The payables subquery is included for modes 0 and 2.
        If TipoMovimentacao <> 1 Then
            sql.Append("select ")

            ' In forecast mode the date and amount come from previsao_data and previsao_valor.
            ' Otherwise they come from vencimento and valor_total.
            If TipoPeriodo = 0 Then
                sql.Append("cp.previsao_data as data, ")
            Else
                sql.Append("cp.vencimento as data, ")
            End If

            sql.Append("null as entrada, ")

            If TipoPeriodo = 0 Then
                sql.Append("sum(cp.previsao_valor) as saida ")
            Else
                sql.Append("sum(cp.valor_total) as saida ")
            End If

            sql.Append("from contas_pagar cp ")
            sql.Append("where cp.conta_corrente_id = ")
            sql.Append(ContaCorrenteID.ToString())

            ' In realised mode, payables with no valor_total yet are left out.
            If TipoPeriodo = 1 Then
                sql.Append(" and cp.valor_total is not null ")
            End If

            If TipoPeriodo = 0 Then
                sql.Append(" group by cp.previsao_data")
            Else
                sql.Append(" group by cp.vencimento")
            End If
        End If

        ' UNION ALL is needed only when both subqueries are present. In modes 1 and 2 only one
        ' subquery is built.
        If TipoMovimentacao = 0 Then
            sql.Append(" union all ")
        End If

        If TipoMovimentacao <> 2 Then
            ' In forecast mode receivables are summed per vencimento from contas_receber. In
            ' realised mode they come from the payments recorded in contas_receber_pagtos.
            If TipoPeriodo = 0 Then
                sql.Append("select cr.vencimento as data, ")
                sql.Append("sum(cr.valor) as entrada, ")
                sql.Append("null as saida ")
                sql.Append("from contas_receber cr group by cr.vencimento ")
            Else

                ' With UsarBomPara, a payment made by a cheque that has a bom_para date is placed
                ' on that date instead of pagto_data. The left join keeps payments that have no
                ' cheque.
                If UsarBomPara Then
                    sql.Append("select case when (crp.cheque_id is not null and ch.bom_para is not null) then ch.bom_para else crp.pagto_data end as data, ")
                Else
                    sql.Append("select crp.pagto_data as data, ")
                End If

                sql.Append("sum(crp.pagto_valor) as entrada, ")
                sql.Append("null as saida ")
                sql.Append("from contas_receber_pagtos crp ")

                If UsarBomPara Then
                    sql.Append(" left join cheques ch on ch.id = crp.cheque_id ")
                End If

                sql.Append("where crp.conta_corrente_id = ")
                sql.Append(ContaCorrenteID.ToString())
                sql.Append(" group by crp.pagto_data")

                ' cheque_id and bom_para must be grouped because the selected date expression
                ' depends on them. The outer group by then merges rows that resolve to the same
                ' date.
                If UsarBomPara Then
                    sql.Append(", crp.cheque_id, ch.bom_para")
                End If
            End If
        End If

        ' The date range is applied to the derived fluxo.data, so it filters on whichever date was
        ' chosen above: forecast, due, payment or bom_para.
        sql.Append(") fluxo ")
        sql.Append("where fluxo.data >= ")
        sql.Append(cConsultas.DataSQL(DataIni))
        sql.Append(" and fluxo.data <= ")
        sql.Append(cConsultas.DataSQL(DataFim))
        sql.Append(" group by fluxo.data order by fluxo.data")

        dt = cConsultas.RetornaTabela(sql.ToString(), 0, False)

        ' A synthetic opening row is dated the day before DataIni and has no movements. Its saldo
        ' is the starting balance that the loop builds on.
        dt.Columns.Add("saldo", GetType(Double))
        dr = dt.NewRow()
        dr("data") = DataIni.AddDays(-1)
        dr("entrada") = DBNull.Value
        dr("saida") = DBNull.Value
        dr("saldo") = RetornaSaldoInicialFluxoCaixa(ContaCorrenteID, DataIni)

        ' A balance passed in by the caller wins over the one computed by
        ' RetornaSaldoInicialFluxoCaixa.
        If UltimoSaldo.HasValue Then
            dr("saldo") = UltimoSaldo
        Else
            dr("saldo") = RetornaSaldoInicialFluxoCaixa(ContaCorrenteID, DataIni)
        End If

        ' The opening row must sit at index 0 because each row's balance is taken from the row
        ' before it.
        dt.Rows.InsertAt(dr, 0)
        ' Seeding saldo here means that, when the query returns no rows, the closing balance
        ' handed back is the opening balance.
        saldo = CDbl(dr("saldo"))

        ' Each row's balance is the previous balance plus entrada minus saida, with null treated
        ' as zero. For example, an opening balance of 1000, then a day with 200 in and 50 out,
        ' gives 1150; a next day with only 300 out gives 850. The result is correct only because
        ' the query orders rows by date.
        For i = 1 To dt.Rows.Count - 1
            saldo = CDbl(dt.Rows(i - 1).Item("saldo"))

            If dt.Rows(i).Item("entrada") IsNot DBNull.Value Then
                saldo += CDbl(dt.Rows(i).Item("entrada"))
            End If

            If dt.Rows(i).Item("saida") IsNot DBNull.Value Then
                saldo -= CDbl(dt.Rows(i).Item("saida"))
            End If

            dt.Rows(i).Item("saldo") = saldo
        Next

        ' The subtitle reads like "Período Previsto: 01/03/2024 até 31/03/2024. ", and each word
        ' passes through TraduzPalavra.
        subtitulo.Append(minhaSESSAO.TraduzPalavra("Período"))
        subtitulo.Append(" ")
        If TipoPeriodo = 0 Then
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Previsto"))
        Else
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Realizado"))
        End If
        subtitulo.Append(": ")
        subtitulo.Append(DataIni.ToString("dd/MM/yyyy"))
        subtitulo.Append(" ")
        subtitulo.Append(minhaSESSAO.TraduzPalavra("até").ToLower)
        subtitulo.Append(" ")
        subtitulo.Append(DataFim.ToString("dd/MM/yyyy"))
        subtitulo.Append(". ")

        ' The account name is added only in realised mode.
        If TipoPeriodo <> 0 Then
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Conta Corrente"))
            subtitulo.Append(": ")
            subtitulo.Append(contasCorrentes.RetornaDescricao(ContaCorrenteID))
            subtitulo.Append(". ")
        End If

        ' Mode 1 adds "Somente Contas a Receber. " and mode 2 adds "Somente Contas a Pagar. ".
        If TipoMovimentacao > 0 Then
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Somente"))
            subtitulo.Append(" ")

            If TipoMovimentacao = 1 Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Contas a Receber"))
            ElseIf TipoMovimentacao = 2 Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Contas a Pagar"))
            End If

            subtitulo.Append(". ")
        End If

        stuRet.DT = dt
        stuRet.Logo = empresas.RetornaLogo(1)
        stuRet.Subtitulo = subtitulo.ToString()

        ' Writing back the last running balance lets the caller pass it as the opening balance of
        ' a following period.
        UltimoSaldo = saldo
        Return stuRet
    End Function

    ''' <summary>
    ''' Fills the gaps in the cash-flow table so that every day from DataIni to DataFim has a row,
    ''' each carrying the latest balance before it. UltimoSaldo is ByVal here, so the closing
    ''' balance set by DtRelFluxoCaixaSimples does not reach this function's caller.
    ''' </summary>
    Public Function DtRelFluxoCaixaGrafico(ByVal TipoPeriodo As Integer, ByVal DataIni As Date, ByVal DataFim As Date, ByVal ContaCorrenteID As Integer, ByVal TipoMovimentacao As Integer, ByVal UsarBomPara As Boolean, ByVal UltimoSaldo As Double?) As stuRELATORIO
        Dim i, j, PosSaldo As Integer
        Dim Saldo As Double
        Dim ret As stuRELATORIO = DtRelFluxoCaixaSimples(TipoPeriodo, DataIni, DataFim, ContaCorrenteID, TipoMovimentacao, UltimoSaldo, UsarBomPara)
        Dim dr As DataRow
        Dim span As TimeSpan = DataFim.Subtract(DataIni)

        ' The chart uses only data and saldo, so the movement columns are dropped.
        ret.DT.Columns.Remove("entrada")
        ret.DT.Columns.Remove("saida")

        ' span.Days counts both ends. DataIni on the 1st and DataFim on the 5th give i from 0 to
        ' 4, which is five days.
        For i = 0 To span.Days
            PosSaldo = -1
            Saldo = 0

            ' The sorted rows are scanned for day i. A row on that exact day means nothing is
            ' inserted. The first later row stops the scan. Otherwise the index and balance of the
            ' last earlier row are kept. The opening row, dated DataIni minus one day, is always
            ' earlier than any day in the range.
            For j = 0 To ret.DT.Rows.Count - 1
                If CDate(ret.DT.Rows(j).Item("data")) = DataIni.AddDays(i) Then
                    PosSaldo = -1
                    Exit For
                ElseIf CDate(ret.DT.Rows(j).Item("data")) > DataIni.AddDays(i) Then
                    Exit For
                Else
                    PosSaldo = j
                    Saldo = CDbl(ret.DT.Rows(j).Item("saldo"))
                End If
            Next

            ' The new row goes right after the last earlier row, which keeps the table sorted for
            ' later iterations. For example, with rows for day -1 (1000), day 0 (1150) and day 2
            ' (850), day 1 is inserted at index 2 with 1150.
            If PosSaldo <> -1 Then
                dr = ret.DT.NewRow()
                dr("data") = DataIni.AddDays(i)
                dr("saldo") = Saldo
                ret.DT.Rows.InsertAt(dr, PosSaldo + 1)
            End If
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Lists active people who have a birth date, filtered by the fields of Dados. The table has
    ''' formatted birthday and age columns, optionally narrowed by financial situation. If
    ''' Pessoas_Valida_Datas does not return OK, its code is returned and dt is Nothing.
    ''' </summary>
    Public Function DtRelAniversariantes(ByVal Dados As stuREL_PESSOAS) As stuLISTAPESSOAS
        Dim idade, empresaId As Integer
        Dim dataNasc As Date
        Dim stuRet As New stuLISTAPESSOAS
        Dim cConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim empresas As New Empresas(minhaSESSAO)
        Dim usuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim dr As System.Data.DataRow
        Dim strRestricao As String
        Dim CondicaoSQL As New System.Text.StringBuilder
        Dim sql As New System.Text.StringBuilder


        stuRet.resultado = Pessoas_Valida_Datas(Dados)

        If stuRet.resultado <> Relatorios.ResultadoListagemPessoas.OK Then
            stuRet.dt = Nothing
            Return stuRet
        End If

        ' Every condition below starts with " and" because it is appended after the fixed WHERE
        ' clause. The ORDER BY is also added to this builder.
        CondicaoSQL.Length = 0

        ' No wildcard is added, so this matches exactly unless the caller supplies one. Single
        ' quotes are doubled to keep the literal intact.
        If Dados.n_identificador.Trim().Length <> 0 Then
            CondicaoSQL.Append(" and pessoas.n_identificador like '")
            CondicaoSQL.Append(Dados.n_identificador.Replace("'", "''"))
            CondicaoSQL.Append("'")
        End If

        ' The name filter is a case-insensitive prefix match, with "%" added only at the end.
        If Dados.nome.Trim().Length <> 0 Then
            CondicaoSQL.Append(" and ucase(pessoas.nome) like ucase('")
            CondicaoSQL.Append(Dados.nome.Replace("'", "''"))
            CondicaoSQL.Append("%')")
        End If

        If Dados.empresa_id <> 0 Then
            CondicaoSQL.Append(" AND pessoas.empresa_id = ")
            CondicaoSQL.Append(Dados.empresa_id)
        End If

        If Dados.classificacao_id <> 0 Then
            CondicaoSQL.Append(" AND pessoas.classificacao_id = ")
            CondicaoSQL.Append(Dados.classificacao_id)
        End If

        ' The filtroN fields filter only when they are above zero, while empresa_id and
        ' classificacao_id filter whenever they are non-zero.
        If Dados.filtro1_id > 0 Then
            CondicaoSQL.Append(" and pessoas.filtro1_id = ")
            CondicaoSQL.Append(Dados.filtro1_id)
        End If

        If Dados.filtro2_id > 0 Then
            CondicaoSQL.Append(" and pessoas.filtro2_id = ")
            CondicaoSQL.Append(Dados.filtro2_id)
        End If

        If Dados.filtro3_id > 0 Then
            CondicaoSQL.Append(" and pessoas.filtro3_id = ")
            CondicaoSQL.Append(Dados.filtro3_id)
        End If

        If Dados.filtro4_id > 0 Then
            CondicaoSQL.Append(" and pessoas.filtro4_id = ")
            CondicaoSQL.Append(Dados.filtro4_id)
        End If

        If Dados.filtro5_id > 0 Then
            CondicaoSQL.Append(" and pessoas.filtro5_id = ")
            CondicaoSQL.Append(Dados.filtro5_id)
        End If

        ' A situacao of -1 means any state.
        If Dados.situacao <> -1 Then
            CondicaoSQL.Append(" AND pessoas.estado = ")
            CondicaoSQL.Append(Dados.situacao)
        End If

        If Dados.horarios_id <> 0 Then
            CondicaoSQL.Append(" AND pessoas.horario_id = ")
            CondicaoSQL.Append(Dados.horarios_id)
        End If

        If Dados.nivel_id <> 0 Then
            CondicaoSQL.Append(" AND pessoas.nivel_id = ")
            CondicaoSQL.Append(Dados.nivel_id)
        End If

        ' "__/__/____" is the empty input mask. Both ends must be filled before the range applies,
        ' and Date.Parse reads the text with the current culture.
        If Dados.validade_ini <> "__/__/____" And Dados.validade_fim <> "__/__/____" Then
            CondicaoSQL.Append(" AND pessoas.validade_data_ini >= ")
            CondicaoSQL.Append(cConsultas.DataSQL(Date.Parse(Dados.validade_ini)))
            CondicaoSQL.Append(" AND pessoas.validade_data_fim <= ")
            CondicaoSQL.Append(cConsultas.DataSQL(Date.Parse(Dados.validade_fim)))
        End If

        ' Birthdays are compared as day + 100 × month, taken from "dd/MM". For example, "10/03" to
        ' "20/04" becomes 310 to 420, and a birth on 15/03 gives 315, which is inside. Both bounds
        ' are joined by AND, so the start value must not be greater than the end value.
        If Dados.aniversario_ini <> "__/__" And Dados.aniversario_fim <> "__/__" Then
            CondicaoSQL.Append(" AND DAY(pessoas.nascimento) + (100 * MONTH(pessoas.nascimento)) >= ")
            CondicaoSQL.Append(CInt(Dados.aniversario_ini.Substring(0, 2)) + ((CInt(Dados.aniversario_ini.Substring(3, 2))) * 100))
            CondicaoSQL.Append(" AND DAY(pessoas.nascimento) + (100 * MONTH(pessoas.nascimento)) <= ")
            CondicaoSQL.Append(CInt(Dados.aniversario_fim.Substring(0, 2)) + ((CInt(Dados.aniversario_fim.Substring(3, 2))) * 100))
        End If

        If Dados.inclusao_inicio <> "__/__/____" And Dados.inclusao_fim <> "__/__/____" Then
            CondicaoSQL.Append(" AND pessoas.criacao_data >= ")
            CondicaoSQL.Append(cConsultas.DataSQL(Date.Parse(Dados.inclusao_inicio)))
            CondicaoSQL.Append(" AND pessoas.criacao_data <= ")
            CondicaoSQL.Append(cConsultas.DataSQL(Date.Parse(Dados.inclusao_fim)))
        End If

        If Dados.obs.Trim().Length > 0 Then
            CondicaoSQL.Append(" AND UCASE(pessoas.obs) LIKE UCASE('%")
            CondicaoSQL.Append(Dados.obs.Replace("'", "''"))
            CondicaoSQL.Append("%')")
        End If

        ' These join conditions rely on veiculos and pessoas_veiculos being added to the FROM
        ' list, which happens under the same placa test further down.
        If Dados.placa.Trim().Length > 0 Then
            CondicaoSQL.Append(" and pessoas_veiculos.pessoa_id = pessoas.id and pessoas_veiculos.veiculo_id = veiculos.id")
            CondicaoSQL.Append(" and ucase(veiculos.placa) like ucase('%")
            CondicaoSQL.Append(Dados.placa.Replace("'", "''"))
            CondicaoSQL.Append("%')")
        End If

        ' Restrictions on the current user's classifications apply only when no single
        ' classification was chosen. The returned text is appended right after "in", so it must
        ' already be a parenthesised list.
        strRestricao = usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

        If strRestricao.Length <> 0 And Dados.classificacao_id = 0 Then
            CondicaoSQL.Append(" and pessoas.classificacao_id in ")
            CondicaoSQL.Append(strRestricao)
        End If

        strRestricao = usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If strRestricao.Length <> 0 And Dados.empresa_id = 0 Then
            CondicaoSQL.Append(" and pessoas.empresa_id in ")
            CondicaoSQL.Append(strRestricao)
        End If


        CondicaoSQL.Append(" ORDER BY ")

        ' Any ordering value not listed here falls back to the person's name.
        Select Case Dados.ordem
            Case Galnelia.Comum.OrdenacaoListagemPessoas.Matricula
                CondicaoSQL.Append("pessoas.n_identificador")

            Case Galnelia.Comum.OrdenacaoListagemPessoas.Horario
                CondicaoSQL.Append("horarios.nome")

            Case Galnelia.Comum.OrdenacaoListagemPessoas.Classificacao
                CondicaoSQL.Append("classificacoes.descricao")

            Case Galnelia.Comum.OrdenacaoListagemPessoas.Nivel
                CondicaoSQL.Append("niveis.descricao")

            Case Galnelia.Comum.OrdenacaoListagemPessoas.Situacao
                CondicaoSQL.Append("pessoas.estado")

            Case Galnelia.Comum.OrdenacaoListagemPessoas.Vencimento
                CondicaoSQL.Append("pessoas.validade_data_fim")

            Case Galnelia.Comum.OrdenacaoListagemPessoas.Empresa
                CondicaoSQL.Append("empresas.nome")

            Case Galnelia.Comum.OrdenacaoListagemPessoas.Aniversario
                CondicaoSQL.Append("month(pessoas.nascimento), day(pessoas.nascimento)")

            Case Else
                CondicaoSQL.Append("pessoas.nome")

        End Select

        ' pessoas.id is fetched only for the financial-situation step. empresa_id is fetched to
        ' pick the logo. Both columns are dropped before returning.
        sql.Append("select pessoas.nome, pessoas.email, pessoas.nascimento as nasc, pessoas.empresa_id ")

        If Dados.situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            sql.Append(", pessoas.id ")
        End If

        ' Tables are joined through WHERE conditions. pessoas is listed last so that the optional
        ' inner join on pessoas_turmas attaches to it.
        sql.Append("from classificacoes, empresas, horarios, niveis ")

        If Dados.placa.Trim().Length > 0 Then
            sql.Append(", veiculos, pessoas_veiculos ")
        End If

        sql.Append(", pessoas ")

        If Dados.TurmaID > 0 Then
            sql.Append("inner join pessoas_turmas on pessoas_turmas.pessoa_id = pessoas.id ")
            sql.Append(" and pessoas_turmas.turma_id = ")
            sql.Append(Dados.TurmaID.ToString())
        End If

        ' Rows with a null nascimento are excluded, which the Date conversion in the loop below
        ' depends on. People in the Desligado state are also excluded.
        sql.Append(" WHERE pessoas.classificacao_id = classificacoes.id AND pessoas.empresa_id = empresas.id ")
        sql.Append("AND pessoas.horario_id = horarios.id AND pessoas.nivel_id = niveis.id and pessoas.nascimento is not null and pessoas.estado <> ")
        sql.Append(CInt(Galnelia.Comum.TipoEstadoPessoa.Desligado).ToString)
        sql.Append(CondicaoSQL.ToString())

        stuRet.dt = cConsultas.RetornaTabela(sql.ToString(), 0, True)

        stuRet.dt.Columns.Add("nascimento", GetType(String))
        stuRet.dt.Columns.Add("idade", GetType(Integer))

        For Each dr In stuRet.dt.Rows
            dataNasc = dr("nasc")
            dr("nascimento") = dataNasc.ToString("dd/MM")

            ' Age is the difference in years, minus one if this year's birthday has not yet come.
            ' For example, someone born on 20/08/1990 is 33 on 10/05/2024 (34 − 1).
            idade = Now.Date.Year - dataNasc.Year
            If Now.Date.Month < dataNasc.Month Or (Now.Date.Month = dataNasc.Month And Now.Date.Day < dataNasc.Day) Then idade -= 1

            dr("idade") = idade
        Next

        ' Only the "dd/MM" text is kept, so the raw birth date is dropped.
        stuRet.dt.Columns.Remove("nasc")

        If Dados.situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            Dim contasReceber As New Galnelia.Comum.ContasReceber(minhaSESSAO)

            If Dados.situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(stuRet.dt, True, "id")
            Else
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(stuRet.dt, False, "id")
            End If

            stuRet.dt.Columns.Remove("id")
        End If

        ' The logo is that of the first remaining row's company, or company 1 when no rows remain.
        ' This must be read before empresa_id is removed.
        If stuRet.dt.Rows.Count > 0 Then
            empresaId = stuRet.dt.Rows(0).Item("empresa_id")
        Else
            empresaId = 1
        End If

        stuRet.dt.Columns.Remove("empresa_id")

        stuRet.logo = empresas.RetornaLogo(empresaId)
        Return stuRet
    End Function

    ''' <summary>
    ''' Lists active people with their latest access event and the equipment it came from.
    ''' listarSemAcesso also includes people who have no events. The age of the last access can be
    ''' filtered in memory by operator, quantity and unit.
    ''' </summary>
    Public Function RelatorioUltimoAcesso(ByVal empresaId As Integer, ByVal classificacaoId As Integer, ByVal filtro1Id As Integer, ByVal filtro2Id As Integer, ByVal filtro3Id As Integer, ByVal filtro4Id As Integer, ByVal filtro5Id As Integer, ByVal listarSemAcesso As Boolean, ByVal operadorUltimoAcesso As Integer, ByVal quantidadeUltimoAcesso As Integer?, ByVal unidadeUltimoAcesso As Integer) As Relatorios.stuRELATORIO
        Dim cConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim empresas As New Empresas(minhaSESSAO)
        Dim classificacoes As New Galnelia.Comum.Classificacoes(minhaSESSAO)
        Dim filtro1 As New Galnelia.Comum.Filtro1(minhaSESSAO)
        Dim filtro2 As New Galnelia.Comum.Filtro2(minhaSESSAO)
        Dim filtro3 As New Galnelia.Comum.Filtro3(minhaSESSAO)
        Dim filtro4 As New Galnelia.Comum.Filtro4(minhaSESSAO)
        Dim filtro5 As New Galnelia.Comum.Filtro5(minhaSESSAO)
        Dim usuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim dt As DataTable
        Dim sql As New System.Text.StringBuilder
        Dim sbSubtitulo As New System.Text.StringBuilder
        Dim strRestricao As String

        ' The inner queries find each person's latest date, then the latest hora on that date,
        ' then the highest event id at that date and hora to break ties. That id is joined back to
        ' eventos_acessos to reach the equipment.
        sql.Append("select p.n_identificador, p.nome, c.descricao as classificacao, e.nome as empresa, p.obs, p.empresa_id, ua.data, ua.hora, eq.descricao as equipamento ")
        sql.Append("from (")
        sql.Append("select uah.pessoa_id, uah.data, uah.hora, max(ua.id) as id ")
        sql.Append("from eventos_acessos ua ")
        sql.Append("inner join (")
        sql.Append("select uad.pessoa_id, uad.data, max(uah.hora) as hora ")
        sql.Append("from eventos_acessos uah ")
        sql.Append("inner join (select uad.pessoa_id, max(uad.data) as data from eventos_acessos uad group by uad.pessoa_id) uad on uad.pessoa_id = uah.pessoa_id and uad.data = uah.data ")
        sql.Append("group by uad.pessoa_id, uad.data")
        sql.Append(") uah on ua.pessoa_id = uah.pessoa_id and ua.data = uah.data and ua.hora = uah.hora ")
        sql.Append("group by uah.pessoa_id, uah.data, uah.hora ")
        sql.Append(") ua ")
        sql.Append("inner join eventos_acessos a on a.id = ua.id ")
        sql.Append("inner join equipamentos eq on eq.id = a.equipamento_id ")

        ' A right join keeps people without any access event, with null data and hora. An inner
        ' join drops them.
        If listarSemAcesso Then
            sql.Append("right ")
        Else
            sql.Append("inner ")
        End If

        sql.Append("join pessoas p on p.id = ua.pessoa_id ")
        sql.Append("inner join classificacoes c on c.id = p.classificacao_id ")
        sql.Append("inner join empresas e on e.id = p.empresa_id ")
        sql.Append("where p.estado <> ")
        sql.Append(CInt(Galnelia.Comum.TipoEstadoPessoa.Desligado))

        ' An explicit company goes into both the filter and the subtitle. Otherwise the user's
        ' allowed companies restrict the list, and the subtitle says nothing.
        If empresaId > 0 Then
            sql.Append(" and p.empresa_id = ")
            sql.Append(empresaId)

            sbSubtitulo.Append(minhaSESSAO.TraduzPalavra("Empresa"))
            sbSubtitulo.Append(": ")
            sbSubtitulo.Append(empresas.RetornaNome(empresaId))
            sbSubtitulo.Append(". ")
        Else
            strRestricao = usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

            If Not String.IsNullOrEmpty(strRestricao) Then
                sql.Append(" and p.empresa_id in ")
                sql.Append(strRestricao)
            End If
        End If

        If classificacaoId > 0 Then
            sql.Append(" and p.classificacao_id = ")
            sql.Append(classificacaoId)

            sbSubtitulo.Append(minhaSESSAO.TraduzPalavra("Classificação"))
            sbSubtitulo.Append(": ")
            sbSubtitulo.Append(classificacoes.RetornaDescricao(classificacaoId))
            sbSubtitulo.Append(". ")
        Else
            strRestricao = usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            If Not String.IsNullOrEmpty(strRestricao) Then
                sql.Append(" and p.classificacao_id in ")
                sql.Append(strRestricao)
            End If
        End If

        ' This only describes the time filter in the subtitle. Operator 0 reads "maior que" and 1
        ' reads "menor que"; unit 0 is days, 1 hours and 2 minutes. The filter itself runs after
        ' the query.
        If quantidadeUltimoAcesso.HasValue Then
            sbSubtitulo.Append(minhaSESSAO.TraduzPalavra("Último Acesso"))
            sbSubtitulo.Append(" ")

            Select Case operadorUltimoAcesso
                Case 0
                    sbSubtitulo.Append(minhaSESSAO.TraduzPalavra("Maior que").ToLower)

                Case 1
                    sbSubtitulo.Append(minhaSESSAO.TraduzPalavra("Menor que").ToLower)
            End Select

            sbSubtitulo.Append(" ")
            sbSubtitulo.Append(quantidadeUltimoAcesso.Value)
            sbSubtitulo.Append(" ")

            Select Case unidadeUltimoAcesso
                Case 0
                    sbSubtitulo.Append(minhaSESSAO.TraduzPalavra("Dias").ToLower)

                Case 1
                    sbSubtitulo.Append(minhaSESSAO.TraduzPalavra("Horas").ToLower)

                Case 2
                    sbSubtitulo.Append(minhaSESSAO.TraduzPalavra("Minutos").ToLower)
            End Select

            sbSubtitulo.Append(". ")
        End If

        If filtro1Id > 0 Then
            sql.Append(" and p.filtro1_id = ")
            sql.Append(filtro1Id)

            ' The filter labels come from the Nome_FiltroN configuration entries instead of fixed
            ' words.
            sbSubtitulo.Append(minhaSESSAO.LerConfig("Nome_Filtro1"))
            sbSubtitulo.Append(": ")
            sbSubtitulo.Append(filtro1.RetornaDescricao(filtro1Id))
            sbSubtitulo.Append(". ")
        End If

        If filtro2Id > 0 Then
            sql.Append(" and p.filtro2_id = ")
            sql.Append(filtro2Id)

            sbSubtitulo.Append(minhaSESSAO.LerConfig("Nome_Filtro2"))
            sbSubtitulo.Append(": ")
            sbSubtitulo.Append(filtro2.RetornaDescricao(filtro2Id))
            sbSubtitulo.Append(". ")
        End If

        If filtro3Id > 0 Then
            sql.Append(" and p.filtro3_id = ")
            sql.Append(filtro3Id)

            sbSubtitulo.Append(minhaSESSAO.LerConfig("Nome_Filtro3"))
            sbSubtitulo.Append(": ")
            sbSubtitulo.Append(filtro3.RetornaDescricao(filtro3Id))
            sbSubtitulo.Append(". ")
        End If

        If filtro4Id > 0 Then
            sql.Append(" and p.filtro4_id = ")
            sql.Append(filtro4Id)

            sbSubtitulo.Append(minhaSESSAO.LerConfig("Nome_Filtro4"))
            sbSubtitulo.Append(": ")
            sbSubtitulo.Append(filtro4.RetornaDescricao(filtro4Id))
            sbSubtitulo.Append(". ")
        End If

        If filtro5Id > 0 Then
            sql.Append(" and p.filtro5_id = ")
            sql.Append(filtro5Id)

            sbSubtitulo.Append(minhaSESSAO.LerConfig("Nome_Filtro5"))
            sbSubtitulo.Append(": ")
            sbSubtitulo.Append(filtro5.RetornaDescricao(filtro5Id))
            sbSubtitulo.Append(". ")
        End If


        sql.Append(" order by p.nome")
        dt = cConsultas.RetornaTabela(sql.ToString(), 0, False)
        dt.Columns.Add("ultimo_acesso", GetType(String))

        ' The loop walks backwards so that RemoveAt does not shift rows not yet visited.
        For i As Integer = dt.Rows.Count - 1 To 0 Step -1
            ' People without any access are never removed by the time filter and get an empty
            ' ultimo_acesso.
            If dt.Rows(i).Item("data") IsNot DBNull.Value Then
                Dim remover As Boolean = False
                Dim totalAtraso As Double

                If quantidadeUltimoAcesso.HasValue Then
                    totalAtraso = 0

                    ' hora is read as seconds since midnight and added to the date to rebuild the
                    ' event time. For example, data today with hora 30600 is 08:30, which at 10:00
                    ' gives 1.5 hours.
                    Dim diferenca As TimeSpan = (Now - CDate(dt.Rows(i).Item("data")).AddSeconds(CDbl(dt.Rows(i).Item("hora"))))

                    Select Case unidadeUltimoAcesso
                        Case 0
                            totalAtraso = diferenca.TotalDays

                        Case 1
                            totalAtraso = diferenca.TotalHours

                        Case 2
                            totalAtraso = diferenca.TotalMinutes
                    End Select

                    ' Operator 0 keeps only rows older than the quantity, and any other operator
                    ' keeps only rows newer than it. With 3 days and an elapsed 2.5 days, operator
                    ' 0 removes the row and operator 1 keeps it.
                    If operadorUltimoAcesso = 0 Then
                        If totalAtraso <= quantidadeUltimoAcesso.Value Then remover = True

                    Else
                        If totalAtraso >= quantidadeUltimoAcesso.Value Then remover = True

                    End If
                End If

                If remover Then
                    dt.Rows.RemoveAt(i)
                Else
                    ' The text is "dd/MM/yyyy", then the time from HoraSegundos, then " - " and
                    ' the equipment description.
                    dt.Rows(i).Item("ultimo_acesso") = CDate(dt.Rows(i).Item("data")).ToString("dd/MM/yyyy") & " " & Galnelia.Comum.modPUBLICO.HoraSegundos(CInt(dt.Rows(i).Item("hora"))) & " - " & dt.Rows(i).Item("equipamento").ToString
                End If
            Else
                dt.Rows(i).Item("ultimo_acesso") = ""
            End If
        Next

        ' With no company chosen, the logo follows the first listed person's company. If no rows
        ' remain, RetornaLogo receives 0.
        If empresaId = 0 AndAlso dt.Rows.Count > 0 Then empresaId = dt.Rows(0).Item("empresa_id")

        Return New Relatorios.stuRELATORIO With {.DT = dt, .Subtitulo = sbSubtitulo.ToString(), .Logo = empresas.RetornaLogo(empresaId)}
    End Function
End Class
