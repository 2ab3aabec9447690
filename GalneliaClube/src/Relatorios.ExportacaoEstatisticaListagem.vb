' Builds a fixed-layout text export of personal access events and three report datasets: daily and
' hourly access counts per classification, and a filtered people listing. The export reads its
' events from DtAcessosPessoal and walks the Layout_Acesso_Pessoal rows in ordem sequence to write
' each field. The two statistics methods build the same confirmed, non-denied access query,
' differing only in how they group. All query builders add the current user's classification,
' company or equipment restrictions only when the caller passed no explicit filter for that
' dimension. Each report also resolves a company logo, defaulting to company 1.
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.DBA

Partial Public Class Relatorios

#Region "Arquivos de Exportação"

    ''' <summary>
    ''' Retorna o conteúdo do arquivo de exportação de acessos
    ''' </summary>
    Public Function ArquivoExportacaoAcessosPessoal(DataInicio As Date,
                                             DataFim As Date,
                                             PessoaID As Integer,
                                             Optional HoraInicio As String = "",
                                             Optional HoraFim As String = "",
                                             Optional FiltroTipoAcesso As Integer = 0,
                                             Optional FiltroSentido As Integer = 0,
                                             Optional Equipamentos As String = "",
                                             Optional FuncaoID As Integer = 0,
                                             Optional SomentePrimeiraEUltima As Boolean = False,
                                             Optional ExportarAcessosNegados As Boolean = False,
                                             Optional Periferico As Comum.TiposPerifericos = Comum.TiposPerifericos.PontosControle Or Comum.TiposPerifericos.Portais Or Comum.TiposPerifericos.Renner,
                                             Optional EmpresaID As Integer = 0,
                                             Optional ClassificacaoID As Integer = 0,
                                             Optional Filtro1ID As Integer = 0,
                                             Optional Filtro2ID As Integer = 0,
                                             Optional Filtro3ID As Integer = 0,
                                             Optional Filtro4ID As Integer = 0,
                                             Optional Filtro5ID As Integer = 0,
                                             Optional listaAdicionalPessoasId As Integer() = Nothing) As StringBuilder

        ' ArqTXT accumulates the whole file; the two indexes stay -1 when the layout has no header
        ' or footer row, which skips writing that part.
        Dim ArqTXT As New StringBuilder
        Dim IndicePrimeiraLinha As Integer = -1
        Dim IndiceUltimaLinha As Integer = -1

        Dim oEquipamentos As New Galnelia.Comum.Equipamentos(minhaSESSAO)

        ' The literal True and False arguments are fixed choices of DtAcessosPessoal for this
        ' export; everything else is passed through from the caller unchanged.
        Dim RELATORIO As Relatorios.stuRELATORIO =
                DtAcessosPessoal(DataInicio,
                                  DataFim,
                                  PessoaID,
                                  HoraInicio,
                                  HoraFim,
                                  FiltroTipoAcesso,
                                  FiltroSentido,
                                  Equipamentos,
                                  FuncaoID,
                                  True,
                                  SomentePrimeiraEUltima,
                                  Periferico,
                                  False,
                                  EmpresaID,
                                  ClassificacaoID,
                                  Filtro1ID,
                                  Filtro2ID,
                                  Filtro3ID,
                                  Filtro4ID,
                                  Filtro5ID,
                                  listaAdicionalPessoasId)

        Dim dtExportar As DataTable = RELATORIO.DT

        Dim Layout As DataTable

        Dim BD As IDBConnection = Galnelia.Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        ' Each layout row says what to write (campo, a numeric code) and how (valor, a format
        ' string, literal text or a count); ordering by ordem fixes the left-to-right field order
        ' within every record.
        Layout = BD.RetornaTabela("SELECT ordem,campo,valor FROM Layout_Acesso_Pessoal order by ordem", 0)

        Dim i As Integer, j As Integer

        ' Codes 0 and 1 mark the header and footer rows; they have no Case in the per-record
        ' Select below, so they are written only once, before and after the records.
        Const PRIMEIRA_LINHA As Integer = 0
        Const ULTIMA_LINHA As Integer = 1

        'Identifica os índices da primeira e da última linha
        For i = 0 To Layout.Rows.Count - 1
            If CInt(Layout.Rows(i)("campo")) = PRIMEIRA_LINHA Then
                IndicePrimeiraLinha = i
            ElseIf CInt(Layout.Rows(i)("campo")) = ULTIMA_LINHA Then
                IndiceUltimaLinha = i
            End If
        Next

        'Adiciona informções da primeira linha
        If IndicePrimeiraLinha <> -1 Then

            ' A header whose valor is NULL writes nothing, but records still start with
            ' AppendLine, so the file then begins with an empty line.
            If Not IsDBNull(Layout.Rows(IndicePrimeiraLinha)("valor")) Then
                ArqTXT.Append(Layout.Rows(IndicePrimeiraLinha)("valor"))
            End If

        End If

        'Neste momento serão exportados os acessos de pessoas
        'Ordenação
        With dtExportar
            ' Sorting the DefaultView rather than the table means every later read must go through
            ' DefaultView(i), which also applies the RowFilter below.
            .DefaultView.Sort = "data, hora"
        End With

        If ExportarAcessosNegados = False Then
            ' The filter text is built with the database's boolean literal from BooleanSQL, so it
            ' has to be a form the DataView expression parser also accepts for the negado column.
            dtExportar.DefaultView.RowFilter = "negado = " & BD.BooleanSQL(False)
        End If

        ' Every record is preceded by a line break, so the header has no trailing newline of its
        ' own and the last record is not followed by one.
        For i = 0 To dtExportar.DefaultView.Count - 1
            ArqTXT.AppendLine()
            For j = 0 To Layout.Rows.Count - 1

                ' A layout row with a NULL valor is skipped entirely, even for codes that would
                ' not need a format.
                If Not IsDBNull(Layout.Rows(j)("valor")) Then

                    Dim Valor As String
                    Dim ValorConteudo As Object
                    Valor = Layout.Rows(j)("valor")

                    Select Case CInt(Layout.Rows(j)("campo"))

                        '#Sequência 
                        Case 2
                            ' Valor is a numeric format for the 1-based sequence; with valor
                            ' "000000" the third exported record writes "000003".
                            ArqTXT.Append((i + 1).ToString(Valor))
                            Exit Select

                        Case 3
                            ' Code 3 writes valor verbatim, e.g. a separator placed between
                            ' fields.
                            ArqTXT.Append(Valor)
                            Exit Select

                        Case 4
                            If IsNumeric(Valor) Then
                                ' StringBuilder.Append(Char, Integer) repeats the space; a valor
                                ' of "5" pads five spaces, and a non-numeric valor writes nothing.
                                ArqTXT.Append(" "c, CInt(Valor))
                            End If
                            Exit Select

                        '#N_Identificador
                        Case 5
                            ' NULL identifiers become an empty string so Formatar still receives
                            ' valor and produces its formatted output for an empty value.
                            If IsDBNull(dtExportar.DefaultView(i)("n_identificador")) Then
                                ValorConteudo = ""
                            Else
                                ValorConteudo = CStr(dtExportar.DefaultView(i)("n_identificador"))
                            End If

                            ' Codes 5 and 6 pass False as the third Formatar argument, while the
                            ' name, RG, equipment and access-description codes pass True.
                            ArqTXT.Append(Formatar(ValorConteudo, Valor, False))
                            Exit Select

                        '#N_Folha 
                        Case 6
                            If IsDBNull(dtExportar.DefaultView(i)("n_folha")) Then
                                ValorConteudo = ""
                            Else
                                ValorConteudo = CStr(dtExportar.DefaultView(i)("n_folha"))
                            End If

                            ArqTXT.Append(Formatar(ValorConteudo, Valor, False))
                            Exit Select

                        '#Pessoa 
                        Case 7
                            If IsDBNull(dtExportar.DefaultView(i)("Nome")) Then
                                ValorConteudo = ""
                            Else
                                ValorConteudo = CStr(dtExportar.DefaultView(i)("Nome"))
                            End If

                            ArqTXT.Append(Formatar(ValorConteudo, Valor, True))

                            Exit Select

                        '#RG
                        Case 8
                            If IsDBNull(dtExportar.DefaultView(i)("RG")) Then
                                ValorConteudo = ""
                            Else
                                ValorConteudo = CStr(dtExportar.DefaultView(i)("RG"))
                            End If

                            ArqTXT.Append(Formatar(ValorConteudo, Valor, True))
                            Exit Select

                        '#Data 
                        Case 9
                            ' Valor here is a .NET date format string; with "ddMMyyyy" an access
                            ' on 7 March 2024 writes "07032024". A NULL Data would make CDate
                            ' throw.
                            ArqTXT.Append(CDate(dtExportar.DefaultView(i)("Data")).ToString(Valor))
                            Exit Select

                        '#Hora 
                        Case 10
                            ' The time is taken from the Hora_c column, which CDate must be able
                            ' to read as a date/time, and formatted with valor such as "HHmm".
                            ArqTXT.Append(CDate(dtExportar.DefaultView(i)("Hora_c")).ToString(Valor))
                            Exit Select

                        '#Equipamento 
                        Case 11
                            If IsDBNull(dtExportar.DefaultView(i)("nome_equipamento")) Then
                                ValorConteudo = ""
                            Else
                                ValorConteudo = CStr(dtExportar.DefaultView(i)("nome_equipamento"))
                            End If

                            ArqTXT.Append(Formatar(ValorConteudo, Valor, True))
                            Exit Select

                        '#Acesso
                        Case 12
                            If IsDBNull(dtExportar.DefaultView(i)("Descricao")) Then
                                ValorConteudo = ""
                            Else
                                ValorConteudo = CStr(dtExportar.DefaultView(i)("Descricao"))
                            End If

                            ArqTXT.Append(Formatar(ValorConteudo, Valor, True))
                            Exit Select

                        '#ID
                        Case 13
                            ' The equipment code is not in the export table, so one query per
                            ' record looks it up by the equipment name; only the first matching
                            ' row's codigo is used.
                            If IsDBNull(dtExportar.DefaultView(i)("nome_equipamento")) Then
                                ValorConteudo = ""
                            Else
                                ' Single quotes in the equipment name are doubled so the name
                                ' stays inside the SQL string literal.
                                Using tabela As DataTable = BD.RetornaTabela("select codigo from equipamentos where descricao = '" & dtExportar.DefaultView(i)("nome_equipamento").ToString.Replace("'", "''") & "'", 0)
                                    ValorConteudo = tabela.Rows(0)("codigo").ToString()
                                End Using
                            End If

                            Dim Valor_int As Integer = 0
                            ' For this code valor serves both as the Formatar format and as a
                            ' switch: a positive integer valor, e.g. "4", passes True; "0" or any
                            ' non-integer text passes False.
                            Integer.TryParse(Valor, Valor_int)

                            Dim bIsNumeric As Boolean

                            If Valor_int > 0 Then
                                bIsNumeric = True
                            Else
                                bIsNumeric = False
                            End If

                            ArqTXT.Append(Formatar(ValorConteudo, Valor, bIsNumeric))

                            Exit Select

                    End Select

                End If
            Next
        Next

        ' Clearing the local reference does not release the table; the Dispose on RELATORIO.DT
        ' below does that.
        dtExportar = Nothing

        ' The footer goes on its own line after the last record; with no records the file is just
        ' header, a line break and footer.
        If IndiceUltimaLinha <> -1 Then
            If Not IsDBNull(Layout.Rows(IndiceUltimaLinha)("valor")) Then
                ArqTXT.AppendLine()
                ArqTXT.Append(Layout.Rows(IndiceUltimaLinha)("valor"))
            End If
        End If

        RELATORIO.DT.Dispose()

        Layout.Dispose()
        ' The caller receives the StringBuilder itself, so it decides how to encode and write the
        ' text.
        Return ArqTXT

    End Function

#End Region

#Region "Estatística"


    ''' <summary>
    ''' Counts confirmed, non-denied accesses of people whose estado is not Desligado, per date and
    ''' classification description, within DataInicio..DataFim inclusive. The rows come ordered by
    ''' date and classification, with a display date column added.
    ''' </summary>
    Public Function DtEstatisticaDiaClassif(DataInicio As Date,
                                      DataFim As Date,
                                      Optional EquipamentoID As Integer = 0,
                                      Optional EmpresaID As Integer = 0,
                                      Optional ClassificacaoID As Integer = 0,
                                      Optional Filtro1ID As Integer = 0,
                                      Optional Filtro2ID As Integer = 0,
                                      Optional Filtro3ID As Integer = 0,
                                      Optional Filtro4ID As Integer = 0,
                                      Optional Filtro5ID As Integer = 0) As Relatorios.stuRELATORIO

        Dim Retorno As New Relatorios.stuRELATORIO
        Dim SQL As New System.Text.StringBuilder
        Dim Consultas As New Consultas(minhaSESSAO)
        Dim Usuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim Empresas As New Empresas(minhaSESSAO, False, False)
        Dim strRestricao As String
        Dim i As Integer

        With SQL
            ' Because classificacoes and pessoas are joined through the WHERE clause, an access is
            ' counted only when its person and that person's classification both exist.
            .Append("SELECT count(eventos_acessos.id) as Quant, eventos_acessos.Data, classificacoes.descricao as ")
            .Append("classificacao ")
            .Append("FROM eventos_acessos, classificacoes, pessoas ")
            .Append("WHERE eventos_acessos.confirmado = ")
            .Append(Consultas.BooleanSQL(True))
            .Append(" and eventos_acessos.negado = ")
            .Append(Consultas.BooleanSQL(False))
            .Append(" AND pessoas.classificacao_id = classificacoes.id ")
            .Append(" AND pessoas.id = eventos_acessos.pessoa_id ")
            .Append(" and pessoas.estado <> ")
            .Append(CInt(TipoEstadoPessoa.Desligado).ToString)
            .Append(" AND (eventos_acessos.data between ")
            .Append(Consultas.DataSQL(DataInicio))
            .Append(" AND ")
            .Append(Consultas.DataSQL(DataFim))
            .Append(") ")

            ' Unlike the other filters, any non-zero EquipamentoID, including a negative one, adds
            ' the equipment condition.
            If EquipamentoID <> 0 Then
                .Append(" and eventos_acessos.equipamento_id = ")
                .Append(EquipamentoID)
            End If

            'Filtra por empresa
            If EmpresaID > 0 Then
                .Append(" and pessoas.empresa_id = ")
                .Append(EmpresaID)
            End If

            'Filtra por classificação
            If ClassificacaoID > 0 Then
                .Append(" and pessoas.classificacao_id = ")
                .Append(ClassificacaoID)
            End If

            'Filtra por filtro1
            If Filtro1ID > 0 Then
                SQL.Append(" and pessoas.filtro1_id = ")
                SQL.Append(Filtro1ID)
            End If

            'Filtra por filtro2
            If Filtro2ID > 0 Then
                SQL.Append(" and pessoas.filtro2_id = ")
                SQL.Append(Filtro2ID)
            End If

            'Filtra por filtro3
            If Filtro3ID > 0 Then
                SQL.Append(" and pessoas.filtro3_id = ")
                SQL.Append(Filtro3ID)
            End If

            'Filtra por filtro4
            If Filtro4ID > 0 Then
                SQL.Append(" and pessoas.filtro4_id = ")
                SQL.Append(Filtro4ID)
            End If

            'Filtra por filtro5
            If Filtro5ID > 0 Then
                SQL.Append(" and pessoas.filtro5_id = ")
                SQL.Append(Filtro5ID)
            End If

            'Restrição por classificação
            strRestricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            ' An explicit ClassificacaoID replaces the user's classification restriction rather
            ' than being combined with it; the empresa and equipment restrictions below follow the
            ' same rule.
            If strRestricao.Length > 0 And ClassificacaoID = 0 Then
                SQL.Append(" and pessoas.classificacao_id in ")
                SQL.Append(strRestricao)
            End If

            'Restrição por empresa
            strRestricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

            If strRestricao.Length > 0 And EmpresaID = 0 Then
                SQL.Append(" and pessoas.empresa_id in ")
                SQL.Append(strRestricao)
            End If

            'Restrição por equipamento
            strRestricao = Usuarios.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)

            If strRestricao.Length > 0 And EquipamentoID = 0 Then
                SQL.Append(" and eventos_acessos.equipamento_id in ")
                SQL.Append(strRestricao)
            End If

            ' Grouping by date and description means two classifications sharing one description
            ' are merged into a single count.
            .Append(" GROUP BY eventos_acessos.data, classificacoes.descricao")
            .Append(" ORDER BY eventos_acessos.data, classificacoes.descricao")
        End With


        Retorno.DT = Consultas.RetornaTabela(SQL.ToString, 0, False)
        ' data_f holds the date as dd/MM/yyyy text, e.g. "05/03/2024", next to the original data
        ' column, which stays unchanged.
        Retorno.DT.Columns.Add("data_f", GetType(String))

        For i = 0 To Retorno.DT.Rows.Count - 1
            Retorno.DT.Rows(i)("data_f") = CDate(Retorno.DT.Rows(i)("data")).ToString("dd/MM/yyyy")
        Next

        ' The logo company defaults to 1, but any non-empty company restriction replaces it, even
        ' an explicit EmpresaID, with the first id the empresas query returns for that list.
        If EmpresaID = 0 Then EmpresaID = 1
        strRestricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If Not String.IsNullOrEmpty(strRestricao) Then

            ' The second argument here is 1, while the main report queries pass 0.
            Using tabela As DataTable = Consultas.RetornaTabela("select id from empresas where id in " + strRestricao, 1, False)

                If tabela.Rows.Count > 0 Then
                    EmpresaID = tabela.Rows(0)("id")
                End If
            End Using

        End If

        'Pega a logo da primeira empresa que aparecer nela.
        Retorno.Logo = Empresas.RetornaLogo(EmpresaID)

        Return Retorno

    End Function

    ''' <summary>
    ''' Same filters and restrictions as DtEstatisticaDiaClassif, but counts accesses per hour
    ''' bucket and classification instead of per date, without an ORDER BY, so row order is left to
    ''' the database.
    ''' </summary>
    Public Function DtEstatisticaMaiorMovimento(DataInicio As Date,
                                       DataFim As Date,
                                       Optional EquipamentoID As Integer = 0,
                                       Optional EmpresaID As Integer = 0,
                                       Optional ClassificacaoID As Integer = 0,
                                       Optional Filtro1ID As Integer = 0,
                                       Optional Filtro2ID As Integer = 0,
                                       Optional Filtro3ID As Integer = 0,
                                       Optional Filtro4ID As Integer = 0,
                                       Optional Filtro5ID As Integer = 0) As Relatorios.stuRELATORIO

        Dim Retorno As New Relatorios.stuRELATORIO
        Dim SQL As New System.Text.StringBuilder
        Dim Consultas As New Consultas(minhaSESSAO)
        Dim Usuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim Empresas As New Empresas(minhaSESSAO, False, False)
        Dim strRestricao As String
        Dim i As Integer

        With SQL
            ' The hour bucket is eventos_acessos.hora divided by 3600; the identical expression is
            ' repeated in GROUP BY so every selected non-aggregate matches a grouped column.
            .Append("SELECT count(eventos_acessos.id) as Quant, (eventos_acessos.hora / 3600) as hora_c, ")
            .Append("classificacoes.descricao as classificacao ")
            .Append("FROM eventos_acessos, classificacoes, pessoas ")
            .Append("WHERE eventos_acessos.confirmado = " + Consultas.BooleanSQL(True))
            .Append(" and eventos_acessos.negado = " + Consultas.BooleanSQL(False))
            .Append(" AND pessoas.classificacao_id = classificacoes.id ")
            .Append(" AND pessoas.id = eventos_acessos.pessoa_id ")
            ' Here the excluded estado is written as the literal 3, while DtEstatisticaDiaClassif
            ' builds it from TipoEstadoPessoa.Desligado.
            .Append(" and pessoas.estado <> 3")
            .Append(" AND (eventos_acessos.data between " + Consultas.DataSQL(DataInicio) + " AND " + Consultas.DataSQL(DataFim) + ") ")

            If EquipamentoID <> 0 Then
                .Append(" and eventos_acessos.equipamento_id = ")
                .Append(EquipamentoID)
            End If

            'Filtra por empresa
            If EmpresaID > 0 Then
                .Append(" and pessoas.empresa_id = ")
                .Append(EmpresaID)
            End If

            'Filtra por classificação
            If ClassificacaoID > 0 Then
                .Append(" and pessoas.classificacao_id = ")
                .Append(ClassificacaoID)
            End If

            'Filtra por filtro1
            If Filtro1ID > 0 Then
                .Append(" and pessoas.filtro1_id = ")
                .Append(Filtro1ID)
            End If

            'Filtra por filtro2
            If Filtro2ID > 0 Then
                .Append(" and pessoas.filtro2_id = ")
                .Append(Filtro2ID)
            End If

            'Filtra por filtro3
            If Filtro3ID > 0 Then
                .Append(" and pessoas.filtro3_id = ")
                .Append(Filtro3ID)
            End If

            'Filtra por filtro4
            If Filtro4ID > 0 Then
                .Append(" and pessoas.filtro4_id = ")
                .Append(Filtro4ID)
            End If

            'Filtra por filtro5
            If Filtro5ID > 0 Then
                .Append(" and pessoas.filtro5_id = ")
                .Append(Filtro5ID)
            End If

            'Restrição por classificação
            strRestricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            If strRestricao.Length > 0 And ClassificacaoID = 0 Then
                .Append(" and pessoas.classificacao_id in ")
                .Append(strRestricao)
            End If

            'Restrição por empresa
            strRestricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

            If strRestricao.Length > 0 And EmpresaID = 0 Then
                .Append(" and pessoas.empresa_id in ")
                .Append(strRestricao)
            End If

            'Restrição por equipamento
            strRestricao = Usuarios.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)

            If strRestricao.Length > 0 And EquipamentoID = 0 Then
                .Append(" and eventos_acessos.equipamento_id in ")
                .Append(strRestricao)
            End If

            .Append(" GROUP BY (eventos_acessos.hora / 3600), classificacoes.descricao")

        End With


        Retorno.DT = Consultas.RetornaTabela(SQL.ToString, 0, False)
        Retorno.DT.Columns.Add("hora_f", GetType(String))

        For i = 0 To Retorno.DT.Rows.Count - 1
            ' hora_f is the bucket as a two-digit number followed by the lower-cased translation
            ' of "horas"; a bucket of 8 becomes "08" plus that word. The "." to "," replacement
            ' happens before CInt converts the text.
            Retorno.DT.Rows(i)("hora_f") = CInt(Retorno.DT.Rows(i)("hora_c").ToString.Replace(".", ",")).ToString("00") & " " & minhaSESSAO.TraduzPalavra("horas", False, False).ToLower
        Next

        ' Logo selection mirrors DtEstatisticaDiaClassif: company 1 unless the user's company
        ' restriction supplies a first id.
        If EmpresaID = 0 Then EmpresaID = 1
        strRestricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If Not String.IsNullOrEmpty(strRestricao) Then

            Using tabela As DataTable = Consultas.RetornaTabela("select id from empresas where id in " + strRestricao, 1, False)

                If tabela.Rows.Count > 0 Then
                    EmpresaID = tabela.Rows(0)("id")
                End If
            End Using

        End If

        'Pega a logo da primeira empresa que aparecer nela.
        Retorno.Logo = Empresas.RetornaLogo(EmpresaID)

        Return Retorno

    End Function

#End Region

#Region "Cadastros"

    Public Function PessoasListagemSimples(ByRef DADOS As Relatorios.stuREL_PESSOAS, Optional Paisagem As Boolean = False) As Relatorios.stuLISTAPESSOAS

        Dim WHERE As New StringBuilder
        Dim SQL As New Consultas(minhaSESSAO)
        Dim SELECT_STR As New StringBuilder
        Dim Retorno As New Relatorios.stuLISTAPESSOAS
        Dim strRestricao As String
        Dim Usuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim Empresas As New Empresas(minhaSESSAO, False, False)

        'Valida datas
        Retorno.resultado = Pessoas_Valida_Datas(DADOS)

        ' A failed validation returns Nothing in dt, so callers must check resultado before using
        ' the table.
        If Retorno.resultado <> Relatorios.ResultadoListagemPessoas.OK Then
            Retorno.dt = Nothing
            Return Retorno
        End If

        ' WHERE gathers only " AND ..." fragments plus the ORDER BY clause; it is appended after
        ' the fixed join conditions, so each fragment must begin with AND.
        WHERE.Length = 0

        If DADOS.n_identificador.Trim.Length <> 0 Then
            ' No wildcard is added, so the identifier must match exactly unless DADOS supplies
            ' LIKE wildcards itself.
            WHERE.Append(" AND pessoas.n_identificador LIKE '")
            WHERE.Append(DADOS.n_identificador.Replace("'", "''"))
            WHERE.Append("'")
        End If

        If DADOS.nome.Trim.Length <> 0 Then
            ' The name is a case-insensitive prefix match: "ana" also finds "Ana Maria" but not
            ' "Mariana".
            WHERE.Append(" AND UCASE(pessoas.nome) LIKE UCASE('")
            WHERE.Append(DADOS.nome.Replace("'", "''"))
            WHERE.Append("%')")
        End If

        If DADOS.empresa_id <> 0 Then
            WHERE.Append(" AND pessoas.empresa_id = ")
            WHERE.Append(DADOS.empresa_id)
        End If

        If DADOS.classificacao_id <> 0 Then
            WHERE.Append(" AND pessoas.classificacao_id = ")
            WHERE.Append(DADOS.classificacao_id)
        End If

        'Filtro1
        If DADOS.filtro1_id > 0 Then
            WHERE.Append(" and pessoas.filtro1_id = ")
            WHERE.Append(DADOS.filtro1_id)
        End If

        'Filtro2
        If DADOS.filtro2_id > 0 Then
            WHERE.Append(" and pessoas.filtro2_id = ")
            WHERE.Append(DADOS.filtro2_id)
        End If

        'Filtro3
        If DADOS.filtro3_id > 0 Then
            WHERE.Append(" and pessoas.filtro3_id = ")
            WHERE.Append(DADOS.filtro3_id)
        End If

        'Filtro4
        If DADOS.filtro4_id > 0 Then
            WHERE.Append(" and pessoas.filtro4_id = ")
            WHERE.Append(DADOS.filtro4_id)
        End If

        'Filtro5
        If DADOS.filtro5_id > 0 Then
            WHERE.Append(" and pessoas.filtro5_id = ")
            WHERE.Append(DADOS.filtro5_id)
        End If

        ' A situacao of -1 means any estado; any other value filters by it and also suppresses the
        ' default estado exclusion added later.
        If DADOS.situacao <> -1 Then
            WHERE.Append(" AND pessoas.estado = ")
            WHERE.Append(DADOS.situacao)
        End If

        If DADOS.horarios_id <> 0 Then
            WHERE.Append(" AND pessoas.horario_id = ")
            WHERE.Append(DADOS.horarios_id)
        End If

        If DADOS.nivel_id <> 0 Then
            WHERE.Append(" AND pessoas.nivel_id = ")
            WHERE.Append(DADOS.nivel_id)
        End If

        ' "__/__/____" is the empty input mask; the validity filter applies only when both ends
        ' are filled, and then requires the person's whole validity period to fall inside the
        ' range.
        If (DADOS.validade_ini <> "__/__/____") And (DADOS.validade_fim <> "__/__/____") Then
            WHERE.Append(" AND pessoas.validade_data_ini >= ")
            WHERE.Append(SQL.DataSQL(Date.Parse(DADOS.validade_ini)))
            WHERE.Append(" AND pessoas.validade_data_fim <= ")
            WHERE.Append(SQL.DataSQL(Date.Parse(DADOS.validade_fim)))
        End If

        If (DADOS.aniversario_ini <> "__/__") And (DADOS.aniversario_fim <> "__/__") Then
            WHERE.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) >= ")
            ' Birthdays are compared as month*100+day: "05/03" (dd/MM) becomes "0305", read as
            ' 305, so 20/02 to 10/03 selects values 220 through 310. A start later in the year
            ' than the end, such as 20/12 to 10/01, matches nothing.
            WHERE.Append(DADOS.aniversario_ini.Substring(3, 2) & DADOS.aniversario_ini.Substring(0, 2))
            WHERE.Append(" AND (MONTH(pessoas.nascimento) * 100 + DAY(pessoas.nascimento)) <= ")
            WHERE.Append(DADOS.aniversario_fim.Substring(3, 2) & DADOS.aniversario_fim.Substring(0, 2))
        End If

        If (DADOS.inclusao_inicio <> "__/__/____") And (DADOS.inclusao_fim <> "__/__/____") Then
            WHERE.Append(" AND pessoas.criacao_data >= ")
            WHERE.Append(SQL.DataSQL(Date.Parse(DADOS.inclusao_inicio)))
            WHERE.Append(" AND pessoas.criacao_data <= ")
            ' The end date is parsed with 23:59:59 attached so that, if DataSQL keeps the time,
            ' people created during the last day still fall inside the range.
            WHERE.Append(SQL.DataSQL(Date.Parse(DADOS.inclusao_fim & " 23:59:59")))
        End If

        If DADOS.obs.Trim.Length > 0 Then
            ' Observations and plates match anywhere in the text, unlike the name's prefix match.
            WHERE.Append(" AND UCASE(pessoas.obs) LIKE UCASE('%")
            WHERE.Append(DADOS.obs.Replace("'", "''"))
            WHERE.Append("%')")
        End If

        If DADOS.placa.Trim.Length > 0 Then
            ' These join conditions need veiculos and pessoas_veiculos in FROM, which is added
            ' under the same placa test below. A person with two matching vehicles appears twice.
            WHERE.Append(" and pessoas_veiculos.pessoa_id = pessoas.id and pessoas_veiculos.veiculo_id = veiculos.id")
            WHERE.Append(" and ucase(veiculos.placa) like ucase('%")
            WHERE.Append(DADOS.placa.Replace("'", "''"))
            WHERE.Append("%')")
        End If

        'Restrição por classificação
        strRestricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

        ' As in the statistics methods, an explicit classification or company filter replaces the
        ' user's restriction for that dimension instead of combining with it.
        If (strRestricao.Length > 0) And (DADOS.classificacao_id = 0) Then
            WHERE.Append(" and pessoas.classificacao_id in ")
            WHERE.Append(strRestricao)
        End If

        'Restrição por empresa

        strRestricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If (strRestricao.Length > 0) And (DADOS.empresa_id = 0) Then
            WHERE.Append(" and pessoas.empresa_id in ")
            WHERE.Append(strRestricao)
        End If

        'Ordenação
        WHERE.Append(" ORDER BY ")
        Select Case (DADOS.ordem)
            Case OrdenacaoListagemPessoas.Matricula : WHERE.Append("pessoas.n_identificador")
            Case OrdenacaoListagemPessoas.Horario : WHERE.Append("horarios.nome")
            Case OrdenacaoListagemPessoas.Classificacao : WHERE.Append("classificacoes.descricao")
            Case OrdenacaoListagemPessoas.Nivel : WHERE.Append("niveis.descricao")
            Case OrdenacaoListagemPessoas.Situacao : WHERE.Append("pessoas.estado")
            Case OrdenacaoListagemPessoas.Vencimento : WHERE.Append("pessoas.validade_data_fim")
            Case OrdenacaoListagemPessoas.Empresa : WHERE.Append("empresas.nome")
            Case OrdenacaoListagemPessoas.Aniversario : WHERE.Append("month(pessoas.nascimento), day(pessoas.nascimento)")
            ' Any ordem value not listed, including the name option, orders by person name.
            Case Else : WHERE.Append("pessoas.nome")
        End Select

        'Instruções SQL
        SELECT_STR.Length = 0
        ' empresa_id is always selected because it chooses the logo later; filter ids and the
        ' person id are selected only when later steps need them.
        SELECT_STR.Append("SELECT pessoas.n_identificador, pessoas.nome, pessoas.rg, classificacoes.descricao AS classificacao, pessoas.obs, pessoas.empresa_id ")

        If Paisagem Then
            SELECT_STR.Append(", pessoas.filtro1_id, pessoas.filtro2_id, pessoas.filtro3_id, pessoas.filtro4_id, pessoas.filtro5_id ")
        End If

        If DADOS.situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then
            ' The id column exists only for the financial filter and is removed again after it
            ' runs.
            SELECT_STR.Append(", pessoas.id ")
        End If

        ' pessoas comes last in FROM so the optional INNER JOIN on pessoas_turmas can attach
        ' directly to it.
        SELECT_STR.Append("FROM classificacoes, empresas, horarios, niveis ")

        If DADOS.placa.Trim.Length > 0 Then
            SELECT_STR.Append(", veiculos, pessoas_veiculos ")
        End If

        SELECT_STR.Append(", pessoas ")

        If DADOS.TurmaID > 0 Then
            ' The turma condition sits in the join's ON clause, so only people enrolled in that
            ' turma remain.
            SELECT_STR.Append("inner join pessoas_turmas on pessoas_turmas.pessoa_id = pessoas.id ")
            SELECT_STR.Append(" and pessoas_turmas.turma_id = ")
            SELECT_STR.Append(DADOS.TurmaID.ToString)
        End If

        ' These inner-join conditions drop people whose classification, company, horario or nivel
        ' row does not exist.
        SELECT_STR.Append(" WHERE pessoas.classificacao_id = classificacoes.id AND pessoas.empresa_id = empresas.id ")
        SELECT_STR.Append("AND pessoas.horario_id = horarios.id AND pessoas.nivel_id = niveis.id ")

        ' The default estado exclusion is skipped by looking for the text "pessoas.estado =" in
        ' WHERE, which only the situacao filter produces; changing that fragment's spacing would
        ' silently bring the exclusion back.
        If Not WHERE.ToString.Contains("pessoas.estado =") Then
            SELECT_STR.Append(" and pessoas.estado <> 3")
        End If

        SELECT_STR.Append(WHERE.ToString)

        'Recupera os dados
        Retorno.dt = SQL.RetornaTabela(SELECT_STR.ToString, 0, False)

        If Paisagem Then

            'Cria a coluna para armazenar as descrições dos filtros
            With Retorno.dt.Columns
                .Add("filtro1", GetType(String))
                .Add("filtro2", GetType(String))
                .Add("filtro3", GetType(String))
                .Add("filtro4", GetType(String))
                .Add("filtro5", GetType(String))
            End With

            Dim oFiltro1 As New Filtro1(minhaSESSAO)
            Dim oFiltro2 As New Filtro2(minhaSESSAO)
            Dim oFiltro3 As New Filtro3(minhaSESSAO)
            Dim oFiltro4 As New Filtro4(minhaSESSAO)
            Dim oFiltro5 As New Filtro5(minhaSESSAO)

            For Each DR As DataRow In Retorno.dt.Rows

                ' A NULL filter id leaves the description column NULL instead of looking it up.
                If DR.Item("filtro1_id") IsNot DBNull.Value Then
                    DR.Item("filtro1") = oFiltro1.RetornaDescricao(CType(DR.Item("filtro1_id"), Integer))
                End If

                If DR.Item("filtro2_id") IsNot DBNull.Value Then
                    DR.Item("filtro2") = oFiltro2.RetornaDescricao(CType(DR.Item("filtro2_id"), Integer))
                End If

                If DR.Item("filtro3_id") IsNot DBNull.Value Then
                    DR.Item("filtro3") = oFiltro3.RetornaDescricao(CType(DR.Item("filtro3_id"), Integer))
                End If

                If DR.Item("filtro4_id") IsNot DBNull.Value Then
                    DR.Item("filtro4") = oFiltro4.RetornaDescricao(CType(DR.Item("filtro4_id"), Integer))
                End If

                If DR.Item("filtro5_id") IsNot DBNull.Value Then
                    DR.Item("filtro5") = oFiltro5.RetornaDescricao(CType(DR.Item("filtro5_id"), Integer))
                End If

            Next

            'Remove as colunas com os ID´s dos filtros da tabela de retorno
            With Retorno.dt.Columns
                ' Once descriptions are filled the id columns are dropped, so the landscape table
                ' shows descriptions only.
                .Remove("filtro1_id")
                .Remove("filtro2_id")
                .Remove("filtro3_id")
                .Remove("filtro4_id")
                .Remove("filtro5_id")
            End With

        End If

        ' Remove mascara do n identificador
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(Retorno.dt, "n_identificador")
        End If

        ' The logo follows the first listed person's company, so it depends on the chosen
        ' ordering; an empty result uses company 1. It is chosen before the financial filter
        ' removes rows.
        Dim empresaID = If(Retorno.dt.Rows.Count > 0, CInt(Retorno.dt.Rows(0)("empresa_id")), 1)

        'Recupera logo
        Retorno.logo = Empresas.RetornaLogo(empresaID)

        If DADOS.situacaoFinanceira <> TiposSituacaoFinanceira.Todos Then

            Dim contasReceberBll As New ContasReceber(minhaSESSAO)

            If DADOS.situacaoFinanceira = TiposSituacaoFinanceira.SomenteLiberados Then
                contasReceberBll.RemoverPessoasDataTableSituacaoFinanceira(Retorno.dt, True, "id")
            Else
                contasReceberBll.RemoverPessoasDataTableSituacaoFinanceira(Retorno.dt, False, "id")
            End If

            Retorno.dt.Columns.Remove("id")

        End If

        Return Retorno

    End Function

#End Region

End Class
