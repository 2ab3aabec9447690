' Builds the data for three reports in the Relatorios class: extra blocks, an access summary and
' provisional numbers. Each builds a SQL string from its filter arguments plus the session user's
' classification and company restrictions, then runs it through Consultas.RetornaTabela. The first
' method feeds its table, subtitle and logo straight into the StiReport the caller passes in. The
' other two return a stuRELATORIO. Each method takes the logo from the first result row's
' empresa_id, or from company 1 when there are no rows, and masks n_identificador when the
' UsarMascaraNIdentificador setting is "True".
Imports Galnelia.Comum
Imports System.Text
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report

Partial Public Class Relatorios

    ''' <summary>
    ''' Written by DtRelResumoDeAcessos while it pairs access events. Because it is a class field
    ''' and not a local, it keeps the last exit date it saw after the method returns.
    ''' </summary>
    Private dataSaida As Date

    ''' <summary>
    ''' Fills the caller's report in place. The report must already define the datatable source, the
    ''' SubTitulo and LogoEmpresa variables, and the lbl/txt components named below. TData picks
    ''' both the block type and the date column that is filtered.
    ''' </summary>
    Public Sub DtRelBloqueiosExtras(TData As TipoDataBloqueiosExtras, DataInicial As Date, DataFinal As Date, ClassificacaoNome As String, _
                                    ClassificacaoID As Integer, PessoaNome As String, PessoaID As Integer, _
                                    ByRef report As Stimulsoft.Report.StiReport, TurmaID As Integer)

        Dim SqlBase As New Text.StringBuilder()
        Dim SBFiltros As New Text.StringBuilder()
        Dim DTDados As DataTable
        Dim Consultas As New Consultas(minhaSESSAO)
        Dim Usuarios As New Usuarios(minhaSESSAO)
        Dim Restricao As String
        Dim EmpresaID As Integer
        Dim Empresas As New Empresas(minhaSESSAO, False, False)

        ' A Vencimento report shows a single date. The end-date label, date, hour and separator
        ' are therefore collapsed, and the name column moves into their place.
        If TData = TipoDataBloqueiosExtras.Vencimento Then

            For Each pg As StiPage In report.Pages


                Dim lblNOME As StiText = report.GetComponents()("lblNOME")
                Dim lblFIM As StiText = report.GetComponents()("lblFIM")
                Dim lblINICIO As StiText = report.GetComponents()("lblINICIO")

                Dim txtNome As StiText = report.GetComponents()("txtNOME")
                Dim txtDTData As StiText = report.GetComponents()("txtDATA")
                Dim txtHORA As StiText = report.GetComponents()("txtHORA")
                Dim txtSEP As StiText = report.GetComponents()("txtSEP")


                lblINICIO.Text = minhaSESSAO.TraduzPalavra("Vencimento")
                lblNOME.Left = lblFIM.Left
                txtNome.Left = lblFIM.Left

                ' lblFIM.Width is read here before it is zeroed two lines down, so the name label
                ' grows by the old end-column width. For example, widths 5 and 3 give a name width
                ' of 8.
                lblNOME.Width += lblFIM.Width
                txtHORA.Width = 0
                txtDTData.Width = 0
                lblFIM.Width = 0
                txtSEP.Width = 0

            Next

        End If

        ' Uses old-style comma joins, so every join condition has to be added in the where clause
        ' that follows.
        With SqlBase
            .Append("select be.data_inicio, be.data_fim, ")
            .Append("be.hora_inicio, be.hora_fim, p.n_identificador, ")
            .Append("p.nome, c.descricao as classificacao, p.empresa_id ")
            .Append("from bloqueios_extras be, pessoas p, classificacoes c ")

            ' The pessoas_turmas table is joined only when a class is chosen. Its join condition
            ' is added after the where clause has started.
            If TurmaID > 0 Then
                .Append(", pessoas_turmas pt ")
            End If

            .Append("where be.pessoa_id = p.id and p.classificacao_id = c.id ")
            .Append("and p.estado <> " & CInt(Global.Galnelia.Comum.modPUBLICO.enumSTATUS.Excluido).ToString)

            If TurmaID > 0 Then
                SqlBase.Append(" and pt.pessoa_id = p.id ")
                SqlBase.Append(" and pt.turma_id = " & TurmaID.ToString & " ")
            End If

            ' Vencimento rows are tipo 1 and are always filtered on data_inicio. Any other TData
            ' selects tipo 0 rows, filtered on data_inicio or data_fim, and the subtitle names the
            ' date field that was used.
            If TData = TipoDataBloqueiosExtras.Vencimento Then
                .Append(" and be.tipo = 1 and be.data_inicio between " & Consultas.DataSQL(DataInicial) & " and " & Consultas.DataSQL(DataFinal))
                SBFiltros.Append(minhaSESSAO.TraduzPalavra("Vencimento"))
            Else
                .Append(" and be.tipo = 0 and ")
                If TData = TipoDataBloqueiosExtras.DataInicial Then
                    .Append("be.data_inicio")
                    SBFiltros.Append(minhaSESSAO.TraduzPalavra("Data Inicial"))
                Else
                    .Append("be.data_fim")
                    SBFiltros.Append(minhaSESSAO.TraduzPalavra("Data Final"))
                End If
                .Append(" between " & Consultas.DataSQL(DataInicial) & " and " & Consultas.DataSQL(DataFinal))
            End If
        End With

        ' Completes the subtitle as "<field> entre <start> e <end>. " with both dates in
        ' dd/MM/yyyy. The filters that follow append their own "Label: value. " pieces after it.
        SBFiltros.Append(" ")
        SBFiltros.Append(minhaSESSAO.TraduzPalavra("entre").ToLower)
        SBFiltros.Append(" ")
        SBFiltros.Append(DataInicial.ToString("dd/MM/yyyy"))
        SBFiltros.Append(" ")
        SBFiltros.Append(minhaSESSAO.TraduzPalavra("e").ToLower)
        SBFiltros.Append(" ")
        SBFiltros.Append(DataFinal.ToString("dd/MM/yyyy"))
        SBFiltros.Append(". ")

        ' An explicit classification replaces the user's classification restriction. Without one,
        ' the restriction list is applied if it is non-empty.
        If ClassificacaoID > 0 Then
            SqlBase.Append(" and p.classificacao_id = " & ClassificacaoID)
            SBFiltros.Append(minhaSESSAO.TraduzPalavra("Classificação"))
            SBFiltros.Append(": ")
            SBFiltros.Append(ClassificacaoNome)
            SBFiltros.Append(". ")
        Else
            Restricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            ' A non-zero Length converts to True. The string is placed directly after "in", so it
            ' has to be a ready-made parenthesised list.
            If Restricao.Length Then
                SqlBase.Append(" and p.classificacao_id in " & Restricao)
            End If
        End If

        If TurmaID > 0 Then
            ' Reads the first row of the result for the class name, so TurmaID must exist in
            ' turmas.
            Dim DTTurma As DataTable = Consultas.RetornaTabela("select nome from turmas where id = " & TurmaID.ToString, 0, False)
            SBFiltros.Append("Turma")
            SBFiltros.Append(": ")
            SBFiltros.Append(DTTurma.Rows(0)(0).ToString)
            SBFiltros.Append(". ")
        End If


        If PessoaID > 0 Then
            SqlBase.Append(" and p.id = " & PessoaID)
            SBFiltros.Append(minhaSESSAO.TraduzPalavra("Pessoa"))
            SBFiltros.Append(": ")
            SBFiltros.Append(PessoaNome)
            SBFiltros.Append(". ")
        End If

        ' Unlike the classification restriction, the company restriction is applied even when a
        ' person is chosen.
        Restricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If Restricao.Length Then
            SqlBase.Append(" and p.empresa_id in " & Restricao)
        End If

        DTDados = Consultas.RetornaTabela(SqlBase.ToString(), 0, False)

        ' Masking happens after the query and before the table reaches the report, so it affects
        ' only what is displayed.
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(DTDados, "n_identificador")
        End If

        ' The logo comes from the first row's company. An empty result falls back to company 1.
        If DTDados.Rows.Count > 0 Then
            EmpresaID = DTDados.Rows(0).Item("empresa_id")
        Else
            EmpresaID = 1
        End If

        ' Popula o relatório com os dados
        report.RegData("datatable", DTDados)
        ' After RegData, the first dictionary source is renamed to "datatable" and synchronised so
        ' that the report's bands bind to the registered table.
        report.Dictionary.DataSources(0).Name = "datatable"
        report.Dictionary.DataSources(0).Alias = "datatable"
        report.Dictionary.Synchronize()
        report.Dictionary.Variables.Item("SubTitulo").Value = SBFiltros.ToString
        report.Dictionary.Variables.Item("LogoEmpresa").ValueObject = Empresas.RetornaLogo(EmpresaID)

    End Sub

    ''' <summary>
    ''' The ByRef TempoGeral is added to and never reset here, so the caller's starting value is
    ''' part of the overall total. Mostrar 1 lists only people with accesses that pass the limits, 2 lists
    ''' only people with no access, and 0 lists both.
    ''' </summary>
    Public Function DtRelResumoDeAcessos(DataInicio As Date, DataFim As Date, ClassificacaoID As Integer, EmpresaID As Integer, _
                                         LimiteAcesso As Integer, LimiteTempo As Integer, ByRef TempoGeral As Long, Mostrar As Integer, _
                                         CalcularBatidasImpares As Boolean, situacao As Integer, situacaoFinanceira As TiposSituacaoFinanceira) As stuRELATORIO

        Dim DtBase, DtAcessos, Dados As DataTable
        Dim Restricao As String
        Dim ClasseEmpresas As Empresas
        Dim Usuarios As New Usuarios(minhaSESSAO)

        Dim Dr, DR2 As DataRow
        Dim Compareceu As Boolean
        Dim N, N2 As Integer
        Dim TempoPessoa As Long
        Dim LogoEmpresaID As Integer
        Dim dataEntrada As Date

        Dim retorno As stuRELATORIO = New stuRELATORIO
        Dim Filtros As New Text.StringBuilder
        Dim SQLBase As New Text.StringBuilder
        Dim Subtitulo As New Text.StringBuilder
        Dim Consultas As New Consultas(minhaSESSAO)
        Dim Identificadores As Text.StringBuilder

        DtBase = New DataTable
        Dados = New DataTable
        Identificadores = New StringBuilder

        ClasseEmpresas = New Empresas(minhaSESSAO, False, False)

        ' Monta estrutura da base e dos dados
        With Dados.Columns
            ' Output shape of the report. The column order must match the positional Rows.Add
            ' calls used for both the accessed and the no-access people.
            .Add("n_identificador", GetType(String))
            .Add("nome", GetType(String))
            .Add("telefone", GetType(String))
            .Add("celular", GetType(String))
            .Add("email", GetType(String))
            .Add("n_acessos", GetType(Integer))
            .Add("tempo_total", GetType(String))
        End With

        ' DtBase holds one row per person who has at least one confirmed, non-denied event
        ' matching the filters. Deleted people are always left out.
        SQLBase.Append("SELECT distinct pessoas.id, pessoas.n_identificador, pessoas.nome, pessoas.empresa_id, ")
        SQLBase.Append("pessoas.telefone, pessoas.celular, pessoas.email ")
        SQLBase.Append("FROM pessoas, eventos_acessos ")
        SQLBase.Append("WHERE eventos_acessos.pessoa_id = pessoas.id ")
        SQLBase.Append("and pessoas.estado <> " & CInt(Global.Galnelia.Comum.modPUBLICO.enumSTATUS.Excluido).ToString)
        SQLBase.Append(" AND eventos_acessos.confirmado = " & Consultas.BooleanSQL(True))

        ' The date filter applies only when both dates differ from the default Date value. If
        ' either is unset, the whole history is used.
        If DataInicio <> Nothing And DataFim <> Nothing Then
            With SQLBase
                .Append(" AND eventos_acessos.data BETWEEN " & Consultas.DataSQL(DataInicio))
                .Append(" AND " & Consultas.DataSQL(DataFim))
            End With
        End If

        If ClassificacaoID > 0 Then
            SQLBase.Append(" AND pessoas.classificacao_id = " & ClassificacaoID)
        Else
            Restricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            If Restricao.Length Then
                SQLBase.Append(" and pessoas.classificacao_id in " & Restricao)
            End If
        End If

        If EmpresaID > 0 Then
            SQLBase.Append(" AND pessoas.empresa_id = " & EmpresaID)
        Else
            Restricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

            If Restricao.Length Then
                SQLBase.Append(" and pessoas.empresa_id in " & Restricao)
            End If
        End If

        ' A situacao of -1 means any state. The earlier estado clause still keeps deleted people
        ' out.
        If situacao <> -1 Then
            SQLBase.Append(" AND pessoas.estado = " & situacao)
        End If

        SQLBase.Append(" AND eventos_acessos.negado = " & Consultas.BooleanSQL(False))
        SQLBase.Append(" ORDER BY pessoas.nome")

        DtBase = Consultas.RetornaTabela(SQLBase.ToString, 0, False)

        If situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            Dim contasReceber As New ContasReceber(minhaSESSAO)
            If situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(DtBase, True, "id")
            Else
                contasReceber.RemoverPessoasDataTableSituacaoFinanceira(DtBase, False, "id")
            End If
        End If


        DtBase.Columns.Add("n_acessos", GetType(Integer))
        DtBase.Columns.Add("tempo_total", GetType(String))

        ' The logo follows the first row's company, or company 1 when no row was found. EmpresaID
        ' keeps its value for the no-access query below.
        If DtBase.Rows.Count > 0 Then
            LogoEmpresaID = DtBase.Rows(0).Item("empresa_id")
        Else
            LogoEmpresaID = 1
        End If

        ' Collects the ids of DtBase into a list such as "(12, 40, 57)". The no-access query later
        ' excludes these people. If DtBase is empty, nothing is built and no exclusion is added.
        If Mostrar = 0 Or Mostrar = 2 Then
            For Each Dr In DtBase.Rows
                If Identificadores.Length > 0 Then
                    Identificadores.Append(", ")
                End If

                Identificadores.Append(Dr("id").ToString)
            Next

            If Identificadores.Length > 0 Then
                Identificadores.Insert(0, "(")
                Identificadores.Append(")")
            End If
        End If

        ' Caso tenha sido solicitado para não mostrar as pessoas que compareceram, 
        ' então preenche a tabela de dados da pessoa que faltaram
        DtAcessos = New DataTable
        SQLBase.Remove(0, SQLBase.Length)

        ' For Mostrar 0 or 1, each person in DtBase is measured one by one, with a separate event
        ' query per person.
        If Mostrar <> 2 Then
            For Each Dr In DtBase.Rows
                SQLBase.Remove(0, SQLBase.Length)
                ' This query also returns denied events, so the loop below skips them itself
                ' through the negado check.
                SQLBase.Append("SELECT eventos_acessos.data, eventos_acessos.hora, eventos_acessos.negado FROM eventos_acessos WHERE eventos_acessos.pessoa_id = " & Dr("id").ToString)

                If DataInicio <> Nothing And DataFim <> Nothing Then
                    With SQLBase
                        .Append(" AND eventos_acessos.data BETWEEN " & Consultas.DataSQL(DataInicio))
                        .Append(" AND " & Consultas.DataSQL(DataFim))
                    End With
                End If

                SQLBase.Append(" ORDER BY eventos_acessos.data, eventos_acessos.hora")

                DtAcessos = Consultas.RetornaTabela(SQLBase.ToString, 0, False)

                N = 0
                N2 = 0
                TempoPessoa = 0
                dataEntrada = Nothing

                ' Non-denied events are paired in date/hour order. The first of each pair opens a
                ' visit, with N2 holding its second of the day and dataEntrada its date. The second
                ' closes it. N counts every non-denied event, not every pair.
                For Each DR2 In DtAcessos.Rows
                    With DR2
                        If Not CBool(.Item("negado").ToString) Then
                            N += 1
                            If N2 = 0 Then
                                N2 = .Item("hora").ToString
                                dataEntrada = .Item("data").ToString
                            Else
                                ' An exit on a later day shifts the entry back by
                                ' Segundos("24:00") for each elapsed day. For example, with D =
                                ' Segundos("24:00"), an entry at D-3600 followed by an exit at
                                ' 3600 the next day gives N2 = -3600, so 3600-(-3600) = 7200 is
                                ' added. At 21 days or more, N2 becomes 0 and only the exit hour
                                ' counts.
                                If dataEntrada < CDate(.Item("Data").ToString) Then
                                    dataSaida = .Item("data").ToString
                                    If dataSaida.Subtract(dataEntrada).Days < 21 Then
                                        N2 = N2 - (Segundos("24:00") * dataSaida.Subtract(dataEntrada).Days)
                                    Else
                                        N2 = 0
                                    End If
                                End If
                                TempoPessoa += CInt(.Item("hora").ToString) - N2
                                ' Resetting N2 and dataEntrada makes the next non-denied event
                                ' open a new visit.
                                N2 = 0
                                dataEntrada = Nothing
                            End If
                        End If
                    End With
                Next

                ' An unmatched final entry counts only when CalcularBatidasImpares is set, and
                ' then runs to the end of its day (Segundos("24:00") - N2).
                If N2 > 0 Then
                    If CalcularBatidasImpares Then
                        TempoPessoa += Segundos("24:00") - N2
                    End If
                End If
                ' The accumulated time is added to the caller's running total even when the person
                ' is later left out of the list.
                TempoGeral += TempoPessoa

                ' Como os controles de limites são colocados na interface gráfica como horas e minutos
                ' logo os dados não podem ser filtrados diretamente porque o valor armazenado está em segundos

                Compareceu = False

                ' A person is treated as within the limits, and so is not listed, when the count
                ' or the time is at or below a positive limit. For example, with LimiteAcesso 3, N
                ' = 2 hides the person and N = 5 lists them. If both limits are 0, every person is
                ' listed.
                If LimiteAcesso > 0 And LimiteAcesso >= N Then
                    Compareceu = True
                End If

                ' LimiteTempo is in minutes, so TempoPessoa (seconds) goes through HoraSegundos and
                ' Minutos before the comparison.
                If LimiteTempo > 0 And LimiteTempo >= Minutos(HoraSegundos(TempoPessoa)) Then
                    Compareceu = True
                End If

                If Not Compareceu Then
                    With Dados.Rows
                        .Add(Dr("n_identificador").ToString, Dr("nome").ToString, Dr("telefone").ToString, Dr("celular").ToString, Dr("email").ToString, N, HoraSegundos(TempoPessoa))
                    End With
                End If
            Next
        End If

        ' Adds people with no matching access. This query has no date filter: it selects everyone
        ' under the same state, classification and company filters who is not in the
        ' Identificadores list.
        If Mostrar = 0 Or Mostrar = 2 Then
            SQLBase.Length = 0
            SQLBase.Append("select ")
            ' The id column is selected only when the financial filter needs it to remove rows.
            If situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
                SQLBase.Append(" id, ")
            End If
            SQLBase.Append(" n_identificador, nome, telefone, celular, email from pessoas where estado ")


            ' Here the state clause is built directly. A situacao of -1 excludes deleted people,
            ' and any other value requires that exact state.
            If situacao <> -1 Then
                SQLBase.Append(" = ")
                SQLBase.Append(situacao)
            Else
                SQLBase.Append(" <> " & CInt(Global.Galnelia.Comum.modPUBLICO.enumSTATUS.Excluido).ToString)
            End If

            If ClassificacaoID > 0 Then
                SQLBase.Append(" and classificacao_id = " & ClassificacaoID)
            Else
                Restricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

                If Restricao.Length Then
                    SQLBase.Append(" and classificacao_id in " & Restricao)
                End If
            End If

            If EmpresaID > 0 Then
                SQLBase.Append(" and empresa_id = " & EmpresaID)
            Else
                Restricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

                If Restricao.Length Then
                    SQLBase.Append(" and empresa_id in " & Restricao)
                End If
            End If

            If Identificadores.Length > 0 Then
                SQLBase.Append(" and not id in " & Identificadores.ToString)
            End If

            ' The Using block disposes of DtPessoas once its rows have been copied into Dados.
            Using DtPessoas As DataTable = Consultas.RetornaTabela(SQLBase.ToString, 0, False)
                If situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
                    Dim contasReceber As New ContasReceber(minhaSESSAO)
                    If situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                        contasReceber.RemoverPessoasDataTableSituacaoFinanceira(DtPessoas, True, "id")
                    Else
                        contasReceber.RemoverPessoasDataTableSituacaoFinanceira(DtPessoas, False, "id")
                    End If
                    DtBase.PrimaryKey = Nothing
                    DtBase.Columns.Remove("id")
                End If

                For Each Dr In DtPessoas.Rows
                    With Dados.Rows
                        ' People with no access get 0 accesses and "-" as their total time.
                        .Add(Dr("n_identificador"), Dr("nome"), Dr("telefone"), Dr("celular"), Dr("email"), 0, "-")
                    End With
                Next
            End Using
        End If

        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(Dados, "n_identificador")
        End If

        ' ToTable copies the view in its sorted order, so accessed and no-access people end up
        ' interleaved by name.
        Dados.DefaultView.Sort = "nome asc"
        retorno.DT = Dados.DefaultView.ToTable()

        retorno.Logo = ClasseEmpresas.RetornaLogo(LogoEmpresaID)
        Return retorno
    End Function

    ''' <summary>
    ''' Lists people who have a provisional number. Optional filters are classification, expiry, a
    ''' validity date range and one specific number. Ordem 0 sorts by name, and any other value
    ''' sorts by provisional number.
    ''' </summary>
    Public Function DtRelNumerosProvisorios(TipoValidade As Integer, DataIni As Date, DataFim As Date, _
                                            SomenteVencidos As Boolean, NProvisorio As String, ClassificacaoID As Integer, _
                                            ClassificacaoNome As String, Ordem As Integer) As stuRELATORIO

        Dim Dados As DataTable
        Dim EmpresaID As Integer

        Dim ClasseEmpresas As New Empresas(minhaSESSAO, False, False)

        Dim Logo As Drawing.Image
        Dim Consultas As New Consultas(minhaSESSAO)

        Dim Restricao As String
        Dim Sql As New Text.StringBuilder
        Dim Usuarios As New Usuarios(minhaSESSAO)
        Dim Subtitulo As New Text.StringBuilder

        Sql.Append("select n_identificador, nome, n_provisorio, provisorio_inicio, provisorio_fim, empresa_id ")
        Sql.Append("from pessoas where n_provisorio is not null")

        ' The company restriction is applied whenever it is non-empty, since this report has no
        ' company argument.
        Restricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If String.IsNullOrEmpty(Restricao) = False Then
            Sql.Append(" and empresa_id in ")
            Sql.Append(Restricao)
        End If

        If ClassificacaoID > 0 Then
            Sql.Append(" and classificacao_id = ")
            Sql.Append(ClassificacaoID.ToString)
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Classificação"))
            Subtitulo.Append(": ")
            Subtitulo.Append(ClassificacaoNome)
            Subtitulo.Append(". ")
        Else
            Restricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If String.IsNullOrEmpty(Restricao) = False Then
                Sql.Append(" and classificacao_id in ")
                Sql.Append(Restricao)
            End If
        End If

        ' SomenteVencidos takes priority. It keeps numbers ending on or before today and ignores
        ' DataIni, DataFim and TipoValidade.
        If SomenteVencidos Then
            Sql.Append(" and provisorio_fim <= ")
            Sql.Append(Consultas.DataSQL(Date.Now.Date))
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Somente vencidos"))
            Subtitulo.Append(". ")
        ElseIf DataIni <> Nothing Or DataFim <> Nothing Then
            If TipoValidade = 0 Then
                Sql.Append(" and provisorio_inicio between ")
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Validade Inicial"))
                Subtitulo.Append(": ")
            Else
                Sql.Append(" and provisorio_fim between ")
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Validade Final"))
                Subtitulo.Append(": ")
            End If

            Sql.Append(Consultas.DataSQL(DataIni))
            Sql.Append(" and ")
            Sql.Append(Consultas.DataSQL(DataFim))

            Subtitulo.Append(DataIni.ToString("dd/MM/yyyy"))
            Subtitulo.Append(" ")
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("até"))
            Subtitulo.Append(" ")
            Subtitulo.Append(DataFim.ToString("dd/MM/yyyy"))
            Subtitulo.Append(". ")
        End If

        ' The number passes through TiraZerosEsquerda before it is compared. Single quotes are
        ' doubled so that the value stays inside its SQL string literal.
        If String.IsNullOrEmpty(NProvisorio) = False Then
            NProvisorio = TiraZerosEsquerda(NProvisorio)
            Sql.Append(" and n_provisorio = '")
            Sql.Append(NProvisorio.Replace("'", "''"))
            Sql.Append("'")

            Subtitulo.Append(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") & ": ")
            Subtitulo.Append(NProvisorio)
            Subtitulo.Append(". ")
        End If

        Subtitulo.Append(minhaSESSAO.TraduzPalavra("Ordem"))
        Subtitulo.Append(": ")

        ' The subtitle always ends with the chosen order. The provisional-number label comes from
        ' the configurable field name, with "Nº Provisório" as its default.
        If Ordem = 0 Then
            Sql.Append(" order by nome asc")
            Subtitulo.Append("Nome")
        Else
            Sql.Append(" order by n_provisorio asc")
            Subtitulo.Append(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório"))
        End If

        Subtitulo.Append(".")

        ' Seleciona os dados
        Dados = Consultas.RetornaTabela(Sql.ToString(), 0, False)
        ' Adds a display column that merges the two validity dates into "<start> até <end>" in
        ' dd/MM/yyyy.
        Dados.Columns.Add("validade", GetType(String))

        For Each Dr As DataRow In Dados.Rows
            ' When either date is null, validade is left empty instead of showing a partial range.
            If (Dr("provisorio_inicio") IsNot DBNull.Value) And (Dr("provisorio_fim") IsNot DBNull.Value) Then
                Dr("validade") = String.Concat(CDate(Dr("provisorio_inicio")).ToString("dd/MM/yyyy"), " ", minhaSESSAO.TraduzPalavra("até"), " ", CDate(Dr("provisorio_fim")).ToString("dd/MM/yyyy"))
            Else
                Dr("validade") = ""
            End If
        Next

        ' The raw date columns are dropped once validade holds their text. empresa_id is kept so
        ' the logo can be chosen below.
        Dados.Columns.Remove(Dados.Columns("provisorio_inicio"))
        Dados.Columns.Remove(Dados.Columns("provisorio_fim"))


        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(Dados, "n_identificador")
        End If

        ' Uses the first row's company for the logo, or company 1 when no row was returned.
        If Dados.Rows.Count > 0 Then
            EmpresaID = Dados.Rows(0).Item("empresa_id")
        Else
            EmpresaID = 1
        End If

        Logo = ClasseEmpresas.RetornaLogo(EmpresaID)

        ' Unlike the access summary, this result carries the subtitle that was built alongside the
        ' filters.
        Dim NR As New stuRELATORIO
        With NR
            .DT = Dados
            .Subtitulo = Subtitulo.ToString
            .Logo = Logo
        End With

        Return NR

    End Function
End Class
