' Builds the registration-card report for a filtered set of people. The filters in a
' stuREL_PESSOAS become a WHERE and ORDER BY fragment, and one query returns the matching person
' ids with their company ids. That list can then be pruned by financial situation through
' ContasReceber. Each remaining person is loaded through Pessoas.LocalizarPessoa and written out
' as translated, column-aligned text lines in a two-column table (pessoaid, linha), which replaces
' the query result in the returned stuLISTAPESSOAS. The date check must pass first; on failure
' nothing is queried and dt comes back as Nothing.
Imports Galnelia.Comum

Partial Public Class Relatorios

    ''' <summary>
    ''' Callers must check Ret.resultado before reading Ret.dt, which is Nothing when validation
    ''' fails. On success Ret.dt holds report lines, not person rows, and Ret.logo comes from the
    ''' first matching person's company.
    ''' </summary>
    Public Function PessoasFichaCadastral(ByRef DADOS As stuREL_PESSOAS) As stuLISTAPESSOAS

        ' sqlw first holds the main person query and is later reused for each person's
        ' additional-questions query. t collects the optional filter clauses followed by the ORDER
        ' BY clause.
        Dim sqlw As New System.Text.StringBuilder
        Dim con As New Consultas(minhaSESSAO)
        Dim t As New System.Text.StringBuilder
        Dim Ret As New stuLISTAPESSOAS
        Dim U As New Usuarios(minhaSESSAO)
        Dim EMP As New Empresas(minhaSESSAO, False, False)
        Dim P As New Pessoas(minhaSESSAO)
        Dim PE As New Pessoas.stuPESSOA
        Dim CLASSIF As New Classificacoes(minhaSESSAO)
        Dim HOR As New Horarios(minhaSESSAO)
        ' A second Empresas instance, used only for company-name lookups on each card, while EMP
        ' above is used only to fetch the logo.
        Dim EMPNOME As New Empresas(minhaSESSAO, False, False)
        Dim NI As New Niveis(minhaSESSAO)
        Dim EC As New EstadosCivis(minhaSESSAO)
        Dim F1 As New Filtro1(minhaSESSAO)
        Dim F2 As New Filtro2(minhaSESSAO)
        Dim F3 As New Filtro3(minhaSESSAO)
        Dim F4 As New Filtro4(minhaSESSAO)
        Dim F5 As New Filtro5(minhaSESSAO)
        Dim empresaId As Integer
        Dim restricao_classificacoes As String

        ' Validation runs before any filter text is built, so an invalid request returns early
        ' with resultado set and no database access.
        Ret.resultado = Pessoas_Valida_Datas(DADOS)
        If Ret.resultado <> ResultadoListagemPessoas.OK Then
            Ret.dt = Nothing
            Return Ret
        End If

        ' Every clause appended to t starts with AND so the whole fragment can follow the fixed
        ' join conditions at the end of the main query.
        t.Length = 0

        'Filtros do usuário
        If DADOS.n_identificador.Trim.Length Then
            ' The identifier is matched with LIKE but no wildcard is added, so it matches exactly
            ' unless the user types % or _ themselves. Single quotes are doubled so the value
            ' stays inside the SQL string literal.
            t.Append(" AND pessoas.n_identificador LIKE '")
            t.Append(DADOS.n_identificador.Replace("'", "''"))
            t.Append("'")
        End If
        If DADOS.nome.Trim.Length Then
            ' The name gets a trailing % only, giving a case-insensitive prefix match: "Ana" finds
            ' "ANA PAULA" but not "MARIANA".
            t.Append(" AND UCASE(pessoas.nome) LIKE UCASE('")
            t.Append(DADOS.nome.Replace("'", "''"))
            t.Append("%')")
        End If
        ' An Integer used as a condition is True for any non-zero value, so 0 means no company
        ' filter. The same holds for the classification, schedule and level ids below.
        If DADOS.empresa_id Then
            t.Append(" AND pessoas.empresa_id = ")
            t.Append(DADOS.empresa_id)
        End If
        If DADOS.classificacao_id Then
            t.Append(" AND pessoas.classificacao_id = ")
            t.Append(DADOS.classificacao_id)
        End If
        ' The five generic filters apply only to positive ids, so 0 and negative values both mean
        ' no filter.
        If DADOS.filtro1_id > 0 Then
            t.Append(" and pessoas.filtro1_id = ")
            t.Append(DADOS.filtro1_id)
        End If
        If DADOS.filtro2_id > 0 Then
            t.Append(" and pessoas.filtro2_id = ")
            t.Append(DADOS.filtro2_id)
        End If
        If DADOS.filtro3_id > 0 Then
            t.Append(" and pessoas.filtro3_id = ")
            t.Append(DADOS.filtro3_id)
        End If
        If DADOS.filtro4_id > 0 Then
            t.Append(" and pessoas.filtro4_id = ")
            t.Append(DADOS.filtro4_id)
        End If
        If DADOS.filtro5_id > 0 Then
            t.Append(" and pessoas.filtro5_id = ")
            t.Append(DADOS.filtro5_id)
        End If
        ' A situacao of -1 means any state. Any other value is an exact estado match, which also
        ' turns off the default exclusion of dismissed people built further down.
        If DADOS.situacao <> -1 Then
            t.Append(" AND pessoas.estado = ")
            t.Append(DADOS.situacao)
        End If
        If DADOS.horarios_id Then
            t.Append(" AND pessoas.horario_id = ")
            t.Append(DADOS.horarios_id)
        End If
        If DADOS.nivel_id Then
            t.Append(" AND pessoas.nivel_id = ")
            t.Append(DADOS.nivel_id)
        End If
        ' The mask "__/__/____" marks an empty date field, and both ends must be filled for the
        ' validity range to apply; with only one end filled the filter is skipped. Date.Parse
        ' reads the text using the current culture.
        If (DADOS.validade_ini <> "__/__/____") And (DADOS.validade_fim <> "__/__/____") Then
            t.Append(" AND pessoas.validade_data_ini >= ")
            t.Append(con.DataSQL(Date.Parse(DADOS.validade_ini)))
            t.Append(" AND pessoas.validade_data_fim <= ")
            t.Append(con.DataSQL(Date.Parse(DADOS.validade_fim)))
        End If
        If (DADOS.aniversario_ini <> "__/__") And (DADOS.aniversario_fim <> "__/__") Then
            ' Birthdays are compared as MMDD numbers. Input "05/03" becomes "0305" and matches
            ' MONTH*100+DAY = 305, so the start must fall on or before the end within one calendar
            ' year.
            t.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) >= ")
            t.Append(DADOS.aniversario_ini.Substring(3, 2) & DADOS.aniversario_ini.Substring(0, 2))
            t.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) <= ")
            t.Append(DADOS.aniversario_fim.Substring(3, 2) & DADOS.aniversario_fim.Substring(0, 2))
        End If
        ' The end date gets " 23:59:59" appended so records created at any time on the last day
        ' are included; the validity range above compares the plain dates.
        If (DADOS.inclusao_inicio <> "__/__/____") And (DADOS.inclusao_fim <> "__/__/____") Then
            t.Append(" AND pessoas.criacao_data >= ")
            t.Append(con.DataSQL(Date.Parse(DADOS.inclusao_inicio)))
            t.Append(" AND pessoas.criacao_data <= ")
            t.Append(con.DataSQL(Date.Parse(DADOS.inclusao_fim & " 23:59:59")))
        End If
        If DADOS.obs.Trim.Length > 0 Then
            ' Observations match anywhere in the text, case-insensitively, because % is placed on
            ' both sides.
            t.Append(" AND UCASE(pessoas.obs) LIKE UCASE('%")
            t.Append(DADOS.obs.Replace("'", "''"))
            t.Append("%')")
        End If
        If DADOS.placa.Trim.Length > 0 Then
            ' These join conditions need the veiculos and pessoas_veiculos tables, which are added
            ' to FROM under the same placa test; the two tests must stay in step or the SQL will
            ' fail.
            t.Append(" and pessoas_veiculos.pessoa_id = pessoas.id and pessoas_veiculos.veiculo_id = veiculos.id")
            t.Append(" and ucase(veiculos.placa) like ucase('%")
            t.Append(DADOS.placa.Replace("'", "''"))
            t.Append("%')")
        End If

        'Filtro de classificafões do usuário
        restricao_classificacoes = U.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
        ' VB converts True to -1 and False to 0, so Length And (classificacao_id = 0) yields
        ' Length only when no classification was chosen. The returned text goes right after IN, so
        ' it must already be a parenthesised SQL list.
        If restricao_classificacoes.Length And (DADOS.classificacao_id = 0) Then
            t.Append(" and pessoas.classificacao_id in ")
            t.Append(restricao_classificacoes)
        End If

        'Filtro de empresas do usuário
        restricao_classificacoes = U.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        ' The same variable is reused for the user's company restriction. It applies only when no
        ' specific company was requested.
        If restricao_classificacoes.Length And (DADOS.empresa_id = 0) Then
            t.Append(" and pessoas.empresa_id in ")
            t.Append(restricao_classificacoes)
        End If

        ' The order chosen here is also the order of the cards in the report, since the loop below
        ' walks the query rows in sequence. Any unknown value sorts by name.
        t.Append(" ORDER BY ")
        Select Case DADOS.ordem
            Case OrdenacaoListagemPessoas.Matricula
                t.Append("pessoas.n_identificador")
            Case OrdenacaoListagemPessoas.Horario
                t.Append("horarios.nome")
            Case OrdenacaoListagemPessoas.Classificacao
                t.Append("classificacoes.descricao")
            Case OrdenacaoListagemPessoas.Nivel
                t.Append("niveis.descricao")
            Case OrdenacaoListagemPessoas.Situacao
                t.Append("pessoas.estado")
            Case OrdenacaoListagemPessoas.Vencimento
                t.Append("pessoas.validade_data_fim")
            Case OrdenacaoListagemPessoas.Empresa
                t.Append("empresas.nome")
            Case Else
                t.Append("pessoas.nome")
        End Select

        sqlw.Length = 0
        ' The joins are written in WHERE, so a person without matching classification, company,
        ' schedule and level rows is left out entirely.
        sqlw.Append("SELECT pessoas.id, pessoas.empresa_id FROM pessoas, classificacoes, empresas, horarios, niveis ")
        If DADOS.placa.Trim.Length > 0 Then
            sqlw.Append(", veiculos, pessoas_veiculos ")
        End If
        sqlw.Append("WHERE pessoas.classificacao_id = classificacoes.id AND pessoas.empresa_id = empresas.id ")
        sqlw.Append("AND pessoas.horario_id = horarios.id AND pessoas.nivel_id = niveis.id ")
        ' This looks for the exact text written for the situacao filter; if that wording changes,
        ' dismissed people are excluded even when the user asked for them.
        If Not t.ToString.Contains("pessoas.estado =") Then
            sqlw.Append(" and pessoas.estado <> ")
            sqlw.Append(CInt(TipoEstadoPessoa.Demitido).ToString)
        End If
        ' The filter fragment ends with ORDER BY, so it must be the last thing appended to the
        ' query.
        sqlw.Append(t.ToString)

        Ret.dt = con.RetornaTabela(sqlw.ToString, 0, False)

        'Traz se a pessoa tem pendencias financeiras
        If DADOS.situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            Dim contasReceber As New ContasReceber(minhaSESSAO)

            If DADOS.situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(Ret.dt, True, "id")
            Else
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(Ret.dt, False, "id")
            End If
        End If

        Ret.dt.Columns.Add("linha", GetType(String))
        If Ret.dt.Rows.Count > 0 Then
            ' The whole report uses the logo of the first listed person's company; with no rows it
            ' falls back to company id 1.
            empresaId = Ret.dt.Rows(0)("empresa_id")
        Else
            empresaId = 1
        End If
        Ret.logo = EMP.RetornaLogo(empresaId)
        Dim linha As New System.Text.StringBuilder
        Dim dt2 As New DataTable
        Dim dtPerg As DataTable
        Dim grupoAtual As String
        ' dt2 keeps one row per printed line, tagged with the person id so a consumer can group
        ' lines into separate cards.
        dt2.Columns.Add("pessoaid", GetType(Integer))
        dt2.Columns.Add("linha", GetType(String))

        For Each r As DataRow In Ret.dt.Rows
            ' A fresh stuPESSOA for each person keeps values from the previous card from carrying
            ' over. People that LocalizarPessoa cannot find produce no lines.
            PE = New Pessoas.stuPESSOA
            If P.LocalizarPessoa(CInt(r("id")), PE) Then
                With linha
                    ' Section headings are added as translated text without ArrumarLinhaWeb, while
                    ' field lines go through it.
                    dt2.Rows.Add(PE.ID, minhaSESSAO.TraduzPalavra("DADOS DE IDENTIFICAÇÃO", False, False))
                    .Clear()
                    .Append("  ")
                    ' Field lines start with two spaces and a label padded to 20 characters, so
                    ' values line up: "NOME" gets 16 trailing spaces and its value starts at
                    ' column 23. This label is read from configuration, with a default text.
                    .Append(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").PadRight(20))
                    .Append(PE.NIdentificador)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Folha").PadRight(20))
                    .Append(PE.NFolha)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("NOME", False, False).PadRight(20))
                    .Append(PE.Nome)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    dt2.Rows.Add(PE.ID, "")
                    dt2.Rows.Add(PE.ID, minhaSESSAO.TraduzPalavra("DADOS GENÉRICOS", False, False))
                    dt2.Rows.Add(PE.ID, "")

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CLASSIFICAÇÃO", False, False).PadRight(20))
                    .Append(CLASSIF.RetornaDescricao(PE.ClassificacaoID))
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("EMPRESA", False, False).PadRight(20))
                    .Append(EMPNOME.RetornaNome(PE.EmpresaID))
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("ESTADO", False, False).PadRight(20))
                    ' A state outside these four cases prints only the label, with an empty value.
                    Select Case PE.Estado
                        Case TipoEstadoPessoa.Ativo
                            .Append(minhaSESSAO.TraduzPalavra("Ativo", False, False))
                        Case TipoEstadoPessoa.Bloqueado
                            .Append(minhaSESSAO.TraduzPalavra("Bloqueado", False, False))
                        Case TipoEstadoPessoa.Demitido
                            .Append(minhaSESSAO.TraduzPalavra("Desligado", False, False))
                        Case TipoEstadoPessoa.Livre
                            .Append(minhaSESSAO.TraduzPalavra("Livre", False, False))
                    End Select
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    ' The schedule line appears only for active people, and the level line only
                    ' when the schedule id equals 1.
                    If PE.Estado = TipoEstadoPessoa.Ativo Then
                        .Clear()
                        .Append("  ")
                        .Append(minhaSESSAO.TraduzPalavra("HORÁRIO", False, False).PadRight(20))
                        .Append(HOR.RetornaNome(PE.HorarioID))
                        dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                        If PE.HorarioID = 1 Then
                            .Clear()
                            .Append("  ")
                            .Append(minhaSESSAO.TraduzPalavra("NÍVEL", False, False).PadRight(20))
                            .Append(NI.RetornaDescricao(PE.NivelID))
                            dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))
                        End If
                    End If

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("VALIDADE INÍCIO", False, False).PadRight(20))
                    ' #12:00:00 AM# equals the default Date value, so an unset validity date
                    ' prints an empty value. The time is added only when present.
                    If Not IsNothing(PE.ValidadeDataIni) AndAlso PE.ValidadeDataIni <> #12:00:00 AM# Then
                        .Append(Format(PE.ValidadeDataIni, "dd/MM/yyyy"))
                        .Append(" ")
                        If PE.ValidadeHoraIni IsNot Nothing Then
                            .Append(Format(CDate(PE.ValidadeHoraIni), "HH:mm"))
                        End If
                    End If
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("VALIDADE FIM", False, False).PadRight(20))
                    If Not IsNothing(PE.ValidadeDataFim) AndAlso PE.ValidadeDataFim <> #12:00:00 AM# Then
                        .Append(Format(PE.ValidadeDataFim, "dd/MM/yyyy"))
                        .Append(" ")
                        If PE.ValidadeHoraFim IsNot Nothing Then
                            .Append(Format(CDate(PE.ValidadeHoraFim), "HH:mm"))
                        End If
                    End If
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))


                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("OBSERVAÇÕES", False, False).PadRight(20))
                    .Append(PE.Obs)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))
                    dt2.Rows.Add(PE.ID, "")
                    dt2.Rows.Add(PE.ID, minhaSESSAO.TraduzPalavra("ENDEREÇO", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("ENDEREÇO", False, False).PadRight(20))
                    .Append(PE.Endereco)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("BAIRRO", False, False).PadRight(20))
                    .Append(PE.Bairro)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CIDADE", False, False).PadRight(20))
                    .Append(PE.Cidade)
                    .Append("  ")
                    ' City and state share one line, with the state label padded to 4 characters.
                    .Append(minhaSESSAO.TraduzPalavra("UF", False, False).PadRight(4))
                    .Append(PE.UF)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CEP", False, False).PadRight(20))
                    .Append(PE.Cep)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("TELEFONE", False, False).PadRight(20))
                    .Append(PE.Telefone)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CELULAR", False, False).PadRight(20))
                    .Append(PE.Celular)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("EMAIL", False, False).PadRight(20))
                    .Append(PE.EMail)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    dt2.Rows.Add(PE.ID, "")
                    dt2.Rows.Add(PE.ID, minhaSESSAO.TraduzPalavra("DOCUMENTOS", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("RG", False, False).PadRight(20))
                    If PE.RG IsNot Nothing Then
                        ' The RG is padded to 40 characters, or replaced by 40 spaces when absent,
                        ' so the issue-date label always starts at the same column.
                        .Append(PE.RG.PadRight(40))
                    Else
                        .Append(Space(40))
                    End If
                    .Append(minhaSESSAO.TraduzPalavra("EXPEDIÇÃO", False, False).PadRight(15))
                    If Not IsNothing(PE.RGExped) AndAlso PE.RGExped <> #12:00:00 AM# Then
                        .Append(Format(PE.RGExped, "dd/MM/yyyy"))
                    End If
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("SSP", False, False).PadRight(5))
                    If PE.RGSSP IsNot Nothing Then
                        .Append(PE.RGSSP)
                    Else
                        ' Three spaces stand in for a missing issuing body, keeping the line
                        ' length close to the filled case.
                        .Append(Space(3))
                    End If
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CPF", False, False).PadRight(20))
                    .Append(PE.CPF)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    dt2.Rows.Add(PE.ID, "")
                    dt2.Rows.Add(PE.ID, minhaSESSAO.TraduzPalavra("FILIAÇÃO", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("PAI", False, False).PadRight(20))
                    .Append(PE.NomePai)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("MÃE", False, False).PadRight(20))
                    .Append(PE.NomeMae)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    dt2.Rows.Add(PE.ID, "")
                    dt2.Rows.Add(PE.ID, minhaSESSAO.TraduzPalavra("PROFISSÃO", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("EMPRESA", False, False).PadRight(20))
                    .Append(PE.EmpresaNome)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CARGO", False, False).PadRight(20))
                    .Append(PE.Cargo)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("TELEFONE", False, False).PadRight(20))
                    .Append(PE.EmpresaFone)
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("RAMAL", False, False).PadRight(8))
                    .Append(PE.Ramal)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    dt2.Rows.Add(PE.ID, "")
                    dt2.Rows.Add(PE.ID, minhaSESSAO.TraduzPalavra("DIVERSOS", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("NASCIMENTO", False, False).PadRight(20))
                    ' The birth date uses the same default-date test and is left blank when unset.
                    If Not IsNothing(PE.Nascimento) AndAlso PE.Nascimento <> #12:00:00 AM# Then
                        .Append(Format(PE.Nascimento, "dd/MM/yyyy"))
                    End If
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("SEXO", False, False).PadRight(20))
                    ' Any person not flagged as male is printed as Feminino.
                    If PE.SexoMasculino Then
                        .Append(minhaSESSAO.TraduzPalavra("Masculino", False, False))
                    Else
                        .Append(minhaSESSAO.TraduzPalavra("Feminino", False, False))
                    End If
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("ESTADO CIVIL", False, False).PadRight(20))
                    .Append(EC.RetornaDescricao(PE.EstadoCivilID))
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("NACIONALIDADE", False, False).PadRight(20))
                    .Append(PE.Pais)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("NATURALIDADE", False, False).PadRight(20))
                    .Append(PE.Naturalidade)
                    dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                    ' Each generic filter line appears only when the person has a non-zero id for
                    ' it. Its label is the configured filter name in upper case, padded to 20
                    ' characters.
                    If PE.Filtro1ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro1")).PadRight(20))
                        .Append(F1.RetornaDescricao(PE.Filtro1ID))
                        dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))
                    End If
                    If PE.Filtro2ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro2")).PadRight(20))
                        .Append(F2.RetornaDescricao(PE.Filtro2ID))
                        dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))
                    End If
                    If PE.Filtro3ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro3")).PadRight(20))
                        .Append(F3.RetornaDescricao(PE.Filtro3ID))
                        dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))
                    End If
                    If PE.Filtro4ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro4")).PadRight(20))
                        .Append(F4.RetornaDescricao(PE.Filtro4ID))
                        dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))
                    End If
                    If PE.Filtro5ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro5")).PadRight(20))
                        .Append(F5.RetornaDescricao(PE.Filtro5ID))
                        dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))
                    End If
                    dt2.Rows.Add(PE.ID, "")

                    dtPerg = New DataTable
                    sqlw.Clear()
                    sqlw.Append("select r.resposta, p.descricao, p.grupo ")
                    sqlw.Append("from pessoas_respostas r ")
                    sqlw.Append("INNER JOIN  perguntas_adicionais p ON p.id = r.pergunta_id ")
                    ' The person id is concatenated into the query text. Questions marked
                    ' nao_imprimir are excluded using the database-specific false literal from
                    ' BooleanSQL.
                    sqlw.Append("where pessoa_id = ")
                    sqlw.Append(PE.ID)
                    sqlw.Append(" and p.nao_imprimir = ")
                    sqlw.Append(con.BooleanSQL(False))
                    ' Sorting by group first is what lets the loop below print each group heading
                    ' once.
                    sqlw.Append(" order by grupo, ordem")
                    dtPerg = con.RetornaTabela(sqlw.ToString, 0, False)
                    ' A non-zero row count counts as True, so the section heading appears only for
                    ' people with at least one answer.
                    If dtPerg.Rows.Count Then
                        dt2.Rows.Add(PE.ID, minhaSESSAO.TraduzPalavra("PERGUNTAS ADICIONAIS", False, False))
                        ' Resetting to an empty string for each person makes the first group print
                        ' its heading. Answers whose group is empty match this start value and get
                        ' no heading.
                        grupoAtual = ""
                        For Each pergr As DataRow In dtPerg.Rows
                            If pergr("grupo").ToString <> grupoAtual Then
                                dt2.Rows.Add(PE.ID, minhaSESSAO.TraduzPalavra(UCase(pergr("grupo").ToString), False, False))
                                grupoAtual = pergr("grupo").ToString
                            End If

                            .Clear()
                            .Append("  ")
                            ' The question text is padded to 40 characters so the answers line up
                            ' after it.
                            .Append(pergr("descricao").ToString.PadRight(40))
                            .Append(pergr("resposta").ToString)
                            dt2.Rows.Add(PE.ID, ArrumarLinhaWeb(.ToString))

                        Next
                    End If

                End With
            End If
        Next
        ' Ret.dt is replaced by the line table, so callers no longer get the id and empresa_id
        ' columns. When nobody matched, dt2 still has its two columns but no rows.
        Ret.dt = dt2

        Return Ret

    End Function

End Class
