' Builds the data tables behind three reports of the Relatorios class: registration forms filled
' from an RTF template, a payables listing and an analytic cash-flow statement. Each function
' builds its SQL text in a StringBuilder, adding joins, conditions and sort keys in the order the
' statement needs. It runs the query through Consultas.RetornaTabela and then reshapes the
' resulting DataTable in memory. In the two financial reports, the subtitle is built alongside the
' SQL from phrases passed through minhaSESSAO.TraduzPalavra, so a filter that narrows the query
' also adds its label. The cash-flow function hands its closing balance back through a ByRef
' argument, and a caller can pass that value back in as the next opening balance.
Imports Galnelia.Comum

Partial Public Class Relatorios

    ''' <summary>
    ''' Returns one filled-in RTF document per matching person, in a table with the single column
    ''' texto. With PessoaID left at -1, the dates in Dados are validated and the full filter set
    ''' applies. With a PessoaID, validation is skipped and only that person is selected, but the
    ''' financial-situation filter from Dados still runs. On a validation failure or an unreadable
    ''' template, only the result code is set and dt is never assigned.
    ''' </summary>
    Public Function DtRelFichaInscricao(ByVal Dados As stuREL_PESSOAS, Optional ByVal PessoaID As Integer = -1) As stuLISTAPESSOAS

        Dim Retorno As New stuLISTAPESSOAS

        If PessoaID = -1 Then
            ' Any result other than OK is returned as it stands, before any query runs.
            Retorno.resultado = Pessoas_Valida_Datas(Dados)

            If Retorno.resultado <> ResultadoListagemPessoas.OK Then
                Return Retorno
            End If
        End If

        Dim RTF As String
        Dim Consultas As New Consultas(minhaSESSAO)
        Dim sql As New Text.StringBuilder
        Dim Filtro As Text.StringBuilder
        Dim FICHA As Galnelia.Comum.FichaInscricao
        Dim USUARIO As Usuarios
        Dim Restricoes As String
        Dim nome_empresa As String
        Dim cidade As String
        Dim sDIA As String
        Dim sMES As String
        Dim sANO As String

        Filtro = New Text.StringBuilder
        FICHA = New Galnelia.Comum.FichaInscricao(minhaSESSAO)
        USUARIO = New Usuarios(minhaSESSAO)

        RTF = ""

        ' The template text comes back through RTF. A False return stops the method with
        ' FalhaAoAcessarRTF.
        If Not FICHA.RetornaDadosRTF(RTF) Then
            Retorno.resultado = ResultadoListagemPessoas.FalhaAoAcessarRTF
            Return Retorno
        End If

        nome_empresa = ""
        cidade = ""
        ' Day and year are formatted from today's date, and the month comes as a word from
        ' RetornaMesExtenso. They feed the <DIA>, <MES> and <ANO> placeholders.
        sDIA = Now.Date.ToString("dd")
        sMES = Galnelia.Comum.modPUBLICO.RetornaMesExtenso(minhaSESSAO, Now.Month)
        sANO = Now.Date.ToString("yyyy")

        ' Company name and city are read from the empresas row with id 1. If that row is missing
        ' or a column is NULL, the placeholder is replaced with an empty string.
        Using DT As DataTable = Consultas.RetornaTabela("select nome, cidade from empresas where id = 1", 0, False)

            If DT.Rows.Count > 0 Then

                If DT.Rows(0).Item("nome") IsNot DBNull.Value Then
                    nome_empresa = DT.Rows(0).Item("nome").ToString
                End If

                If DT.Rows(0).Item("cidade") IsNot DBNull.Value Then
                    cidade = DT.Rows(0).Item("cidade").ToString
                End If

            End If

        End Using

        ' The placeholder loop below reads these columns by name, so removing one from the select
        ' makes the loop fail at run time.
        sql.Append("select p.nome, p.endereco, p.bairro, p.cidade, p.email, p.rg, p.cpf, p.telefone, p.celular, nome_pai, nome_mae ")

        ' p.id is selected only when a financial-situation filter is requested.
        ' RemoverPessoasDataTableSituacaoFinanceira needs it, and it is dropped again before
        ' rendering. Both checks test the same condition and must stay in step.
        If Dados.situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            sql.Append(", p.id ")
        End If

        sql.Append("from pessoas p ")

        ' Joins go into sql and conditions into Filtro. Every join must therefore be appended
        ' before the where clause at the end of this branch, and every condition must start with "
        ' and", because it follows "where p.estado <> ...".
        If PessoaID = -1 Then

            ' The Integer length is used as a Boolean, so any non-blank value turns the filter on.
            ' No wildcard is added, so the value must match the whole identifier unless it
            ' contains % or _ itself. Doubling the single quotes keeps the literal intact.
            If Dados.n_identificador.Trim.Length Then
                Filtro.Append(" and ucase(p.n_identificador) like '")
                Filtro.Append(Dados.n_identificador.ToUpper.Replace("'", "''"))
                Filtro.Append("'")
            End If

            ' A trailing % makes this a prefix match: "ANA" finds "ANA PAULA" but not "MARIANA".
            If Dados.nome.Trim.Length Then
                Filtro.Append(" and ucase(p.nome) like '")
                Filtro.Append(Dados.nome.ToUpper.Replace("'", "''"))
                Filtro.Append("%'")
            End If

            ' Here the id is used as a Boolean, so only zero means no filter and a negative id
            ' still filters. The filtroN ids below test > 0, so negatives are ignored there.
            If Dados.empresa_id Then
                Filtro.Append(" and p.empresa_id = ")
                Filtro.Append(Dados.empresa_id)
            End If

            If Dados.classificacao_id Then
                Filtro.Append(" and p.classificacao_id = ")
                Filtro.Append(Dados.classificacao_id)
            End If

            If Dados.filtro1_id > 0 Then
                Filtro.Append(" and p.filtro1_id = ")
                Filtro.Append(Dados.filtro1_id)
            End If

            If Dados.filtro2_id > 0 Then
                Filtro.Append(" and p.filtro2_id = ")
                Filtro.Append(Dados.filtro2_id)
            End If

            If Dados.filtro3_id > 0 Then
                Filtro.Append(" and p.filtro3_id = ")
                Filtro.Append(Dados.filtro3_id)
            End If

            If Dados.filtro4_id > 0 Then
                Filtro.Append(" and p.filtro4_id = ")
                Filtro.Append(Dados.filtro4_id)
            End If

            If Dados.filtro5_id > 0 Then
                Filtro.Append(" and p.filtro5_id = ")
                Filtro.Append(Dados.filtro5_id)
            End If

            ' -1 means any situation. Every other value, 0 included, filters on p.estado.
            If Dados.situacao <> -1 Then
                Filtro.Append(" and p.estado = ")
                Filtro.Append(Dados.situacao)
            End If

            If Dados.horarios_id Then
                Filtro.Append(" and p.horario_id = ")
                Filtro.Append(Dados.horarios_id)
            End If

            If Dados.nivel_id Then
                Filtro.Append(" and p.nivel_id = ")
                Filtro.Append(Dados.nivel_id)
            End If

            If Dados.TurmaID <> 0 Then
                sql.Append("inner join pessoas_turmas pt on pt.pessoa_id = p.id ")
                Filtro.Append(" and pt.turma_id = ")
                Filtro.Append(Dados.TurmaID)
            End If

            ' Both ends must be filled in, since the untouched mask "__/__/____" means empty; a
            ' range with only one end is ignored. DateTime.Parse follows the current culture. The
            ' start is compared with validade_data_ini and the end with validade_data_fim, so only
            ' validity windows lying wholly inside the range match.
            If Dados.validade_ini <> "__/__/____" And Dados.validade_fim <> "__/__/____" Then
                Filtro.Append(" and p.validade_data_ini >= ")
                Filtro.Append(Consultas.DataSQL(DateTime.Parse(Dados.validade_ini)))
                Filtro.Append(" and p.validade_data_fim <= ")
                Filtro.Append(Consultas.DataSQL(DateTime.Parse(Dados.validade_fim)))
            End If

            ' The mask here is dd/MM. Characters 0-1 are the day and 3-4 the month, so "05/03"
            ' gives day 5 and month 3. Month and day are compared together as month * 100 + day.
            If Dados.aniversario_ini <> "__/__" And Dados.aniversario_fim <> "__/__" Then
                Filtro.Append(" and (month(p.nascimento) * 100 + day(p.nascimento)) >= ")
                Filtro.Append(Integer.Parse(Dados.aniversario_ini.Substring(3, 2)) * 100 + Integer.Parse(Dados.aniversario_ini.Substring(0, 2)))
                Filtro.Append(" and (month(p.nascimento) * 100 + day(p.nascimento)) <= ")
                Filtro.Append(Integer.Parse(Dados.aniversario_fim.Substring(3, 2)) * 100 + Integer.Parse(Dados.aniversario_fim.Substring(0, 2)))
            End If

            ' The same both-or-neither rule applies to the creation-date range on p.criacao_data.
            If Dados.inclusao_inicio <> "__/__/____" And Dados.inclusao_fim <> "__/__/____" Then
                Filtro.Append(" AND p.criacao_data >= ")
                Filtro.Append(Consultas.DataSQL(DateTime.Parse(Dados.inclusao_inicio)))
                Filtro.Append(" AND p.criacao_data <= ")
                Filtro.Append(Consultas.DataSQL(DateTime.Parse(Dados.inclusao_fim)))
            End If

            ' % on both sides makes this a match anywhere in the text; the same applies to placa
            ' below.
            If Dados.obs.Trim.Length > 0 Then
                Filtro.Append(" and ucase(p.obs) like '%")
                Filtro.Append(Dados.obs.ToUpper.Replace("'", "''"))
                Filtro.Append("%'")
            End If

            ' The vehicle joins are added only when a plate is given. A person with two vehicles
            ' that match the fragment comes back twice, and so gets two forms.
            If Dados.placa.Trim.Length > 0 Then
                Filtro.Append(" and ucase(v.placa) like '%")
                Filtro.Append(Dados.placa.ToUpper.Replace("'", "''"))
                Filtro.Append("%'")
                sql.Append("inner join pessoas_veiculos pv on pv.pessoa_id = p.id ")
                sql.Append("inner join veiculos v on pv.veiculo_id = v.id ")
            End If

            ' The logged-in user's classification and company restrictions apply only when the
            ' caller did not choose a classification or company explicitly. The string is placed
            ' straight after "in", so it must be a parenthesized SQL list; an empty string means
            ' no restriction.
            Restricoes = USUARIO.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            If Restricoes.Length <> 0 And Dados.classificacao_id = 0 Then
                Filtro.Append(" and p.classificacao_id in ")
                Filtro.Append(Restricoes)
            End If

            Restricoes = USUARIO.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

            If Restricoes.Length <> 0 And Dados.empresa_id = 0 Then
                Filtro.Append(" and p.empresa_id in ")
                Filtro.Append(Restricoes)
            End If

            ' Classification id 1 is excluded whatever the other filters are.
            Filtro.Append(" and p.classificacao_id <> 1 ")

            ' ORDER BY is the last part of Filtro. Any condition appended after this point
            ' would land inside the sort clause.
            Filtro.Append(" order by ")

            ' Sorting by horario, classificacao, nivel or empresa adds an inner join, so people
            ' with no matching row in that table drop out of the result. Any other ordering value
            ' sorts by name.
            Select Case Dados.ordem

                Case OrdenacaoListagemPessoas.Matricula
                    Filtro.Append("p.n_identificador")

                Case OrdenacaoListagemPessoas.Horario
                    Filtro.Append("ho.nome")
                    sql.Append("inner join horarios ho on p.horario_id = ho.id ")

                Case OrdenacaoListagemPessoas.Classificacao
                    Filtro.Append("c.descricao")
                    sql.Append("inner join classificacoes c on p.classificacao_id = c.id ")

                Case OrdenacaoListagemPessoas.Nivel
                    Filtro.Append("n.descricao")
                    sql.Append("inner join niveis n on p.nivel_id = n.id ")

                Case OrdenacaoListagemPessoas.Situacao
                    Filtro.Append("p.estado")

                Case OrdenacaoListagemPessoas.Vencimento
                    Filtro.Append("p.validade_data_fim")

                Case OrdenacaoListagemPessoas.Empresa
                    Filtro.Append("e.nome")
                    sql.Append("inner join empresas e on p.empresa_id = e.id ")

                ' Sorts by month and then day, so the year of birth plays no part.
                Case OrdenacaoListagemPessoas.Aniversario
                    Filtro.Append("month(p.nascimento), day(p.nascimento)")
                Case Else
                    Filtro.Append("p.nome")
            End Select

            ' This is written after every join, and Filtro, whose conditions each begin with "
            ' and", follows it.
            sql.Append("where p.estado <> ")
            sql.Append(SituacoesPessoa.Espera)

        Else

            ' For a single person, Filtro holds the whole where clause, with no order by and none
            ' of the Dados conditions or user restrictions.
            Filtro.Append(" where id = ")
            Filtro.Append(PessoaID.ToString)

        End If

        sql.Append(Filtro.ToString)

        Retorno.dt = New DataTable
        Retorno.dt.Columns.Add("texto", GetType(String))

        ' These placeholders are filled once on the template, before the per-person loop, so every
        ' form shares them. vbTextCompare makes the match case-insensitive. Because "<CIDADE>"
        ' includes the closing bracket, it leaves <CIDADE_PESSOA> for the loop.
        RTF = Replace(RTF, "<EMPRESA>", nome_empresa, , , vbTextCompare)
        RTF = Replace(RTF, "<CIDADE>", cidade, , , vbTextCompare)
        RTF = Replace(RTF, "<DIA>", sDIA, , , vbTextCompare)
        RTF = Replace(RTF, "<MES>", sMES, , , vbTextCompare)
        RTF = Replace(RTF, "<ANO>", sANO, , , vbTextCompare)

        Using DT As DataTable = Consultas.RetornaTabela(sql.ToString, 0, False)
            If Dados.situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
                Dim cr As New ContasReceber(minhaSESSAO)
                If Dados.situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                    cr.RemoverPessoasDataTableSituacaoFinanceira(DT, True, "id")
                Else
                    cr.RemoverPessoasDataTableSituacaoFinanceira(DT, False, "id")
                End If
                DT.Columns.Remove("id")
            End If

            ' Each row starts from a fresh copy of the shared template. NULL columns become empty
            ' text because DBNull.ToString returns an empty string.
            For Each row As DataRow In DT.Rows
                Dim final As String

                final = RTF

                final = Replace(final, "<NOME>", row("nome").ToString, , , vbTextCompare)
                final = Replace(final, "<ENDERECO>", row("endereco").ToString, , , vbTextCompare)
                final = Replace(final, "<BAIRRO>", row("bairro").ToString, , , vbTextCompare)
                final = Replace(final, "<CIDADE_PESSOA>", row("cidade").ToString, , , vbTextCompare)
                final = Replace(final, "<EMAIL>", row("email").ToString, , , vbTextCompare)
                final = Replace(final, "<RG>", row("rg").ToString, , , vbTextCompare)
                final = Replace(final, "<CPF>", row("cpf").ToString, , , vbTextCompare)
                final = Replace(final, "<FILIACAO_PAI>", row("nome_pai").ToString, , , vbTextCompare)
                final = Replace(final, "<FILIACAO_MAE>", row("nome_mae").ToString, , , vbTextCompare)
                final = Replace(final, "<FONE>", row("telefone").ToString, , , vbTextCompare)
                final = Replace(final, "<CELULAR>", row("celular").ToString, , , vbTextCompare)

                Retorno.dt.Rows.Add(final)
            Next
        End Using

        Return Retorno

    End Function

    ''' <summary>
    ''' Lists payables whose previsao_data (TipoData 0) or vencimento (any other TipoData) falls
    ''' between DataIni and DataFim. It returns them with a subtitle describing the filters and the
    ''' logo of a company chosen from the data.
    ''' </summary>
    Public Function DtContasPagar(ByVal DataIni As Date, ByVal DataFim As Date, ByVal EmpresaID As Integer, ByVal PessoaID As Integer, ByVal TipoData As Integer, _
                                 Optional ByVal Status As Integer = 0, Optional ByVal Ordem As Integer = 0, Optional ByVal AgrupadoPorEmpresa As Boolean = False, _
                                 Optional ByVal Decrescente As Boolean = False) As stuRELATORIO

        Dim dt As DataTable
        Dim sql As New Text.StringBuilder
        Dim subtitulo As New Text.StringBuilder
        Dim consultas As New Consultas(minhaSESSAO)
        Dim objEmpresas As New Empresas(minhaSESSAO, False, False)
        Dim objPessoas As New Pessoas(minhaSESSAO)
        Dim Retorno As New stuRELATORIO

        ' credor is the company name when the payable has an empresa_id, otherwise the person's
        ' name. It is both displayed and used as a sort key.
        sql.Append("select cp.id, cp.empresa_id, cp.pessoa_id, case when cp.empresa_id is null then p.nome else e.nome end as credor, ")
        sql.Append("cp.previsao_data, cp.previsao_valor, cp.observacao, cp.vencimento, cp.valor_total ")
        sql.Append("from contas_pagar cp ")
        sql.Append("left join empresas e on cp.empresa_id = e.id ")
        sql.Append("left join pessoas p on cp.pessoa_id = p.id ")

        If TipoData = 0 Then
            sql.Append(" where cp.previsao_data >= ")
            sql.Append(consultas.DataSQL(DataIni))
            sql.Append(" and cp.previsao_data <= ")
            sql.Append(consultas.DataSQL(DataFim))
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Data de Vencimento", False, False))
        Else
            sql.Append(" where cp.vencimento >= ")
            sql.Append(consultas.DataSQL(DataIni))
            sql.Append(" and cp.vencimento <= ")
            sql.Append(consultas.DataSQL(DataFim))
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Data de Pagamento", False, False))
        End If

        subtitulo.Append(": ")
        subtitulo.Append(DataIni.ToString("dd/MM/yyyy"))
        subtitulo.Append(" ")
        subtitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        subtitulo.Append(" ")
        subtitulo.Append(DataFim.ToString("dd/MM/yyyy"))
        subtitulo.Append(". ")

        ' EmpresaID and PessoaID are independent. Passing both requires both columns to match and
        ' adds two Credor labels.
        If EmpresaID > 0 Then
            sql.Append(" and cp.empresa_id = ")
            sql.Append(EmpresaID.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Credor", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(objEmpresas.RetornaNome(EmpresaID))
            subtitulo.Append(". ")
        End If

        If PessoaID > 0 Then
            sql.Append(" and cp.pessoa_id = ")
            sql.Append(PessoaID.ToString)
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Credor", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(objPessoas.RetornaNome(PessoaID))
            subtitulo.Append(". ")
        End If

        ' Status 1 keeps payables with valor_total set, and 2 keeps those with it NULL. 0 applies
        ' no filter and adds no label.
        If Status > 0 Then
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Somente", False, False))
            subtitulo.Append(" ")
            If Status = 1 Then
                sql.Append(" and cp.valor_total is not null ")
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                sql.Append(" and cp.valor_total is null ")
                subtitulo.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If
            subtitulo.Append(". ")
        End If

        sql.Append(" order by ")

        ' When grouping, credor leads the sort so each creditor's rows stay together; with Ordem 2
        ' it is already the key and is not repeated. For example, AgrupadoPorEmpresa with Ordem 1
        ' gives "order by credor, cp.vencimento".
        If AgrupadoPorEmpresa AndAlso Ordem <> 2 Then
            sql.Append(" credor, ")
        End If

        Select Case Ordem
            Case 0
                sql.Append("cp.previsao_data")
            Case 1
                sql.Append("cp.vencimento")
            Case 2
                sql.Append("credor")
            Case 3
                sql.Append("cp.previsao_valor")
            Case 4
                sql.Append("cp.valor_total")
        End Select

        ' desc applies only to the last key. "credor, cp.vencimento desc" keeps creditors
        ' ascending and sorts dates descending within each.
        If Decrescente Then
            sql.Append(" desc")
        End If

        dt = consultas.RetornaTabela(sql.ToString, 0, False)

        'Se não escolheu nenhuma empresa e nenhuma pessoa, ou veio registro de empresa no dt, pega logo da empresa matriz
        If EmpresaID = 0 Then
            ' This reads empresa_id, so it must run before the removal below drops that column.
            If dt.Rows.Count > 0 AndAlso Not dt.Rows(0).Item("empresa_id") Is DBNull.Value Then
                EmpresaID = CInt(dt.Rows(0).Item("empresa_id"))
            Else
                EmpresaID = 1
            End If
        End If

        ' Ungrouped output loses both owner id columns; grouped output keeps them for the report
        ' to group on.
        If Not AgrupadoPorEmpresa Then
            dt.Columns.Remove("empresa_id")
            dt.Columns.Remove("pessoa_id")
        End If

        Retorno.DT = dt
        Retorno.Subtitulo = subtitulo.ToString
        Retorno.Logo = objEmpresas.RetornaLogo(EmpresaID)

        Return Retorno

    End Function

    ''' <summary>
    ''' Builds a cash-flow statement for one current account. Payables become saida rows and
    ''' receivables become entrada rows; they are merged with UNION ALL, ordered by date, and given
    ''' a running balance in memory. TipoPeriodo 0 uses forecast dates and values, and any other
    ''' value uses actual payment figures. UltimoSaldo, when it has a value, is used as the opening
    ''' balance, and on return it always holds the closing balance.
    ''' </summary>
    Public Function DtRelFluxoCaixaAnalitico(ByVal TipoPeriodo As Integer, ByVal DataIni As Date, ByVal DataFim As Date, ByVal ContaCorrenteID As Integer, ByVal TipoMovimentacao As Integer, _
                                             ByRef UltimoSaldo As Nullable(Of Double), ByVal UsarBomPara As Boolean) _
                                             As stuRELATORIO
        Dim dt As DataTable
        Dim saldo As Double
        Dim dr As DataRow
        Dim sql As New Text.StringBuilder
        Dim subtitulo As New Text.StringBuilder
        Dim data As Date = Date.MinValue
        Dim consultas As New Consultas(minhaSESSAO)
        Dim objEmpresas As New Empresas(minhaSESSAO, False, False)
        Dim objContasCorrentes As New Galnelia.Comum.ContasCorrentes(minhaSESSAO)
        Dim Retorno As New stuRELATORIO

        ' The union is wrapped in the derived table fluxo so the outer query can filter and sort
        ' both halves through the shared column names data, entrada and saida.
        sql.Append("select fluxo.* from (")
        sql.Append("select ")

        If TipoPeriodo = 0 Then
            sql.Append("cp.previsao_data as data, ")
        Else
            sql.Append("cp.vencimento as data, ")
        End If

        ' + concatenates text here. A NULL observacao becomes an empty N'' so it does not turn the
        ' whole historico into NULL.
        sql.Append("case when cp.empresa_id is null then p.nome else e.nome end + case when cp.observacao is null then N'' else N' - ' + cp.observacao end as historico, ")
        sql.Append("null as entrada, ")

        If TipoPeriodo = 0 Then
            sql.Append("cp.previsao_valor as saida ")
        Else
            sql.Append("cp.valor_total as saida ")
        End If

        sql.Append("from contas_pagar cp ")
        sql.Append("left join empresas e on cp.empresa_id = e.id ")
        sql.Append("left join pessoas p on cp.pessoa_id = p.id ")

        ' Payables are always limited to ContaCorrenteID, and in realized mode only those with
        ' valor_total set are kept.
        sql.Append("where cp.conta_corrente_id = ")
        sql.Append(ContaCorrenteID.ToString)

        If TipoPeriodo = 1 Then
            sql.Append(" and cp.valor_total is not null ")
        End If

        sql.Append(" union all ")

        sql.Append("select ")

        ' Forecast receivables use cr.vencimento and cr.valor, with no account condition. The
        ' account check sits only in the payment subquery, which is joined in realized mode only.
        If TipoPeriodo = 0 Then
            sql.Append("cr.vencimento as data, ")
        Else
            If UsarBomPara Then
                'Alterado caso seja cheque pre e ja tenha definido a bom de data, retorna essa data
                sql.Append("case when (crp.cheque_id is not null and ch.bom_para is not null) then ch.bom_para else crp.data end as data, ")
            Else
                sql.Append("crp.data, ")
            End If
        End If

        sql.Append(" case when cr.produto_id is null then s.descricao else pr.descricao end + ")
        sql.Append(" N' - ' + p.nome + case when cr.observacao is null then N'' else N' - ' + cr.observacao end as historico, ")

        If TipoPeriodo = 0 Then
            sql.Append("cr.valor as entrada, ")
        Else
            sql.Append("crp.valor as entrada, ")
        End If

        sql.Append("null as saida ")
        sql.Append("from contas_receber cr ")

        If TipoPeriodo = 1 Then
            'Se for de acordo o pagamento, agrupa os valores de todos os pagamentos de cada conta a receber para obter o VALOR TOTAL.
            sql.Append("inner join (")

            If UsarBomPara Then
                ' The case reads only grouped columns, so within a group either the bom_para or
                ' the latest pagto_data becomes the date.
                sql.Append(" select case when (crpaux.cheque_id is not null and crpaux.bom_para is not null) then max(crpaux.bom_para) else max(crpaux.pagto_data) end as data, ") 'Alterado caso seja cheque pre e ja tenha definido a bom de data, retorna essa data
            Else
                sql.Append(" select max(pagto_data) as data, ")
            End If

            sql.Append(" sum(pagto_valor) as valor, cheque_id, conta_receber_id ")

            If UsarBomPara Then
                ' The payments are first joined to cheques in the inner derived table crpaux, so
                ' bom_para is available to both the date filter and the grouping.
                sql.Append(" from (select contas_receber_pagtos.*, cheques.bom_para from contas_receber_pagtos ")
                sql.Append(" Left Join cheques on cheques.id = contas_receber_pagtos.cheque_id where")
            Else
                sql.Append(" from contas_receber_pagtos where ")
            End If

            'Filtra pelo período caso seja maior ou igual a Data filtro e caso seja cheque pre e ja tenha definido a bom de data, filtra por essa data
            If UsarBomPara Then
                ' For a cheque with bom_para set, that date replaces pagto_data in the range
                ' check, so the payment counts in the period of its bom_para date.
                sql.Append(" case when (cheque_id is not null and bom_para is not null) then  bom_para  else  pagto_data end >= ")
            Else
                sql.Append(" pagto_data >= ")
            End If

            sql.Append(consultas.DataSQL(DataIni))
            sql.Append(" and ")

            'Filtra pelo período caso seja menor ou igual a Data filtro e caso seja cheque pre e ja tenha definido a bom de data, filtra por essa data
            If UsarBomPara Then
                sql.Append(" case when (cheque_id is not null and bom_para is not null) then  bom_para  else  pagto_data end <= ")
            Else
                sql.Append(" pagto_data <= ")
            End If

            sql.Append(consultas.DataSQL(DataFim))

            ' The date condition ends the first where in both variants. With UsarBomPara, the
            ' account condition opens a new where on crpaux; otherwise it continues the same where
            ' with and.
            If UsarBomPara Then
                sql.Append(") crpaux ")
                sql.Append(" where ")
            Else
                sql.Append(" and ")
            End If

            sql.Append(" conta_corrente_id = ")
            sql.Append(ContaCorrenteID.ToString)
            sql.Append(" group by conta_receber_id, cheque_id ")

            If UsarBomPara Then
                sql.Append(", bom_para ")
            End If

            sql.Append(") crp on crp.conta_receber_id = cr.id ")
            'Alterado caso seja cheque pre e ja tenha definido a bom de data, traz o valor
            If UsarBomPara Then
                ' cheques is joined again outside the subquery so the data case at the top of this
                ' half can read ch.bom_para.
                sql.Append(" left join cheques ch on ch.id = crp.cheque_id ")
            End If

        End If

        ' The inner join to pessoas drops receivables that have no person.
        sql.Append("inner join pessoas p on cr.pessoa_id = p.id ")
        sql.Append("left join servicos s on cr.servico_id = s.id ")
        sql.Append("left join produtos pr on cr.produto_id = pr.id ")
        sql.Append(") fluxo ")

        ' The outer range check also bounds the rows not filtered inside, namely all payables and
        ' the forecast receivables.
        sql.Append("where fluxo.data >= ")
        sql.Append(consultas.DataSQL(DataIni))

        sql.Append(" and fluxo.data <= ")
        sql.Append(consultas.DataSQL(DataFim))

        'Se for filtrar por recebimento ou pagamento
        If TipoMovimentacao = 1 Then
            ' Payable rows always have a NULL entrada and receivable rows a NULL saida. So 1 keeps
            ' only receivables, 2 only payables, and any other value keeps both.
            sql.Append(" and fluxo.entrada is not null ")
        ElseIf TipoMovimentacao = 2 Then
            sql.Append(" and fluxo.saida is not null ")
        End If

        sql.Append("order by fluxo.data")

        If minhaSESSAO.TipoBancoDeDados = TiposBancoDeDados.PostGreSQL Then
            ' For PostgreSQL, every N' in the finished text is rewritten to a plain quote, which
            ' removes the Unicode prefix from the literals.
            sql.Replace("N'", "'")
        End If

        dt = consultas.RetornaTabela(sql.ToString, 0, False)
        ' data is made writable and nullable so the loop below can blank repeated dates.
        dt.Columns.Add("saldo", GetType(Double))
        dt.Columns("data").ReadOnly = False
        dt.Columns("data").AllowDBNull = True

        dr = dt.NewRow
        ' The opening row is dated the day before DataIni, which places it before every movement
        ' in the period.
        dr.Item("data") = DataIni.AddDays(-1)
        dr.Item("historico") = minhaSESSAO.TraduzPalavra("Saldo Inicial", False, False)
        dr.Item("entrada") = DBNull.Value
        dr.Item("saida") = DBNull.Value
        dr.Item("saldo") = RetornaSaldoInicialFluxoCaixa(ContaCorrenteID, DataIni)

        ' A supplied UltimoSaldo takes precedence over the balance computed by
        ' RetornaSaldoInicialFluxoCaixa.
        If UltimoSaldo.HasValue Then
            dr.Item("saldo") = UltimoSaldo
        Else
            dr.Item("saldo") = RetornaSaldoInicialFluxoCaixa(ContaCorrenteID, DataIni)
        End If

        ' Placing it at index 0 gives the loop's first movement a previous balance to start from.
        dt.Rows.InsertAt(dr, 0)

        ' Running balance: a row with no entrada subtracts its saida, any other row adds its
        ' entrada. For example, opening 1000, a receipt of 200 gives 1200, then a payment of 50
        ' gives 1150.
        For f As Integer = 1 To dt.Rows.Count - 1

            saldo = CDbl(dt.Rows(f - 1).Item("saldo"))

            If dt.Rows(f).Item("entrada") Is DBNull.Value Then
                saldo -= CDbl(dt.Rows(f).Item("saida"))
            Else
                saldo += CDbl(dt.Rows(f).Item("entrada"))
            End If

            dt.Rows(f).Item("saldo") = saldo

            ' data starts at Date.MinValue and the opening row is never compared, so the first
            ' movement always shows its date. Later rows sharing the last shown date get NULL, so
            ' each date prints once. Ordering by fluxo.data keeps equal dates adjacent, and the
            ' comparison includes the time of day.
            If data <> CDate(dt.Rows(f).Item("data")) Then
                data = CDate(dt.Rows(f).Item("data"))
            Else
                dt.Rows(f).Item("data") = DBNull.Value
            End If

        Next

        ' With no movements the loop never runs and saldo would still be 0. Taking the opening
        ' row's value makes the closing balance equal the opening one.
        If dt.Rows.Count = 1 Then
            saldo = CDbl(dt.Rows(0).Item("saldo"))
        End If

        subtitulo.Append(minhaSESSAO.TraduzPalavra("Período", False, False))
        subtitulo.Append(" ")

        If TipoPeriodo = 0 Then
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Previsto", False, False))
        Else
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Realizado", False, False))
        End If

        subtitulo.Append(": ")
        subtitulo.Append(DataIni.ToString("dd/MM/yyyy"))
        subtitulo.Append(" ")
        subtitulo.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        subtitulo.Append(" ")
        subtitulo.Append(DataFim.ToString("dd/MM/yyyy"))
        subtitulo.Append(". ")

        ' The account description is added only in realized mode.
        If TipoPeriodo <> 0 Then
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Conta Corrente", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(objContasCorrentes.RetornaDescricao(ContaCorrenteID))
            subtitulo.Append(". ")
        End If

        If TipoMovimentacao > 0 Then

            subtitulo.Append(minhaSESSAO.TraduzPalavra("Somente", False, False))
            subtitulo.Append(" ")

            If TipoMovimentacao = 1 Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Contas a Receber", False, False))
            ElseIf TipoMovimentacao = 2 Then
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Contas a Pagar", False, False))
            End If

            subtitulo.Append(". ")
        End If

        Retorno.DT = dt
        ' The logo always comes from company 1, whatever the data.
        Retorno.Logo = objEmpresas.RetornaLogo(1)
        Retorno.Subtitulo = subtitulo.ToString
        ' The final running balance goes back to the caller, ready to be passed in as the opening
        ' balance of the following period.
        UltimoSaldo = saldo

        Return Retorno

    End Function

End Class
