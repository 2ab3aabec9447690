' Produces two people reports as data tables for printing: titular holders listed with each of
' their dependents, and class members grouped by turma. Both methods validate the request dates
' through Pessoas_Valida_Datas and return early on failure, then build a SELECT, collect " and "
' conditions followed by the ORDER BY in Filtro, and append Filtro after a fixed WHERE that
' excludes DESLIGADO people. Joins needed by a filter or a sort key are appended to the SQL text
' before that WHERE is written, so the order of these steps matters. After the query runs, the
' first row's empresa_id picks the logo, that column is removed, and identifier columns may be
' masked by configuration.
Imports Galnelia.Comum

Partial Public Class Relatorios
    ''' <summary>
    ''' Each result row is one titular–dependent pair, with the filters applied to the titular; the
    ''' ByRef totals are overwritten with counts taken from those rows.
    ''' </summary>
    Function DtRelTitularesDependentes(ByRef DADOS As stuREL_PESSOAS, ByRef TotalDependentes As Integer, ByRef TotalTitulares As Integer, ByRef TotalPessoas As Integer) As stuLISTAPESSOAS
        Dim resultado As New stuLISTAPESSOAS
        Dim empresaId As Integer
        Dim restricoes As String
        Dim idTitu As Integer

        Dim SQL As New System.Text.StringBuilder
        Dim Consultas As New Comum.Consultas(minhaSESSAO)
        Dim Filtro As New System.Text.StringBuilder
        Dim objUsuarios As New Comum.Usuarios(minhaSESSAO)
        Dim Empresa As New Empresas(minhaSESSAO, False, False)

        empresaId = 0
        idTitu = 0

        SQL.Append("select t.id, t.empresa_id, t.n_folha, t.n_identificador, t.nome, ct.descricao as classificacao, d.n_folha as dn_folha, ")
        SQL.Append("d.n_identificador as dn_identificador, d.nome as dnome, cd.descricao as dclassificacao, gp.descricao as grau_parentesco ")
        SQL.Append("from pessoas_dependentes pd ")
        SQL.Append("inner join pessoas t on pd.pessoa_id = t.id ")
        SQL.Append("inner join pessoas d on pd.dependente_id = d.id ")
        SQL.Append("left join grau_parentesco gp on pd.grau_parentesco_id = gp.id ")
        SQL.Append("inner join classificacoes ct on t.classificacao_id = ct.id ")
        SQL.Append("inner join classificacoes cd on d.classificacao_id = cd.id ")

        ' Restricting to a turma is done by joining the titular to pessoas_turmas rather than by a
        ' WHERE condition.
        If DADOS.TurmaID > 0 Then
            SQL.Append("inner join pessoas_turmas on pessoas_turmas.pessoa_id = t.id ")
            SQL.Append(" and pessoas_turmas.turma_id = ")
            SQL.Append(DADOS.TurmaID.ToString)
            SQL.Append(" ")
        End If

        'Filtro de pessoas (Titulares e Dependentes)

        resultado.resultado = Pessoas_Valida_Datas(DADOS)

        ' Validation runs before any date text is parsed; on failure the result carries only the
        ' failure code, with no table or logo.
        If resultado.resultado <> ResultadoListagemPessoas.OK Then
            Return resultado
        End If

        ' The identifier match adds no wildcard, so it is exact unless the user typed % or _;
        ' single quotes are doubled to keep the SQL literal intact.
        If DADOS.n_identificador.Trim.Length <> 0 Then
            Filtro.Append(" and ucase(t.n_identificador) like '")
            Filtro.Append(DADOS.n_identificador.ToUpper.Replace("'", "''"))
            Filtro.Append("'")
        End If

        ' Names match as a prefix: "ANA" matches "ANA MARIA" but not "MARIANA".
        If DADOS.nome.Trim.Length <> 0 Then
            Filtro.Append(" and ucase(t.nome) like '")
            Filtro.Append(DADOS.nome.ToUpper.Replace("'", "''"))
            Filtro.Append("%'")
        End If

        If DADOS.empresa_id <> 0 Then
            Filtro.Append(" and t.empresa_id = ")
            Filtro.Append(DADOS.empresa_id)
        End If

        If DADOS.classificacao_id <> 0 Then
            Filtro.Append(" and t.classificacao_id = ")
            Filtro.Append(DADOS.classificacao_id)
        End If

        If DADOS.filtro1_id > 0 Then
            Filtro.Append(" and t.filtro1_id = ")
            Filtro.Append(DADOS.filtro1_id)
        End If

        If DADOS.filtro2_id > 0 Then
            Filtro.Append(" and t.filtro2_id = ")
            Filtro.Append(DADOS.filtro2_id)
        End If

        If DADOS.filtro3_id > 0 Then
            Filtro.Append(" and t.filtro3_id = ")
            Filtro.Append(DADOS.filtro3_id)
        End If

        If DADOS.filtro4_id > 0 Then
            Filtro.Append(" and t.filtro4_id = ")
            Filtro.Append(DADOS.filtro4_id)
        End If

        If DADOS.filtro5_id > 0 Then
            Filtro.Append(" and t.filtro5_id = ")
            Filtro.Append(DADOS.filtro5_id)
        End If

        ' A situacao of -1 means any state; other values select that estado, still subject to the
        ' fixed DESLIGADO exclusion.
        If DADOS.situacao <> -1 Then
            Filtro.Append(" and t.estado = ")
            Filtro.Append(DADOS.situacao)
        End If

        If DADOS.horarios_id <> 0 Then
            Filtro.Append(" and t.horario_id = ")
            Filtro.Append(DADOS.horarios_id)
        End If

        If DADOS.nivel_id <> 0 Then
            Filtro.Append(" and t.nivel_id = ")
            Filtro.Append(DADOS.nivel_id)
        End If

        ' "__/__/____" is the empty input mask; the range is applied only when both ends are
        ' filled, and Date.Parse reads them with the current culture.
        If DADOS.validade_ini <> "__/__/____" And
           DADOS.validade_fim <> "__/__/____" Then
            Filtro.Append(" and t.validade_data_ini >= ")
            Filtro.Append(Consultas.DataSQL(Date.Parse(DADOS.validade_ini)))

            Filtro.Append(" and t.validade_data_fim <= ")
            Filtro.Append(Consultas.DataSQL(Date.Parse(DADOS.validade_fim)))
        End If

        ' Values are "dd/MM": "15/03" gives day 15 from Substring(0, 2) and month 03 from
        ' Substring(3, 2). Month and day are combined as month * 100 + day and compared as one number.
        If DADOS.aniversario_ini <> "__/__" And
           DADOS.aniversario_fim <> "__/__" Then
            ' Multiplying the month by 100 keeps months ahead of days, since a day never reaches
            ' 100: 31/01 gives 131, below 01/02 at 201.
            Filtro.Append(" and (month(t.nascimento) * 100 + day(t.nascimento)) >= ")
            Filtro.Append(CInt(DADOS.aniversario_ini.Substring(3, 2)) * 100 + CInt(DADOS.aniversario_ini.Substring(0, 2)))

            Filtro.Append(" and (month(t.nascimento) * 100 + day(t.nascimento)) <= ")
            Filtro.Append(CInt(DADOS.aniversario_fim.Substring(3, 2)) * 100 + CInt(DADOS.aniversario_fim.Substring(0, 2)))
        End If

        'Inserção de Pessoa

        If DADOS.inclusao_inicio <> "__/__/____" And
           DADOS.inclusao_fim <> "__/__/____" Then
            Filtro.Append(" AND t.criacao_data >= ")
            Filtro.Append(Consultas.DataSQL(Date.Parse(DADOS.inclusao_inicio)))

            Filtro.Append(" AND t.criacao_data <= ")
            Filtro.Append(Consultas.DataSQL(Date.Parse(DADOS.inclusao_fim)))
        End If

        'Observações

        If DADOS.obs.Trim.Length > 0 Then
            ' Observations match anywhere in the text, with % on both sides.
            Filtro.Append(" and ucase(t.obs) like '%")
            Filtro.Append(DADOS.obs.ToUpper.Replace("'", "''"))
            Filtro.Append("%'")
        End If

        'Veículos

        If DADOS.placa.Trim.Length > 0 Then
            ' The vehicle tables are joined only when a plate is searched, since the v alias in
            ' this condition needs them.
            Filtro.Append(" and ucase(v.placa) like '%")
            Filtro.Append(DADOS.placa.ToUpper.Replace("'", "''"))
            Filtro.Append("%'")

            SQL.Append("inner join pessoas_veiculos pv on pv.pessoa_id = t.id ")
            SQL.Append("inner join veiculos v on pv.veiculo_id = v.id ")
        End If

        ' User restrictions on classification and company apply only when the request names none
        ' explicitly; the returned list is appended after "in" and must be parenthesised.
        restricoes = objUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
        If restricoes.Length <> 0 And
           DADOS.classificacao_id = 0 Then
            Filtro.Append(" and t.classificacao_id in ")
            Filtro.Append(restricoes)
        End If

        restricoes = objUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricoes.Length <> 0 And DADOS.empresa_id = 0 Then
            Filtro.Append(" and t.empresa_id in ")
            Filtro.Append(restricoes)
        End If

        'Ordenação

        Filtro.Append(" order by ")

        ' Sort keys from tables not yet in the query add their join here, which is why this runs
        ' before the WHERE is appended to SQL; classification reuses the ct alias already joined
        ' for the titular.
        Select Case DADOS.ordem
            Case OrdenacaoListagemPessoas.Matricula
                Filtro.Append("t.n_identificador")
            Case OrdenacaoListagemPessoas.Horario
                Filtro.Append("h.nome")
                SQL.Append("inner join horarios h on t.horario_id = h.id ")
            Case OrdenacaoListagemPessoas.Classificacao
                Filtro.Append("ct.descricao")
            Case OrdenacaoListagemPessoas.Nivel
                Filtro.Append("n.descricao")
                SQL.Append("inner join niveis n on t.nivel_id = n.id ")
            Case OrdenacaoListagemPessoas.Situacao
                Filtro.Append("t.estado")
            Case OrdenacaoListagemPessoas.Vencimento
                Filtro.Append("t.validade_data_fim")
            Case OrdenacaoListagemPessoas.Empresa
                Filtro.Append("e.nome")
                SQL.Append("inner join empresas e on t.empresa_id = e.id ")
            Case OrdenacaoListagemPessoas.Aniversario
                Filtro.Append("month(t.nascimento), day(t.nascimento)")
            Case Else
                Filtro.Append("t.nome")
        End Select
        ' The t.id tie-breaker keeps all rows of one titular adjacent, which the counting loop
        ' below relies on.
        Filtro.Append(", t.id")

        ' Both the titular and the dependent must be outside the DESLIGADO state; Filtro then
        ' continues with its " and " conditions and the ORDER BY.
        SQL.Append("where t.estado <> ")
        SQL.Append(CInt(TpSitPessoa.DESLIGADO).ToString)

        SQL.Append(" and d.estado <> ")
        SQL.Append(CInt(TpSitPessoa.DESLIGADO).ToString)

        SQL.Append(Filtro.ToString)

        resultado.dt = Consultas.RetornaTabela(SQL.ToString, 0, False)

        ' An empty result falls back to company 1 for the logo.
        If resultado.dt.Rows.Count > 0 Then
            empresaId = CInt(resultado.dt.Rows(0).Item("empresa_id"))
        Else
            empresaId = 1
        End If

        ' empresa_id is used only to pick the logo and is removed so it does not show in the
        ' report.
        resultado.dt.Columns.Remove("empresa_id")
        resultado.logo = Empresa.RetornaLogo(empresaId)

        ' The setting must be exactly the text "True"; both the titular's and the dependent's
        ' identifiers are then masked.
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(resultado.dt, "n_identificador")
            OcultaColuna(resultado.dt, "dn_identificador")
        End If

        TotalDependentes = 0
        TotalTitulares = 0
        TotalPessoas = 0

        ' Every row counts as a dependent, and a titular is counted each time the id differs from
        ' the previous row, starting from 0: ids 7, 7, 9 give 3 dependents, 2 titulars and 5
        ' people.
        For Each rw As DataRow In resultado.dt.Rows
            TotalDependentes += 1
            If CInt(rw.Item("id")) <> idTitu Then
                idTitu = rw.Item("id")
                TotalTitulares += 1
            End If
        Next

        TotalPessoas = TotalDependentes + TotalTitulares

        Return resultado
    End Function

    ''' <summary>
    ''' Lists each turma membership with turma name, instructor and horario, filters on the person,
    ''' and can drop people by financial situation.
    ''' </summary>
    Function DtRelTurmas(ByRef Dados As stuREL_PESSOAS) As stuLISTAPESSOAS
        Dim resultado As New stuLISTAPESSOAS
        Dim EmpresaID As Integer
        Dim restricoes As String

        Dim SQL As New System.Text.StringBuilder
        Dim Filtro As New System.Text.StringBuilder
        Dim Consultas As New Comum.Consultas(minhaSESSAO)
        Dim Empresa As New Empresas(minhaSESSAO, False, False)
        Dim objUsuarios As New Comum.Usuarios(minhaSESSAO)

        resultado.resultado = Pessoas_Valida_Datas(Dados)

        If resultado.resultado <> ResultadoListagemPessoas.OK Then
            Return resultado
        End If

        ' The pessoaid column is added only for the financial filtering below and is removed after
        ' it.
        SQL.Append("select t.id, t.nome as turma, i.nome as instrutor, h.nome as horario, p.n_folha, p.n_identificador, p.nome, p.empresa_id ")
        If Dados.situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            SQL.Append(", p.id pessoaid ")
        End If
        SQL.Append("from pessoas_turmas pt ")
        SQL.Append("inner join turmas t on pt.turma_id = t.id ")
        ' Instructor and horario are left joins so turmas without them still list their members.
        SQL.Append("left join pessoas i on t.instrutor_id = i.id ")
        SQL.Append("left join horarios h on t.horario_id = h.id ")
        SQL.Append("inner join pessoas p on pt.pessoa_id = p.id ")

        If Dados.n_identificador.Trim.Length <> 0 Then
            Filtro.Append(" and ucase(p.n_identificador) like '")
            Filtro.Append(Dados.n_identificador.ToUpper.Replace("'", "''"))
            Filtro.Append("'")
        End If

        If Dados.nome.Trim.Length <> 0 Then
            Filtro.Append(" and ucase(p.nome) like '")
            Filtro.Append(Dados.nome.ToUpper.Replace("'", "''"))
            Filtro.Append("%'")
        End If

        If Dados.empresa_id <> 0 Then
            Filtro.Append(" and p.empresa_id = ")
            Filtro.Append(Dados.empresa_id)
        End If

        If Dados.classificacao_id <> 0 Then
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

        If Dados.situacao <> -1 Then
            Filtro.Append(" and p.estado = ")
            Filtro.Append(Dados.situacao)
        End If

        If Dados.horarios_id <> 0 Then
            Filtro.Append(" and p.horario_id = ")
            Filtro.Append(Dados.horarios_id)
        End If

        If Dados.nivel_id <> 0 Then
            Filtro.Append(" and p.nivel_id = ")
            Filtro.Append(Dados.nivel_id)
        End If

        ' For an Integer, Nothing equals 0, so the turma filter applies to any nonzero TurmaID.
        If Dados.TurmaID <> Nothing Then
            Filtro.Append(" and pt.turma_id = ")
            Filtro.Append(Dados.TurmaID.ToString)
        End If

        If Dados.validade_ini <> "__/__/____" And
           Dados.validade_fim <> "__/__/____" Then
            Filtro.Append(" and p.validade_data_ini >= ")
            Filtro.Append(Consultas.DataSQL(Date.Parse(Dados.validade_ini)))

            Filtro.Append(" and p.validade_data_fim <= ")
            Filtro.Append(Consultas.DataSQL(Date.Parse(Dados.validade_fim)))
        End If

        If Dados.aniversario_ini <> "__/__" And
           Dados.aniversario_fim <> "__/__" Then
            Filtro.Append(" and (month(p.nascimento) * 100 + day(p.nascimento)) >= ")
            Filtro.Append(CInt(Dados.aniversario_ini.Substring(3, 2)) * 100 + CInt(Dados.aniversario_ini.Substring(0, 2)))

            Filtro.Append(" and (month(p.nascimento) * 100 + day(p.nascimento)) <= ")
            Filtro.Append(CInt(Dados.aniversario_fim.Substring(3, 2)) * 100 + CInt(Dados.aniversario_fim.Substring(0, 2)))
        End If

        If Dados.inclusao_inicio <> "__/__/____" And
           Dados.inclusao_fim <> "__/__/____" Then
            Filtro.Append(" AND p.criacao_data >= ")
            Filtro.Append(Consultas.DataSQL(Date.Parse(Dados.inclusao_inicio)))

            Filtro.Append(" AND p.criacao_data <= ")
            Filtro.Append(Consultas.DataSQL(Date.Parse(Dados.inclusao_fim)))
        End If

        If Dados.obs.Trim.Length > 0 Then
            Filtro.Append(" and ucase(p.obs) like '%")
            Filtro.Append(Dados.obs.ToUpper.Replace("'", "''"))
            Filtro.Append("%'")
        End If

        If Dados.placa.Trim.Length > 0 Then
            Filtro.Append(" and ucase(v.placa) like '%")
            Filtro.Append(Dados.placa.ToUpper.Replace("'", "''"))
            Filtro.Append("%'")

            SQL.Append("inner join pessoas_veiculos pv on pv.pessoa_id = p.id ")
            SQL.Append("inner join veiculos v on pv.veiculo_id = v.id ")
        End If

        restricoes = objUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
        If restricoes.Length <> 0 And
           Dados.classificacao_id = 0 Then
            Filtro.Append(" and p.classificacao_id in ")
            Filtro.Append(restricoes)
        End If

        restricoes = objUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricoes.Length <> 0 And Dados.empresa_id = 0 Then
            Filtro.Append(" and p.empresa_id in ")
            Filtro.Append(restricoes)
        End If

        ' Rows are grouped by turma name first, and the chosen key orders people inside each
        ' turma.
        Filtro.Append(" order by t.nome, ")

        Select Case Dados.ordem
            Case OrdenacaoListagemPessoas.Matricula
                Filtro.Append("p.n_identificador")
            Case OrdenacaoListagemPessoas.Horario
                ' The alias ho keeps the person's horario apart from h, which already holds the
                ' turma's horario.
                Filtro.Append("ho.nome")
                SQL.Append("inner join horarios ho on p.horario_id = ho.id ")
            Case OrdenacaoListagemPessoas.Classificacao
                ' Unlike the titular report, classificacoes is not yet joined here, so sorting by
                ' classification adds the join.
                Filtro.Append("c.descricao")
                SQL.Append("inner join classificacoes c on p.classificacao_id = c.id ")
            Case OrdenacaoListagemPessoas.Nivel
                Filtro.Append("n.descricao")
                SQL.Append("inner join niveis n on p.nivel_id = n.id ")
            Case OrdenacaoListagemPessoas.Situacao
                Filtro.Append("p.estado")
            Case OrdenacaoListagemPessoas.Vencimento
                Filtro.Append("p.validade_data_fim")
            Case OrdenacaoListagemPessoas.Empresa
                Filtro.Append("e.nome")
                SQL.Append("inner join empresas e on p.empresa_id = e.id ")
            Case OrdenacaoListagemPessoas.Aniversario
                Filtro.Append("month(p.nascimento), day(p.nascimento)")
            Case Else
                Filtro.Append("p.nome")
        End Select

        ' Filtro begins with " and ", so it attaches directly to this fixed condition without
        ' trimming.
        SQL.Append("where p.estado <> ")
        SQL.Append(CInt(TpSitPessoa.DESLIGADO))
        SQL.Append(Filtro.ToString)

        resultado.dt = Consultas.RetornaTabela(SQL.ToString, 0, False)

        If Dados.situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            Dim ContasReceber As New Comum.ContasReceber(minhaSESSAO)
            If Dados.situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                ContasReceber.RemoverPessoasDataTableSituacaoFinanceira(resultado.dt, True, "pessoaid")
            Else
                ContasReceber.RemoverPessoasDataTableSituacaoFinanceira(resultado.dt, False, "pessoaid")
            End If

            resultado.dt.Columns.Remove("pessoaid")
        End If

        ' As in the titular report, the first row's company picks the logo, with company 1 when no
        ' row remains after the financial filtering.
        If resultado.dt.Rows.Count > 0 Then
            EmpresaID = CInt(resultado.dt.Rows(0).Item("empresa_id"))
        Else
            EmpresaID = 1
        End If

        resultado.dt.Columns.Remove("empresa_id")
        resultado.logo = Empresa.RetornaLogo(EmpresaID)

        ' Only the person's identifier is masked, as this report has no dependent identifier
        ' column.
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(resultado.dt, "n_identificador")
        End If

        Return resultado
    End Function

End Class
