' Builds the daily access report from confirmed access events for one date, and reshapes those
' events into a presence report. DtAcessosDiario assembles a SQL query from the optional filters
' and the current user's restrictions, loads it, and adds formatted hour and filter-description
' columns. The presence overload that takes filter values calls DtAcessosDiario with only
' permitted events and passes the resulting table to the DataTable overload. That overload walks
' the events per person and lays them out as entry/exit pairs with worked-time totals. Both report
' paths return a stuRELATORIO holding the table and the logo of the company found in the first
' data row.
Imports Galnelia.Comum

Imports System.Text

Partial Public Class Relatorios

    ''' <summary>
    ''' An integer filter of 0 or less, and an empty hour or equipment string, means "no filter".
    ''' Periferico uses 255 to mean "no filter". The returned table is ordered by hour across all
    ''' people, not grouped by person.
    ''' </summary>
    Public Function DtAcessosDiario(ByVal Data As Date,
                                    Optional ByVal EmpresaID As Integer = 0,
                                    Optional ByVal ClassificacaoID As Integer = 0,
                                    Optional ByVal HoraInicio As String = "",
                                    Optional ByVal HoraFim As String = "",
                                    Optional ByVal PessoaID As Integer = 0,
                                    Optional ByVal FiltroTipoAcesso As Integer = 0,
                                    Optional ByVal FiltroSentido As Integer = 0,
                                    Optional ByVal Equipamentos As String = "",
                                    Optional ByVal Filtro1ID As Integer = 0,
                                    Optional ByVal Filtro2ID As Integer = 0,
                                    Optional ByVal Filtro3ID As Integer = 0,
                                    Optional ByVal Filtro4ID As Integer = 0,
                                    Optional ByVal Filtro5ID As Integer = 0,
                                    Optional ByVal Periferico As TiposPerifericos = 255,
                                    Optional ByVal SomentePrimeiroAcessoDoDia As Boolean = False) As stuRELATORIO

        ' Declaracoes
        Dim rTabela As New stuRELATORIO
        Dim FiltroClassifRestr As String
        ' sSQL takes the conditions on the person (alias p), and sSQLWhere collects the conditions
        ' on the event (alias ea only). Keeping them apart lets sSQLWhere be reused inside the
        ' first-access subquery, where only eventos_acessos is joined and any p condition would
        ' fail.
        Dim sSQL, sSQLWhere As StringBuilder
        Dim Usuario As Usuarios
        Dim myConsulta As New Consultas(minhaSESSAO)
        Dim FiltroEquipe As String
        Dim FiltroEmpresa As String
        Dim DT As DataTable
        Dim oEmpresa As Empresas

        ' Monta condicoes
        sSQL = New StringBuilder
        sSQLWhere = New StringBuilder
        Usuario = New Usuarios(minhaSESSAO)
        oEmpresa = New Empresas(minhaSESSAO, False, False)

        ' Monta SQL
        With sSQL
            ' filtro1_id, filtro2_id and empresa_id are selected only so the code after the query
            ' can resolve descriptions and pick the logo.
            .Append("SELECT ea.id, p.nome, ea.pessoa_id, ea.hora, ")
            .Append("e.descricao AS nome_equipamento, ea.tipo_acesso, ")
            .Append("ea.negado, ea.descricao, p.n_identificador, ")
            .Append("p.filtro1_id, p.filtro2_id, p.empresa_id ")
            .Append("FROM eventos_acessos ea ")
            .Append("INNER JOIN pessoas p ON p.id = ea.pessoa_id ")
            .Append("INNER JOIN equipamentos e ON e.id = ea.equipamento_id ")
            ' Every query already has a WHERE clause here, so each later person condition can be
            ' appended with a leading AND.
            .Append("WHERE p.estado <> " & CInt(TipoEstadoPessoa.Desligado).ToString)

            ' sSQLWhere deliberately starts without AND, so its text can follow either "WHERE " in
            ' the subquery or " AND " in the plain query.
            sSQLWhere.Append(" ea.confirmado = " & myConsulta.BooleanSQL(True))
            sSQLWhere.Append(" AND ea.data = " & myConsulta.DataSQL(Data))

            ' Filtrar pelos dados fornecidos
            If EmpresaID > 0 Then
                ' Passing an explicit company also turns off the user's company restriction
                ' further down.
                .Append(" AND p.empresa_id = " & EmpresaID)
            End If

            If ClassificacaoID > 0 Then
                .Append(" AND p.classificacao_id = " & ClassificacaoID)
            End If

            ' Filtrar pelos filtros da pessoa
            If (Filtro1ID > 0) Then
                sSQL.Append(" AND p.filtro1_id = " & Filtro1ID)
            End If

            If (Filtro2ID > 0) Then
                sSQL.Append(" AND p.filtro2_id = " & Filtro2ID)
            End If

            If (Filtro3ID > 0) Then
                sSQL.Append(" AND p.filtro3_id = " & Filtro3ID)
            End If

            If (Filtro4ID > 0) Then
                sSQL.Append(" AND p.filtro4_id = " & Filtro4ID)
            End If

            If (Filtro5ID > 0) Then
                sSQL.Append(" AND p.filtro5_id = " & Filtro5ID)
            End If

            ' The hour range applies only when both bounds parse as dates. If only one bound is
            ' given, no hour filter is added. Both bounds are inclusive and compared against
            ' ea.hora as converted by Segundos.
            If (IsDate(HoraInicio) And IsDate(HoraFim)) Then
                sSQLWhere.Append(" AND ea.hora >= " & Segundos(HoraInicio))
                sSQLWhere.Append(" AND ea.hora <= " & Segundos(HoraFim))
            End If

            If PessoaID > 0 Then
                sSQLWhere.Append(" AND ea.pessoa_id = " & PessoaID)
            End If

            ' The list is validated and rebuilt by ListaIdsSQLSemParenteses, which throws
            ' ArgumentException on a non-integer item. An explicit list also suppresses the user's
            ' equipment restriction.
            If Equipamentos.Length <> 0 Then
                sSQLWhere.Append(" AND ea.equipamento_id in (" & ListaIdsSQLSemParenteses(Equipamentos) & ")")
            End If

            ' Filtro tipo acesso 
            ' 0: Todos, 1: Somente negados, 2: Somente permitidos
            Select Case FiltroTipoAcesso
                ' Any value other than 1 or 2 adds no condition.
                Case 1
                    sSQLWhere.Append(" AND ea.negado = " & myConsulta.BooleanSQL(True))
                Case 2
                    sSQLWhere.Append(" AND ea.negado = " & myConsulta.BooleanSQL(False))
            End Select

            ' Filtro sentido
            ' 0: Todos, 1: Somente entrada, 2: Somente saida, 3: Sem acesso
            Select Case FiltroSentido
                ' Any value outside 1 to 3 adds no condition, so every direction is returned.
                Case 1
                    sSQLWhere.Append(" AND ea.tipo_acesso = " & CInt(TiposRegistroAcesso.Entrada))
                Case 2
                    sSQLWhere.Append(" AND ea.tipo_acesso = " & CInt(TiposRegistroAcesso.Saida))
                Case 3
                    sSQLWhere.Append(" AND ea.tipo_acesso = " & CInt(TiposRegistroAcesso.Nulo))
            End Select

            ' 255 is the "no filter" value, so the peripheral column is filtered only when the
            ' caller passes something else.
            If Periferico <> 255 Then
                sSQLWhere.Append(" AND ea.periferico = " & CByte(Periferico).ToString)
            End If

            ' Restricoes classificacao
            FiltroClassifRestr = Usuario.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            ' The user's classification restriction applies only when no classification was
            ' requested. The returned text is appended right after IN, so it must already carry
            ' its own parentheses.
            If (FiltroClassifRestr.Length <> 0) And ClassificacaoID = 0 Then
                sSQL.Append(" AND p.classificacao_id IN " & FiltroClassifRestr)
            End If

            ' Restricoes empresa
            FiltroEmpresa = Usuario.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If (FiltroEmpresa.Length <> 0) And EmpresaID = 0 Then
                sSQL.Append(" AND p.empresa_id IN " & FiltroEmpresa)
            End If

            ' Restricoes equipamentos 
            FiltroEquipe = Usuario.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)
            ' Unlike the class and company restrictions, this one goes into sSQLWhere, so it also
            ' constrains the first-access subquery.
            If FiltroEquipe.Length <> 0 And Equipamentos.Length = 0 Then
                sSQLWhere.Append(" AND ea.equipamento_id IN " & FiltroEquipe)
            End If

            ' Verifica se apenas o primeiro acesso do dia sera retornado
            If SomentePrimeiroAcessoDoDia Then
                ' For example, if person 7 has matching events id 5 at hora 100, id 9 at hora 100
                ' and id 12 at hora 300, the inner query yields hora 100 for person 7. The join
                ' then finds ids 5 and 9, and MIN keeps id 5. The outer ea.id IN list therefore
                ' holds one id per person.
                sSQL.Append(" AND ea.id IN ( ")
                sSQL.Append("SELECT MIN(ea.id) AS id ")
                sSQL.Append("FROM ( ")
                sSQL.Append("SELECT MIN(ea.hora) AS hora, ea.pessoa_id ")
                sSQL.Append("FROM eventos_acessos ea ")
                sSQL.Append("WHERE ")
                sSQL.Append(sSQLWhere.ToString)
                sSQL.Append(" GROUP BY ea.pessoa_id) t ")
                ' Joining back on hour and person, under the same ea conditions, returns every
                ' matching event at the earliest hour. MIN(ea.id) then keeps a single event per
                ' person when several share that hour.
                sSQL.Append("INNER JOIN eventos_acessos ea ON ea.hora = t.hora AND ea.pessoa_id = t.pessoa_id ")
                sSQL.Append("WHERE ")
                sSQL.Append(sSQLWhere.ToString)
                sSQL.Append(" GROUP BY t.pessoa_id ")
                sSQL.Append(")")
            Else
                ' Without the first-access option, the event conditions are simply ANDed onto the
                ' person conditions.
                sSQL.Append(" AND ")
                sSQL.Append(sSQLWhere.ToString)
            End If

            ' Ordenar por hora
            sSQL.Append(" ORDER BY ea.hora")
        End With

        ' Carrega tabela
        DT = myConsulta.RetornaTabela(sSQL.ToString, 0, False)

        ' Formata horas
        DT.Columns.Add("hora_c", GetType(String))
        ' hora_c holds the display form of hora from HoraSegundos. The numeric hora column is kept
        ' because the presence report subtracts it to compute durations.
        For i1 As Integer = 0 To DT.Rows.Count - 1
            With DT.Rows(i1)
                .Item("hora_c") = HoraSegundos(.Item("hora"))
            End With
        Next

        Dim objFiltro1 As New Filtro1(minhaSESSAO)
        Dim objFiltro2 As New Filtro2(minhaSESSAO)
        DT.Columns.Add("filtro1", GetType(String))
        DT.Columns.Add("filtro2", GetType(String))

        Dim DR As DataRow
        ' Each row triggers its own RetornaDescricao call. When an id is DBNull, the description
        ' column is left DBNull.
        For Each DR In DT.Rows
            If Not DR.Item("filtro1_id") Is DBNull.Value Then
                DR.Item("filtro1") = objFiltro1.RetornaDescricao(DR.Item("filtro1_id"))
            End If

            If Not DR.Item("filtro2_id") Is DBNull.Value Then
                DR.Item("filtro2") = objFiltro2.RetornaDescricao(DR.Item("filtro2_id"))
            End If
        Next

        ' The id columns are dropped once resolved, so callers see only the descriptions.
        DT.Columns.Remove(DT.Columns("filtro1_id"))
        DT.Columns.Remove(DT.Columns("filtro2_id"))

        ' The logo comes from the company of the first returned row, or from company 1 when
        ' nothing matched. Both override the EmpresaID parameter.
        If DT.Rows.Count > 0 Then
            EmpresaID = DT.Rows(0).Item("empresa_id")
        Else
            EmpresaID = 1
        End If

        ' empresa_id is kept but moved to the last position, so the leading column order stays the
        ' same for consumers.
        DT.Columns("empresa_id").SetOrdinal(DT.Columns.Count - 1)

        rTabela.Logo = oEmpresa.RetornaLogo(EmpresaID)

        ' Retorna
        rTabela.DT = DT
        Return rTabela

    End Function

    ' Prepara a tabela principal do relatório de presença. 
    ' SomenteIncompletos: Mostra apenas os funcionários que tem batidas incompletas. 
    ' Equipamentos no formato 1,4,5,100
    Public Function DtAcessosDiarioRelPresenca(ByVal Data As Date,
                                               Optional ByVal EmpresaID As Integer = 0,
                                               Optional ByVal ClassificacaoID As Integer = 0,
                                               Optional ByVal HoraInicio As String = "",
                                               Optional ByVal HoraFim As String = "",
                                               Optional ByVal PessoaID As Integer = 0,
                                               Optional ByVal Equipamentos As String = "",
                                               Optional ByVal SomenteTotais As Boolean = False,
                                               Optional ByVal SomenteIncompletos As Boolean = False,
                                               Optional ByVal Filtro1ID As Integer = 0,
                                               Optional ByVal Filtro2ID As Integer = 0,
                                               Optional ByVal Filtro3ID As Integer = 0,
                                               Optional ByVal Filtro4ID As Integer = 0,
                                               Optional ByVal Filtro5ID As Integer = 0,
                                               Optional ByVal Periferico As TiposPerifericos = 255) As stuRELATORIO

        ' It fixes FiltroTipoAcesso to 2 (only permitted events) and FiltroSentido to 0 (every
        ' direction), and leaves first-access-only off. Every punch of the day therefore reaches
        ' the layout overload.
        Return DtAcessosDiarioRelPresenca(DtAcessosDiario(Data, EmpresaID, ClassificacaoID, HoraInicio, _
                                                          HoraFim, PessoaID, 2, 0, Equipamentos, _
                                                          Filtro1ID, Filtro2ID, Filtro3ID, Filtro4ID, Filtro5ID, Periferico).DT, SomenteTotais, SomenteIncompletos)

    End Function

    ' Prepara a tabela principal do relatório de presença. 
    ' SomenteIncompletos: Mostra apenas os funcionários que tem batidas incompletas. 
    Public Function DtAcessosDiarioRelPresenca(ByVal DadosAcessoDiario As DataTable,
                                               Optional ByVal SomenteTotais As Boolean = False,
                                               Optional ByVal SomenteIncompletos As Boolean = False) As stuRELATORIO

        ' Declaracoes
        Dim dtTabPrinc As New DataTable
        ' Index of the row currently being filled. It is -1 until the first row is added, and
        ' afterwards it points to the current person's last row.
        Dim UltimaLinha As Integer
        Dim objConsultas As Consultas
        ' Position of the next punch within the row, 1 to 4. Odd values are entries and even
        ' values are exits.
        Dim ContaLinha As Integer
        Dim TotalDia, TotalTrabalhadas As Integer
        ' In normal mode Entrada holds the last entry hour, then the duration of the pair. In
        ' incomplete mode it holds an unmatched punch hour, or -1 when every punch so far is
        ' paired.
        Dim Entrada As Integer
        Dim NomeAtual As String
        Dim IDAtual As Integer
        Dim L, EmpresaID As Integer
        Dim Identificador As String
        Dim oEmpresa As Empresas
        Dim rTabela As New stuRELATORIO

        ' Seta variaveis
        IDAtual = 0
        NomeAtual = ""
        ContaLinha = 1
        UltimaLinha = -1
        TotalDia = 0
        TotalTrabalhadas = 0
        Entrada = 0
        Identificador = ""

        ' Cria tabelas
        objConsultas = New Consultas(minhaSESSAO)
        oEmpresa = New Empresas(minhaSESSAO, False, False)

        ' Ordinals matter: Entrada1 through Saida2 sit at positions 1 to 4 and are written by
        ' ContaLinha as an index.
        dtTabPrinc.Columns.Add("Nome", GetType(String))
        dtTabPrinc.Columns.Add("Entrada1", GetType(String))
        dtTabPrinc.Columns.Add("Saida1", GetType(String))
        dtTabPrinc.Columns.Add("Entrada2", GetType(String))
        dtTabPrinc.Columns.Add("Saida2", GetType(String))
        dtTabPrinc.Columns.Add("Total", GetType(String))
        dtTabPrinc.Columns.Add("total_final", GetType(String))
        dtTabPrinc.Columns.Add("n_identificador", GetType(String))

        With DadosAcessoDiario

            ' Ordena
            .DefaultView.Sort = "pessoa_id, hora"

            ' Somente acessos permitidos
            .DefaultView.RowFilter = "negado = " & objConsultas.BooleanSQL(False)

            ' Without -1 here, the first event would see the initial 0 as an open entry and emit
            ' an empty row before any real person.
            If SomenteIncompletos Then
                Entrada = -1
            End If

            ' Demais acessos
            For L = 0 To .DefaultView.Count - 1

                ' Somente incompletos
                If SomenteIncompletos Then
                    ' Cria nova linha
                    If IDAtual <> .DefaultView(L).Item("pessoa_id") And Entrada <> -1 Then
                        ' A person change with an open entry means the previous person had an odd
                        ' number of permitted punches. Their row shows the unmatched punch hour in
                        ' total.
                        dtTabPrinc.Rows.Add(dtTabPrinc.NewRow)
                        UltimaLinha = dtTabPrinc.Rows.Count - 1
                        dtTabPrinc.Rows(UltimaLinha).Item("Nome") = NomeAtual
                        dtTabPrinc.Rows(UltimaLinha).Item("total") = HoraSegundos(Entrada)
                        dtTabPrinc.Rows(UltimaLinha).Item("n_identificador") = Identificador
                        ' Proxima pessoa comeca pela entrada
                        Entrada = -1
                    End If

                    IDAtual = .DefaultView(L).Item("pessoa_id")
                    NomeAtual = .DefaultView(L).Item("nome")

                    If Not .DefaultView(L).Item("n_identificador") Is DBNull.Value Then
                        Identificador = .DefaultView(L).Item("n_identificador")
                    Else
                        Identificador = ""
                    End If

                    ' Punches toggle the state. With three punches at 100, 200 and 300, Entrada
                    ' becomes 100, then -1, then 300, so 300 is reported as incomplete.
                    If Entrada = -1 Then
                        Entrada = .DefaultView(L).Item("hora")
                    Else
                        ' Apaga a entrada
                        Entrada = -1
                    End If

                Else
                    ' On a person change, the day total is written to the previous person's last
                    ' row before a new row is started for this person.
                    If IDAtual <> .DefaultView(L).Item("pessoa_id") Then
                        If UltimaLinha <> -1 Then
                            dtTabPrinc.Rows(UltimaLinha).Item("total") = HoraSegundos(TotalDia)
                        End If

                        ' Cria nova linha
                        dtTabPrinc.Rows.Add(dtTabPrinc.NewRow)
                        UltimaLinha = dtTabPrinc.Rows.Count - 1

                        ' Salva proximo funcionario e reinicia contador de linhas
                        IDAtual = .DefaultView(L).Item("pessoa_id")
                        ContaLinha = 1
                        TotalDia = 0
                    End If

                    ' Muda a linha (so se nao for a primeiro)
                    If ContaLinha >= 5 Then
                        ' After four punches a new row continues the same person. With
                        ' SomenteTotais the counter wraps without adding rows, so each person
                        ' keeps a single row.
                        If Not SomenteTotais Then
                            dtTabPrinc.Rows.Add(dtTabPrinc.NewRow)
                            UltimaLinha = dtTabPrinc.Rows.Count - 1
                        End If
                        ContaLinha = 1
                    End If

                    ' Identificador
                    dtTabPrinc.Rows(UltimaLinha).Item("n_identificador") = .DefaultView(L).Item("n_identificador")

                    ' Salva nome
                    dtTabPrinc.Rows(UltimaLinha).Item("Nome") = .DefaultView(L).Item("nome")

                    If Not SomenteTotais Then
                        ' ContaLinha 1 to 4 addresses Entrada1, Saida1, Entrada2 and Saida2 by
                        ' column ordinal.
                        dtTabPrinc.Rows(UltimaLinha).Item(ContaLinha) = .DefaultView(L).Item("hora_c")
                    End If

                    ' Calcula totais
                    If (ContaLinha Mod 2 = 1) Then
                        ' For example, punches at 28800, 43200, 46800 and 64800 give pairs of
                        ' 14400 and 18000, so TotalDia is 32400. A final punch with no partner is
                        ' not counted.
                        Entrada = .DefaultView(L).Item("hora")
                    Else

                        'Soma valores
                        Entrada = .DefaultView(L).Item("hora") - Entrada
                        TotalDia = TotalDia + Entrada
                        TotalTrabalhadas = TotalTrabalhadas + Entrada
                    End If

                    ContaLinha = ContaLinha + 1

                End If

            Next

            ' Salva ultimo funcionario
            If (SomenteIncompletos) Then
                ' The loop only emits a person when the next one starts, so the last person is
                ' checked here.
                If Entrada <> -1 Then
                    dtTabPrinc.Rows.Add(dtTabPrinc.NewRow)
                    UltimaLinha = dtTabPrinc.Rows.Count - 1
                    dtTabPrinc.Rows(UltimaLinha).Item("Nome") = NomeAtual
                    dtTabPrinc.Rows(UltimaLinha).Item("total") = HoraSegundos(Entrada)
                    dtTabPrinc.Rows(UltimaLinha).Item("n_identificador") = Identificador
                End If
            End If

        End With

        ' Coloca total do ultimo funcionario
        If (UltimaLinha <> -1) Then
            If (SomenteIncompletos) Then
                ' In incomplete mode total_final is the number of people listed, written only on
                ' the last row.
                dtTabPrinc.Rows(UltimaLinha).Item("total_final") = CStr(dtTabPrinc.Rows.Count)
            Else
                ' total_final on the last row holds the grand total of worked time across all
                ' people.
                dtTabPrinc.Rows(UltimaLinha).Item("total") = HoraSegundos(TotalDia)
                dtTabPrinc.Rows(UltimaLinha).Item("total_final") = HoraSegundos(TotalTrabalhadas)
            End If
        End If

        If DadosAcessoDiario.Rows.Count > 0 Then
            ' Rows(0) is read from the underlying rows, not the sorted view.
            EmpresaID = DadosAcessoDiario.Rows(0).Item("empresa_id")
        Else
            EmpresaID = 1
        End If

        rTabela.Logo = oEmpresa.RetornaLogo(EmpresaID)
        rTabela.DT = dtTabPrinc

        Return rTabela
    End Function

    ' Converte uma lista no formato 1,4,5,100 em identificadores inteiros
    Private Shared Function ListaIdsSQLSemParenteses(ByVal Lista As String) As String
        ' For example, " 1, 4,,100" becomes "1,4,100": blanks are skipped and whitespace is
        ' trimmed, while "1,a" throws.
        Dim Ids As New System.Collections.Generic.List(Of String)
        For Each Item As String In Lista.Split(","c)
            Dim Valor As Integer
            If Item.Trim.Length = 0 Then Continue For
            ' Parsing uses the invariant culture, and the integer style accepts a leading sign, so
            ' "-3" is accepted.
            If Not Integer.TryParse(Item.Trim, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, Valor) Then
                Throw New ArgumentException("Lista de equipamentos invalida.", "Equipamentos")
            End If
            Ids.Add(Valor.ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        ' No parentheses are added, and the caller wraps the result in "in (...)".
        Return String.Join(",", Ids.ToArray)
    End Function

End Class
