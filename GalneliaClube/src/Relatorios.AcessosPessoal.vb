' Builds the data for the personal access report. DtAcessosPessoal assembles one SQL query over
' confirmed access events from the caller's filters and the user's profile restrictions, then runs
' it. It can pad the result with placeholder rows for days without punches, cut each person's day
' down to its first and last punch, and pick a company logo. DtAcessosPessoalRelPresenca takes
' such a result and folds each person's punches per day into rows with up to two entry/exit pairs,
' a daily total and a running total for the person. The date-based presence overload calls
' DtAcessosPessoal with the additional fields turned on and hands its result to the other
' overload. TemRegistroNoDia serves the blank-day padding and borrows the table's DefaultView, so
' it clears its filter before returning.
Option Strict Off
Option Explicit On
Imports System.Text
Imports Galnelia.Comum

Partial Public Class Relatorios

#Region "Método DT_ACESSOS_PESSOAL"
    ''' <summary>
    ''' Returns the report table and logo. Filters left at zero, empty or 255 (Periferico) add no
    ''' condition. A PessoaID above zero limits the report to that person, and then company,
    ''' classification, Filtro1ID to Filtro5ID and the additional person list are all ignored.
    ''' </summary>
    Public Function DtAcessosPessoal(ByVal DataInicio As Date, ByVal DataFim As Date, ByVal PessoaID As Integer, Optional ByVal HoraInicio As String = "", Optional ByVal HoraFim As String = "", Optional ByVal FiltroTipoAcesso As Integer = 0, Optional ByVal FiltroSentido As Integer = 0, Optional ByVal Equipamentos As String = "", Optional ByVal FuncaoID As Integer = 0, Optional ByVal CamposAdicionais As Boolean = False, Optional ByVal SomentePrimeiraEUltima As Boolean = False, Optional ByVal Periferico As TiposPerifericos = 255, Optional ByVal MostrarDiasEmBranco As Boolean = False, Optional ByVal EmpresaID As Integer = 0, Optional ByVal ClassificacaoID As Integer = 0, Optional ByVal Filtro1ID As Integer = 0, Optional ByVal Filtro2ID As Integer = 0, Optional ByVal Filtro3ID As Integer = 0, Optional ByVal Filtro4ID As Integer = 0, Optional ByVal Filtro5ID As Integer = 0, Optional ByVal listaAdicionalPessoasId() As Integer = Nothing) As stuRELATORIO

        Dim stuRetorno As New stuRELATORIO
        Dim SQL As New StringBuilder
        Dim consultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim i As Integer
        Dim HoraAux As Integer = -1
        Dim usuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim empresas As New Empresas(minhaSESSAO, False, False)
        ' Receives the first and last rows of each person and day when SomentePrimeiraEUltima is
        ' set, and replaces the main table at the end.
        Dim TableAUX As DataTable
        Dim DT_ACESSOS_PESSOAL As DataTable
        Dim rowREGISTROS As DataRow
        ' Reused for the equipment, company and classification profile restrictions. Each is
        ' appended right after "in", so the text it holds has to carry its own parenthesised list.
        Dim strRestricao As String

        ' The rows of blank days carry the person's data, so they bring the additional fields.
        CamposAdicionais = CamposAdicionais OrElse MostrarDiasEmBranco

        With SQL


            .Append("SELECT eventos_acessos.id, eventos_acessos.data, eventos_acessos.hora,  ")
            .Append("equipamentos.descricao as nome_equipamento, eventos_acessos.tipo_acesso, ")
            .Append("eventos_acessos.negado, eventos_acessos.descricao,  ")
            .Append("pessoa_id, pessoas.empresa_id ")

            ' The extra columns, the two extra tables in FROM and their join conditions all hang
            ' on the same flag, so the query stays a proper join either way.
            If CamposAdicionais = True Then
                .Append(", pessoas.n_folha, pessoas.nome, pessoas.n_identificador, pessoas.rg, pessoas.telefone, ")
                .Append("empresas.nome as empresa, classificacoes.descricao as classificacao ")
            End If

            .Append("FROM eventos_acessos, equipamentos, pessoas ")

            If CamposAdicionais = True Then
                .Append(", empresas, classificacoes ")
            End If

            ' Mostra acessos confirmados
            .Append("WHERE eventos_acessos.equipamento_id = equipamentos.id ")
            .Append("AND eventos_acessos.confirmado = " & consultas.BooleanSQL(True))

            ' não mostra as pessoas Demitidas  
            .Append(" AND pessoas.id = eventos_acessos.pessoa_id and pessoas.estado <> 3")

            ' Faz a ligação com empresas e classificações
            If CamposAdicionais = True Then
                .Append(" AND pessoas.empresa_id = empresas.id ")
                .Append(" AND pessoas.classificacao_id = classificacoes.id ")
            End If

            ' Só data
            .Append(" AND (eventos_acessos.data between ")
            .Append(consultas.DataSQL(DataInicio))
            .Append(" AND ")
            .Append(consultas.DataSQL(DataFim))
            .Append(") ")

            ' Se foi passada hora verifica
            If IsDate(HoraInicio) And IsDate(HoraFim) Then
                .Append(" and eventos_acessos.hora >= ")
                .Append(Galnelia.Comum.modPUBLICO.Segundos(HoraInicio))
                .Append(" and eventos_acessos.hora <= ")
                .Append(Galnelia.Comum.modPUBLICO.Segundos(HoraFim))
            End If

            ' Equipamentos
            If Equipamentos.Length <> 0 Then
                .Append(" and eventos_acessos.equipamento_id in (")
                .Append(System.Text.RegularExpressions.Regex.Replace(Equipamentos, "[^0-9,]", ""))
                .Append(")")
            End If

            'funcaoEquipamento
            If FuncaoID > 0 Then
                SQL.Append(" and eventos_acessos.funcao_equipamento_id = ")
                SQL.Append(FuncaoID.ToString())
            End If

            ' Tipo de filtro
            Select Case FiltroTipoAcesso
                Case 1
                    .Append(" and eventos_acessos.negado = " & consultas.BooleanSQL(True))
                Case 2
                    .Append(" and eventos_acessos.negado = " & consultas.BooleanSQL(False))
            End Select

            ' Filtra de acordo com a flag de input e output
            Select Case FiltroSentido
                Case 1
                    .Append(" and eventos_acessos.tipo_acesso = 1")
                Case 2
                    .Append(" and eventos_acessos.tipo_acesso = 2")
                Case 3
                    .Append(" and eventos_acessos.tipo_acesso = 0")
            End Select

            ' trata o filtro por periferico
            If Periferico <> 255 Then
                SQL.Append(" and eventos_acessos.periferico = " & CByte(Periferico).ToString)
            End If

            ' Restrição de equipamentos por perfil do usuário
            strRestricao = usuarios.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)

            ' The user's equipment restriction applies only when the caller gave no explicit
            ' equipment list, so an explicit list takes its place.
            If strRestricao.Length <> 0 And Equipamentos.Length = 0 Then
                SQL.Append(" and eventos_acessos.equipamento_id in ")
                SQL.Append(strRestricao)
            End If

        End With

        ' Person-side conditions are built apart from the rest so they can be wrapped in
        ' parentheses and, for blank days, reused against the pessoas table in a second query.
        Dim auxSql As New StringBuilder

        With auxSql

            ' por pessoa
            If PessoaID > 0 Then
                .Append(" and eventos_acessos.pessoa_id = ")
                .Append(PessoaID)

            Else
                ' An explicit company replaces the user's company restriction rather than being
                ' combined with it; the same holds for classification below.
                If EmpresaID > 0 Then
                    ' Pelo filtro da tela
                    ' Verifica se já não foi filtrado por empresa
                    .Append(" and pessoas.empresa_id = ")
                    .Append(EmpresaID)
                Else
                    ' Restrição de empresas por perfil do usuário
                    strRestricao = usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
                    ' se tiver restrição entáo aplica
                    If strRestricao.Length <> 0 Then
                        .Append(" and pessoas.empresa_id in ")
                        .Append(strRestricao)
                    End If
                End If

                If ClassificacaoID > 0 Then
                    ' Pelo filtro da tela
                    ' Verifica se já não foi filtrado por classificação
                    .Append(" and pessoas.classificacao_id = ")
                    .Append(ClassificacaoID)
                Else
                    ' Restrição de classificação por perfil do usuário
                    strRestricao = usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
                    ' se tiver restrição entáo aplica
                    If strRestricao.Length <> 0 Then
                        .Append(" and pessoas.classificacao_id in ")
                        .Append(strRestricao)
                    End If
                End If

                If Filtro1ID > 0 Then
                    .Append(" and pessoas.filtro1_id = ")
                    .Append(Filtro1ID)
                End If

                If Filtro2ID > 0 Then
                    .Append(" and pessoas.filtro2_id = ")
                    .Append(Filtro2ID)
                End If

                If Filtro3ID > 0 Then
                    .Append(" and pessoas.filtro3_id = ")
                    .Append(Filtro3ID)
                End If

                If Filtro4ID > 0 Then
                    .Append(" and pessoas.filtro4_id = ")
                    .Append(Filtro4ID)
                End If

                If Filtro5ID > 0 Then
                    .Append(" and pessoas.filtro5_id = ")
                    .Append(Filtro5ID)
                End If

                ' The extra people are OR-ed with every condition built so far, so they are
                ' reported even when they fall outside the chosen company, classification, filters
                ' or profile restrictions. With no earlier condition, AND is used instead.
                If Not listaAdicionalPessoasId Is Nothing AndAlso listaAdicionalPessoasId.Length >= 1 Then

                    If auxSql.Length = 0 Then
                        .Append(" AND ")
                    Else
                        .Append(" OR  ")
                    End If

                    .Append(" eventos_acessos.pessoa_id in ( ")

                    ' Joins the ids with commas: {4, 9} gives " eventos_acessos.pessoa_id in ( 4,9
                    ' )".
                    For i = 0 To listaAdicionalPessoasId.Length - 1

                        If i > 0 Then
                            .Append(",")
                        End If
                        .Append(listaAdicionalPessoasId(i))
                    Next

                    .Append(" )")
                End If

                ' Every piece starts with the five characters " and " or " AND ", so inserting at
                ' index 5 puts the opening parenthesis after the first keyword. " and
                ' pessoas.empresa_id = 2 OR  eventos_acessos.pessoa_id in ( 4 )" becomes " and
                ' (pessoas.empresa_id = 2 OR ... )", which keeps the OR from escaping the fixed
                ' conditions.
                If auxSql.Length <> 0 Then
                    auxSql.Insert(5, "("c)
                    auxSql.Append(")")
                End If

            End If
        End With

        With SQL
            ' The person conditions go after all the fixed conditions, so their leading " and "
            ' joins them to the WHERE clause.
            .Append(auxSql)

            .Append(" ORDER BY ")

            ' The first/last reduction below relies on rows being grouped by person first; without
            ' that, a person's rows for one day would be interleaved with other people's rows.
            If SomentePrimeiraEUltima Then
                .Append(" eventos_acessos.pessoa_id, ")
            End If

            .Append(" eventos_acessos.data, eventos_acessos.hora")
        End With

        Dim codigoAUX As Integer = 0
        'Descarta outros registros que não sejam a primeira e última entrada e saída
        Dim dataAUX As New Date(599266080000000000)
        Dim demais As Integer = 0

        TableAUX = New DataTable

        ' The last row seen in the current group, held until the group ends. It is Nothing while
        ' the group has only its first row.
        Dim rowPrimeiroEUltimo As DataRow = Nothing

        ' The result's columns depend on CamposAdicionais, which is why blank-day padding turns
        ' that flag on.
        DT_ACESSOS_PESSOAL = consultas.RetornaTabela(SQL.ToString, 0, False)
        If MostrarDiasEmBranco Then
            'Cria um datatble com as datas de todos os dias para dar referencia
            Dim allDatas As New DataTable()
            allDatas.Columns.Add("data", GetType(DateTime))
            Dim auxRow As DataRow
            For i = 0 To (DataFim - DataInicio).TotalDays
                auxRow = allDatas.NewRow()
                auxRow("data") = DataInicio.AddDays(i)
                allDatas.Rows.Add(auxRow)
            Next

            'Como o SQL que considera quando é pessoaID nao vai pegar quem nao tem registro
            'Neste caso apos trazer todos os registros entre as datas desejadas é preciso
            'buscar as pessoas que não possuem evento e adicionalos na datatable com esta
            'data para ter a conferencia conseguir achar quando não houve marcação
            If PessoaID = 0 Or DT_ACESSOS_PESSOAL.Rows.Count = 0 Then
                ' When PessoaID is set and that person has events, nobody else is queried. When
                ' that person has no events, the p.id filter carried over from auxSql still limits
                ' the query to that person.
                Dim NovoConsultaCursor As Galnelia.Comum.Consultas = New Galnelia.Comum.Consultas(minhaSESSAO)
                Dim whereAllPessoas As String = ""

                'SE não tem nenhum registro tbm, entao add todos
                'Se achou registros analisand no while monta o where not in ate achar a proxima pessoaID que existe
                'Entao monta uma nova SQL com as pessoas necessárias
                SQL.Length = 0
                SQL.Append("select ")
                SQL.Append(vbTab & "p.id, p.nome, p.empresa_id, c.descricao as classificacao, e.nome as empresa, p.rg, p.telefone,  ")
                SQL.Append("   p.n_folha, p.n_identificador ")
                SQL.Append("from ")
                SQL.Append(vbTab & "pessoas p, classificacoes c, empresas e ")
                SQL.Append("where ")
                SQL.Append(vbTab & "p.estado <> 3")
                SQL.Append(vbTab & "and p.classificacao_id = c.id and e.id = p.empresa_id ")

                ' Each event row contributes its pessoa_id, so ids repeat in the list, which IN
                ' tolerates. With no events, every person matching the other conditions is
                ' fetched.
                If DT_ACESSOS_PESSOAL.Rows.Count > 0 Then

                    SQL.Append("   and p.id not in(")
                    For i = 0 To DT_ACESSOS_PESSOAL.Rows.Count - 1
                        If i > 0 Then
                            SQL.Append(", ")
                        End If
                        SQL.Append(DT_ACESSOS_PESSOAL.Rows(i).Item("pessoa_id"))
                    Next
                    SQL.Append(")")
                End If


                'Se não foi por pessoa especifica (eh por empresa, classificacao, filtros), entao filtrar também os outros dados
                Dim strAUXNova As New StringBuilder
                ' auxSql was written for the pessoas and eventos_acessos names. The renames turn "
                ' and (pessoas.empresa_id = 2)" into " and (p.empresa_id = 2)" and a person filter
                ' into p.id, so the same conditions work on the alias-only query.
                strAUXNova.Append(auxSql.ToString())

                'substitui os campos para quese adapte com o select
                strAUXNova.Replace("pessoas.", "p.")
                strAUXNova.Replace("eventos_acessos.pessoa_id", "p.id")

                SQL.Append(strAUXNova)

                Dim pessoasSemRegistros As DataTable = consultas.RetornaTabela(SQL.ToString, 0, False)

                Dim contAUX As Integer = 0

                ' Each person without events gets a single placeholder dated DataInicio, with id 0
                ' and hora -1. Because the copy below includes these rows, the day loop then adds
                ' that person's remaining days.
                For Each pessoaRow As DataRow In pessoasSemRegistros.Rows
                    rowREGISTROS = DT_ACESSOS_PESSOAL.NewRow
                    rowREGISTROS.Item("id") = 0
                    rowREGISTROS.Item("data") = DataInicio
                    rowREGISTROS.Item("hora") = -1
                    rowREGISTROS.Item("tipo_acesso") = 0
                    rowREGISTROS.Item("negado") = False
                  
                    rowREGISTROS.Item("pessoa_id") = pessoaRow.Item("id")
                    ' nome, classificacao, empresa, rg, telefone, n_folha and n_identificador are
                    ' selected only when CamposAdicionais is True, which blank days turn on.
                    rowREGISTROS.Item("nome") = pessoaRow.Item("nome")
                    rowREGISTROS.Item("empresa_id") = pessoaRow.Item("empresa_id")
                    rowREGISTROS.Item("classificacao") = pessoaRow.Item("classificacao")
                    rowREGISTROS.Item("empresa") = pessoaRow.Item("empresa")
                    rowREGISTROS.Item("rg") = pessoaRow.Item("rg")
                    rowREGISTROS.Item("telefone") = pessoaRow.Item("telefone")
                    rowREGISTROS.Item("n_folha") = pessoaRow.Item("n_folha")
                    rowREGISTROS.Item("n_identificador") = pessoaRow.Item("n_identificador")
                    contAUX += 1

                    DT_ACESSOS_PESSOAL.Rows.Add(rowREGISTROS)
                Next


            End If

            'Como o SQL não fará os calculos de hora marcada para cada dia caso nao tenha registro
            'verifico as pessoas com registros para ver se possuem dias sem marcação
            Dim pessoas_aux2 As New Pessoas(minhaSESSAO)
            Dim pessoa As Pessoas.stuPESSOA
            Dim lasPessoaId As Integer = 0
            ' The loop walks a copy because rows are inserted into DT_ACESSOS_PESSOAL as it runs,
            ' which would shift the indexes being read.
            Dim DT_ACESSOS_PESSOAL_COPY As DataTable = DT_ACESSOS_PESSOAL.Copy()

            For i = 0 To DT_ACESSOS_PESSOAL_COPY.Rows.Count - 1
                'Pesquisa a pessoa ainda não foi pesquisada
                If lasPessoaId <> CInt(DT_ACESSOS_PESSOAL_COPY.Rows(i).Item("pessoa_id")) Then
                    lasPessoaId = CInt(DT_ACESSOS_PESSOAL_COPY.Rows(i).Item("pessoa_id"))
                    pessoas_aux2.LocalizarPessoa(lasPessoaId, pessoa)

                    For j As Integer = 0 To allDatas.Rows.Count - 1

                        'Se a data do registro nao esta registrado, adiciona entao
                        If Not TemRegistroNoDia(DT_ACESSOS_PESSOAL, lasPessoaId, DataInicio.AddDays(j)) Then
                            rowREGISTROS = DT_ACESSOS_PESSOAL.NewRow
                            rowREGISTROS.Item("data") = DataInicio.AddDays(j)
                            rowREGISTROS.Item("hora") = -1
                            rowREGISTROS.Item("tipo_acesso") = 0
                            rowREGISTROS.Item("negado") = False
                            rowREGISTROS.Item("nome") = pessoa.Nome
                            rowREGISTROS.Item("pessoa_id") = lasPessoaId
                            rowREGISTROS.Item("empresa_id") = pessoa.EmpresaID
                            ' Classification and company names are looked up for each inserted row
                            ' through new helper objects, while telefone and rg come from the copy
                            ' row being processed.
                            rowREGISTROS.Item("classificacao") = (New Galnelia.Comum.Classificacoes(minhaSESSAO)).RetornaDescricao(pessoa.ClassificacaoID)
                            rowREGISTROS.Item("n_folha") = pessoa.NFolha
                            rowREGISTROS.Item("n_identificador") = pessoa.NIdentificador
                            rowREGISTROS.Item("empresa") = (New Empresas(minhaSESSAO, False, False)).RetornaNome(pessoa.EmpresaID)
                            ' This overwrites the 0 set above with the tipo_acesso of the copy row
                            ' that triggered the lookup for this person.
                            rowREGISTROS.Item("tipo_acesso") = DT_ACESSOS_PESSOAL_COPY.Rows(i).Item("tipo_acesso")
                            rowREGISTROS.Item("id") = 0
                            rowREGISTROS.Item("telefone") = DT_ACESSOS_PESSOAL_COPY.Rows(i).Item("telefone")
                            rowREGISTROS.Item("rg") = DT_ACESSOS_PESSOAL_COPY.Rows(i).Item("rg")

                            ' The insertion position does not decide the final order, because the
                            ' table is re-sorted after the loop.
                            DT_ACESSOS_PESSOAL.Rows.InsertAt(rowREGISTROS, i + j)

                        End If
                    Next

                End If
            Next

            allDatas.Dispose()

            ' Placeholder rows are put back into the order the SQL uses, so each one sits inside
            ' its own person and day.
            If SomentePrimeiraEUltima Then
                DT_ACESSOS_PESSOAL.DefaultView.Sort = "pessoa_id, data, hora"
            Else
                DT_ACESSOS_PESSOAL.DefaultView.Sort = "data, hora"
            End If
            ' ToTable materialises the sorted view, so the index-based loop below sees the rows in
            ' that order.
            DT_ACESSOS_PESSOAL = DT_ACESSOS_PESSOAL.DefaultView.ToTable()
        End If

        With DT_ACESSOS_PESSOAL
            ' hora_c holds the text form of hora; the presence report copies it into its entry and
            ' exit columns.
            .Columns.Add("hora_c")
            .Columns.Add("duracao")

            ' Verifica se somente mostra o primeiro e o último acesso
            If SomentePrimeiraEUltima=True Then
                ' The clone is taken after hora_c and duracao are added, so the ItemArray copies
                ' below line up with its columns.
                TableAUX = DT_ACESSOS_PESSOAL.Clone
            End If

            Dim a As Integer


            For a = 0 To .Rows.Count - 1

                .Rows(a)("hora_c") = Galnelia.Comum.modPUBLICO.HoraSegundos(.Rows(a)("hora"))

                ' Verifica se somente mostra o primeiro e o último acesso
                If SomentePrimeiraEUltima=True Then
                    ' For one person and day with rows at 08:00, 12:00, 13:00 and 18:00, the 08:00
                    ' row is copied at once. The 12:00 and 13:00 rows are each held and then
                    ' replaced, and 18:00 is copied when the next group starts or after the loop.
                    ' A group with one row yields just that row.
                    If codigoAUX <> CInt(.Rows(a)("pessoa_id")) Or dataAUX <> CDate(.Rows(a)("data")) Then

                        If rowPrimeiroEUltimo IsNot Nothing Then
                            TableAUX.Rows.Add(rowPrimeiroEUltimo.ItemArray)
                        End If
                        TableAUX.Rows.Add(.Rows(a).ItemArray)

                        codigoAUX = .Rows(a)("pessoa_id")
                        dataAUX = .Rows(a)("data")
                        rowPrimeiroEUltimo = Nothing

                    Else
                        rowPrimeiroEUltimo = .Rows(a)
                    End If
                End If

            Next

        End With
        If SomentePrimeiraEUltima Then

            ' The last group's held row is flushed here, because no later row triggers it.
            If rowPrimeiroEUltimo IsNot Nothing Then
                TableAUX.Rows.Add(rowPrimeiroEUltimo.ItemArray)
            End If

            DT_ACESSOS_PESSOAL.Dispose()
            DT_ACESSOS_PESSOAL = TableAUX
        End If

        ' The mask applies only when the additional fields were selected, since only then does the
        ' table have n_identificador.
        If CamposAdicionais = True AndAlso minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            Galnelia.Comum.modPUBLICO.OcultaColuna(DT_ACESSOS_PESSOAL, "n_identificador")

        End If

        'Para pegar a empresa do registro
        If DT_ACESSOS_PESSOAL.Rows.Count > 0 Then

            ' The logo follows the company of the first row in the final order; with no rows,
            ' company 1 is used. The ByVal parameter is reused as a local, so the caller's value
            ' is untouched.
            EmpresaID = DT_ACESSOS_PESSOAL.Rows(0).Item("empresa_id")

        Else
            EmpresaID = 1
        End If

        DT_ACESSOS_PESSOAL.Columns("empresa_id").SetOrdinal(DT_ACESSOS_PESSOAL.Columns.Count - 1)

        stuRetorno.Logo = empresas.RetornaLogo(EmpresaID)
        stuRetorno.DT = DT_ACESSOS_PESSOAL

        Return stuRetorno
    End Function

    'Function retorna se ja existe um registro para determinada pessoa no dia analisado
    Private Function TemRegistroNoDia(ByVal dataTable As DataTable, ByVal pessoaId As Integer, ByVal data As Date) As Boolean
        ' The view's filter is cleared after counting, because the caller later sorts and exports
        ' this same DefaultView and a leftover filter would drop rows from it.
        With dataTable.DefaultView
            .RowFilter = "pessoa_id = " & pessoaId & " and data = '" & data.ToString("dd/MM/yyyy") & "'"

            If dataTable.DefaultView.Count > 0 Then
                TemRegistroNoDia = True
            Else
                TemRegistroNoDia = False
            End If

            dataTable.DefaultView.RowFilter = ""
        End With
    End Function
#End Region

#Region "Releatório RELEATORIO PRESENCA. REFERENCIAS DE ABONO"
    ''' <summary>
    ''' Forces CamposAdicionais to True because the presence layout copies nome, rg, telefone,
    ''' classificacao and empresa from each row. Every other argument is passed through unchanged.
    ''' </summary>
    Public Function DtAcessosPessoalRelPresenca(ByVal DataInicio As Date, ByVal DataFim As Date, ByVal PessoaID As Integer, Optional ByVal HoraInicio As String = "", Optional ByVal HoraFim As String = "", Optional ByVal FiltroTipoAcesso As Integer = 0, Optional ByVal FiltroSentido As Integer = 0, Optional ByVal Equipamentos As String = "", Optional ByVal FuncaoID As Integer = 0, Optional ByVal CamposAdicionais As Boolean = False, Optional ByVal SomentePrimeiraEUltima As Boolean = False, Optional ByVal Periferico As TiposPerifericos = 255, Optional ByVal MostrarDiasEmBranco As Boolean = False, Optional ByVal EmpresaID As Integer = 0, Optional ByVal ClassificacaoID As Integer = 0, Optional ByVal Filtro1ID As Integer = 0, Optional ByVal Filtro2ID As Integer = 0, Optional ByVal Filtro3ID As Integer = 0, Optional ByVal Filtro4ID As Integer = 0, Optional ByVal Filtro5ID As Integer = 0, Optional ByVal listaAdicionalPessoasId() As Integer = Nothing) As stuRELATORIO

        Dim dataAcessosLivre As stuRELATORIO = DtAcessosPessoal(DataInicio, DataFim, PessoaID, HoraInicio, HoraFim, FiltroTipoAcesso, FiltroSentido, Equipamentos, FuncaoID, True, SomentePrimeiraEUltima, Periferico, MostrarDiasEmBranco, EmpresaID, ClassificacaoID, Filtro1ID, Filtro2ID, Filtro3ID, Filtro4ID, Filtro5ID, listaAdicionalPessoasId)


        Return DtAcessosPessoalRelPresenca(dataAcessosLivre)
    End Function
    ''' <summary>
    ''' Rebuilds the data as one row per person and day holding up to four punches, and starts a
    ''' continuation row after the fourth.
    ''' </summary>
    Public Function DtAcessosPessoalRelPresenca(ByVal DadosAcessoPessoal As stuRELATORIO) As stuRELATORIO

        Dim stuRetorno As New stuRELATORIO
        Dim DT_ACESSOS_PESSOAL As New DataTable
        Dim count As Integer = 1
        Dim i As Integer
        Dim regIndex As Integer = -1
        Dim codigoAUX As Integer = 0

        Dim dataAUX As Date
        Dim somaHora As Integer = 0
        Dim somaHoraTotal As Integer = 0
        Dim horaAUX As Integer = 0

        Dim consultas As New Galnelia.Comum.Consultas(minhaSESSAO)

        ' Column order matters: Entrada1 to Saida2 sit at indexes 7 to 10, and the punches below
        ' are written to them by position.
        DT_ACESSOS_PESSOAL.Columns.Add("Nome", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("N_identificador", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("Classificacao", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("Empresa", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("rg", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("telefone", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("data", GetType(System.DateTime))
        DT_ACESSOS_PESSOAL.Columns.Add("Entrada1", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("Saida1", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("Entrada2", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("Saida2", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("Total", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("total_pessoa", GetType(System.String))
        DT_ACESSOS_PESSOAL.Columns.Add("pessoa_id", GetType(System.Int32))


        With DadosAcessoPessoal.DT
            ' Sorting by person, day and time groups the punches whatever the input order was.
            ' Denied events are filtered out so they take no entry or exit slot.
            .DefaultView.Sort = "pessoa_id, data, hora"
            .DefaultView.RowFilter = "negado = " & consultas.BooleanSQL(False)

            For i = 0 To .DefaultView.Count - 1

                ' Verifica se mudou de pessoa ou dia
                If codigoAUX <> CInt(.DefaultView.Item(i)("pessoa_id")) Or dataAUX <> CDate(.DefaultView.Item(i)("data")) Then

                    ' Verifica se já houve um incremento na tabela
                    If regIndex <> -1 Then
                        DT_ACESSOS_PESSOAL.Rows(regIndex)("total") = Galnelia.Comum.modPUBLICO.HoraSegundos(somaHora)
                        DT_ACESSOS_PESSOAL.Rows(regIndex)("total_pessoa") = Galnelia.Comum.modPUBLICO.HoraSegundos(somaHoraTotal)
                    End If

                    DT_ACESSOS_PESSOAL.Rows.Add(DT_ACESSOS_PESSOAL.NewRow)
                    regIndex = DT_ACESSOS_PESSOAL.Rows.Count - 1
                    count = 1

                    ' The person total is reset only when the person changes, so total_pessoa
                    ' accumulates across days: 4 hours on day one and 8 on day two show 4 and then
                    ' 12 hours.
                    If codigoAUX <> CInt(.DefaultView.Item(i)("pessoa_id")) Then
                        somaHoraTotal = 0
                    End If
                    somaHora = 0
                    codigoAUX = .DefaultView.Item(i)("pessoa_id")
                    dataAUX = .DefaultView.Item(i)("data")

                End If

                ' After four punches a continuation row is started. count returns to 1, so the
                ' header fields are filled again and the fifth punch opens a new pair.
                If count >= 5 Then
                    DT_ACESSOS_PESSOAL.Rows.Add(DT_ACESSOS_PESSOAL.NewRow)
                    regIndex = DT_ACESSOS_PESSOAL.Rows.Count - 1
                    count = 1
                End If

                If count = 1 Then
                    DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item("Nome") = .DefaultView.Item(i)("nome")
                    DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item("N_identificador") = .DefaultView.Item(i)("N_identificador")
                    DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item("Classificacao") = .DefaultView.Item(i)("Classificacao")
                    DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item("Empresa") = .DefaultView.Item(i)("Empresa")
                    DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item("Empresa") = .DefaultView.Item(i)("Empresa")
                    DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item("rg") = .DefaultView.Item(i)("rg")
                    DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item("telefone") = .DefaultView.Item(i)("telefone")
                    DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item("data") = .DefaultView.Item(i)("data")
                End If

                DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item("pessoa_id") = .DefaultView.Item(i)("pessoa_id").ToString
                ' count + 6 maps punches 1 to 4 onto columns 7 to 10, so punch 1 goes to Entrada1
                ' and punch 4 to Saida2.
                DT_ACESSOS_PESSOAL.Rows.Item(regIndex).Item(count + 6) = .DefaultView.Item(i)("hora_c")

                ' Odd punches store their time as a start, and even ones add the difference: entry
                ' 28800 and exit 43200 add 14400 seconds to both sums. An odd punch left without a
                ' pair adds nothing.
                If (count Mod 2) = 1 Then
                    horaAUX = .DefaultView.Item(i)("hora")
                Else
                    horaAUX = CInt(.DefaultView.Item(i)("hora")) - horaAUX
                    somaHoraTotal += horaAUX
                    somaHora += horaAUX
                End If

                count += 1

            Next

        End With

        ' Somatório
        If regIndex <> -1 Then
            ' The final group has no following row to trigger its totals, so they are written
            ' here. regIndex stays -1 only when no row passed the filter.
            DT_ACESSOS_PESSOAL.Rows(regIndex)("total") = Galnelia.Comum.modPUBLICO.HoraSegundos(somaHora)
            DT_ACESSOS_PESSOAL.Rows(regIndex)("total_pessoa") = Galnelia.Comum.modPUBLICO.HoraSegundos(somaHoraTotal)
        End If


        ' Oculta campo de acordo com a configuração
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            Galnelia.Comum.modPUBLICO.OcultaColuna(DT_ACESSOS_PESSOAL, "n_identificador")
        End If

        ' The logo chosen by the source report is carried over unchanged.
        stuRetorno.Logo = DadosAcessoPessoal.Logo
        stuRetorno.DT = DT_ACESSOS_PESSOAL

        Return stuRetorno
    End Function
#End Region

End Class
