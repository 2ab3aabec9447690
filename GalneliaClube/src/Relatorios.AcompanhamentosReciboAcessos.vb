' Builds three kinds of output from the access database: the live monitoring grid of accesses and
' event records, a fixed-width text payment receipt, and a date-range access report with a logo.
' dtAcompanhamentos makes the first grid, or, with xTimer set, just the accesses newer than a
' given id; AcompanhamentosDtAvisos then merges such increments and newer event records into the
' existing grid. AcompanhamentosUltimoAcesso and AcompanhamentosUltimoRegEventos supply the
' highest ids used as those "newer than" thresholds. Every query runs through Comum.Consultas with
' the shared minhaSESSAO, and Usuarios supplies restriction lists that are appended as SQL "in"
' fragments.
Imports Galnelia.Comum.modPUBLICO
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports System
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports Galnelia.Comum

Partial Public Class Relatorios

#Region "Acompanhamentos"

    ''' <summary>
    ''' Returns the highest confirmed access id, or 0 when there are none, so a later "ea.id &gt; 0"
    ''' threshold takes in every access.
    ''' </summary>
    Public Function AcompanhamentosUltimoAcesso() As Integer
        Dim Cons As New Comum.Consultas(minhaSESSAO)
        Dim DT As New DataTable

        ' The query is newest first and asks for one row, so row 0 is the maximum id.
        DT = Cons.RetornaTabela("SELECT id FROM eventos_acessos where confirmado = " & Cons.BooleanSQL(True) & " ORDER BY id DESC", 1, False)

        If DT.Rows.Count > 0 Then
            Return CInt(DT.Rows(0).Item("id").ToString)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same high-water lookup for event records, with no confirmation filter; the result is the
    ''' UltimoRegEvento threshold that AcompanhamentosDtAvisos takes.
    ''' </summary>
    Public Function AcompanhamentosUltimoRegEventos() As Integer
        Dim Cons As New Comum.Consultas(minhaSESSAO)
        Dim DT As New DataTable

        DT = Cons.RetornaTabela("select id from eventos_registros order by id desc", 1, False)

        If DT.Rows.Count > 0 Then
            Return CInt(DT.Rows(0).Item("id"))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Looks up the person and device of one access and passes both to
    ''' MensagensEspecificas.RetornaID. The access id must exist: with no matching row, Rows(0)
    ''' raises an exception.
    ''' </summary>
    Public Function AcompanhamentosTestaMostraAviso(ByVal acesso_id As Integer) As Integer
        Dim Con As New Comum.Consultas(minhaSESSAO)

        Using dtPessoa As DataTable = Con.RetornaTabela("select pessoa_id, equipamento_id from eventos_acessos where id = " & acesso_id.ToString, 0, False)
            Dim mensagens As New Comum.MensagensEspecificas(minhaSESSAO)

            Return mensagens.RetornaID(CInt(dtPessoa.Rows(0).Item("pessoa_id")), CInt(dtPessoa.Rows(0).Item("equipamento_id")), True)
        End Using
    End Function

    ''' <summary>
    ''' Merges new access rows (DT) and event records newer than UltimoRegEvento into the grid,
    ''' keeping newest first and at most NroRegistros rows. GeraAviso is raised for each non-denied
    ''' access and UltimoRegistroID for each event record, so the caller can move its thresholds
    ''' forward.
    ''' </summary>
    Public Function AcompanhamentosDtAvisos(ByVal dtGrade As DataTable, ByVal DT As DataTable, ByVal UsarMascaraNIdentificador As Boolean, ByVal UltimoRegEvento As Integer, ByVal NroRegistros As Integer, Optional ByVal filtroEquipamentos As String = "") As DataTable
        Dim i As Integer
        Dim drN As DataRow

        ' An empty grid takes DT whole, so every non-denied row in it raises a warning at once.
        If dtGrade.Rows.Count = 0 Then
            If DT.Rows.Count > 0 Then
                'na segunda chamada de timer. 
                'preenche a grade com os novos
                'linhas. a primeira verificação aproveita
                'somente as ultimas "NroRegistros" linhas.
                dtGrade = DT

                If UsarMascaraNIdentificador Then
                    Comum.modPUBLICO.OcultaColuna(dtGrade, "n_identificador")
                End If

                For Each dr As DataRow In dtGrade.Rows
                    If Not CBool(dr("negado")) Then
                        RaiseEvent GeraAviso(CInt(dr("id")))
                    End If
                Next
            End If
        Else
            For Each dr As DataRow In DT.Rows
                drN = dtGrade.NewRow

                With drN
                    ' Copies the first ten columns by position. This relies on DT having
                    ' dtAcompanhamentos' layout: the nine selected columns, then hora_formatada at
                    ' index 9; evento and urgente are set by name.
                    .Item(0) = dr.Item(0).ToString
                    .Item(1) = dr.Item(1).ToString
                    .Item(2) = dr.Item(2).ToString
                    .Item(3) = dr.Item(3).ToString
                    .Item(4) = dr.Item(4).ToString
                    .Item(5) = dr.Item(5).ToString
                    .Item(6) = dr.Item(6).ToString
                    .Item(7) = dr.Item(7).ToString
                    .Item(8) = dr.Item(8).ToString
                    .Item(9) = dr.Item(9).ToString
                    .Item("evento") = False
                    .Item("urgente") = False
                End With

                If UsarMascaraNIdentificador Then
                    If drN("n_identificador") IsNot DBNull.Value Then
                        ' The mask keeps the length, so "12345" becomes "*****".
                        drN("n_identificador") = StrDup(drN("n_identificador").ToString.Length, "*")
                    End If
                End If

                ' Inserting at index 0 puts each newer row on top. DT arrives in ascending id
                ' order from the timer query, so the last one inserted, the newest, ends up first.
                dtGrade.Rows.InsertAt(drN, 0)

                ' negado was copied in as text; CBool reads "True"/"False" back into a flag.
                If Not CBool(drN("negado")) Then
                    RaiseEvent GeraAviso(CInt(drN("id")))
                End If

                ' Trims one row per insert, so a full grid stays full: 50 rows with NroRegistros
                ' 50 becomes 51, then 50 again.
                If NroRegistros < dtGrade.Rows.Count Then
                    dtGrade.Rows.RemoveAt(dtGrade.Rows.Count - 1)
                End If
            Next
        End If

        Dim Cons As New Comum.Consultas(minhaSESSAO)
        Dim dtEventos As DataTable
        Dim strSQL As New StringBuilder

        strSQL.Append("SELECT er.*, e.descricao AS equipamento FROM eventos_registros er LEFT JOIN equipamentos e ON e.id = er.equipamento_id WHERE er.id > " & UltimoRegEvento.ToString)

        ' New events keep the device filter, or the user's device restrictions, of the first load.
        If filtroEquipamentos <> "" Then
            ' Only digits and commas survive, so "3, 7;x" becomes "3,7" before it is wrapped in
            ' parentheses.
            strSQL.Append(" AND e.id IN (" & Regex.Replace(filtroEquipamentos, "[^0-9,]", "") & ")")
        Else
            Dim r As String = New Usuarios(minhaSESSAO).RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)
            If r.Length <> 0 Then strSQL.Append(" AND e.id IN " & r)
        End If

        ' Ascending order makes the InsertAt(0) below leave the newest event on top, and makes the
        ' last UltimoRegistroID raised carry the highest id.
        dtEventos = Cons.RetornaTabela(strSQL.ToString & " ORDER BY er.id", 0, False)

        ' A grid with no columns yet takes DT's schema, so the event rows below have columns to
        ' fill.
        If dtEventos.Rows.Count <> 0 And dtGrade.Columns.Count = 0 Then
            dtGrade = DT

            If UsarMascaraNIdentificador Then
                Comum.modPUBLICO.OcultaColuna(dtGrade, "n_identificador")
            End If
        End If

        For i = 0 To dtEventos.Rows.Count - 1
            Dim drE As DataRow

            drE = dtGrade.NewRow

            With drE
                .Item("id") = dtEventos.Rows(i)("id").ToString
                .Item("data") = dtEventos.Rows(i)("data").ToString
                .Item("hora") = dtEventos.Rows(i)("hora").ToString
                .Item("n_identificador") = dtEventos.Rows(i)("n_identificador").ToString
                .Item("nome") = ""
                .Item("tipo") = dtEventos.Rows(i)("descricao").ToString

                If IsDBNull(dtEventos.Rows(i)("equipamento")) Then
                    .Item("equipamento") = ""
                Else
                    .Item("equipamento") = dtEventos.Rows(i)("equipamento").ToString
                End If

                .Item("negado") = False
                .Item("tipo_acesso") = 0

                ' hora is stored as an integer and turned into display text by HoraSegundos, as
                ' for access rows.
                .Item("hora_formatada") = Comum.modPUBLICO.HoraSegundos(CInt(dtEventos.Rows(i)("hora")))

                .Item("evento") = True
                ' Only the UrgenciaMedicamentos event type marks a row urgent; every event row
                ' gets evento True, which tells it apart from accesses.
                If CByte(dtEventos.Rows(i)("tipo")) = Eventos_Tipos.UrgenciaMedicamentos Then
                    .Item("urgente") = True
                Else
                    .Item("urgente") = False
                End If
            End With

            dtGrade.Rows.InsertAt(drE, 0)

            ' Raised once per event record, in ascending id order, so a listener that keeps the
            ' latest value ends up with the highest id seen.
            RaiseEvent UltimoRegistroID(CInt(dtEventos.Rows(i)("id")))
        Next

        dtEventos.Dispose()

        ' Removes rows from the bottom, where the oldest are. With 53 rows and NroRegistros 50 it
        ' removes indices 52, 51 and 50. Going backwards keeps the remaining indices valid.
        If dtGrade.Rows.Count > NroRegistros Then
            For i = dtGrade.Rows.Count - 1 To NroRegistros Step -1
                dtGrade.Rows.RemoveAt(i)
            Next
        End If

        Return dtGrade
    End Function

    ''' <summary>
    ''' Builds the monitoring grid's data. With xTimer False it takes the newest NroRegistros
    ''' confirmed accesses, mixes in the newest NroRegistros event records, sorts the whole set by
    ''' date and time, and trims it. With xTimer True it returns only accesses with id above
    ''' UltimoAcesso, oldest first and uncapped, with no event records.
    ''' </summary>
    Public Function dtAcompanhamentos(ByVal naoLiberados As Boolean, ByVal filtroEquipamentos As String, ByVal filtroAmbientes As String, ByVal UltimoAcesso As Integer, ByVal NroRegistros As Integer, Optional ByVal xTimer As Boolean = False) As DataTable
        Dim SQL As New Consultas(minhaSESSAO)
        Dim strSQL As New StringBuilder
        Dim dtAces As New DataTable
        Dim us As New Usuarios(minhaSESSAO)

        ' Filters are reduced to digits and commas. A Nothing filter stays Nothing, and VB
        ' compares Nothing as equal to "", so the checks below treat it as no filter.
        If filtroEquipamentos IsNot Nothing Then filtroEquipamentos = Regex.Replace(filtroEquipamentos, "[^0-9,]", "")
        If filtroAmbientes IsNot Nothing Then filtroAmbientes = Regex.Replace(filtroAmbientes, "[^0-9,]", "")

        strSQL.Append("SELECT ea.id, ea.data, ea.hora, p.n_identificador, p.nome, ea.descricao AS tipo, e.descricao AS equipamento, ea.negado, ea.tipo_acesso")
        strSQL.Append(" FROM eventos_acessos ea ")
        strSQL.Append(" left join pessoas p on ea.pessoa_id = p.id  ")
        strSQL.Append(" left join equipamentos e on ea.equipamento_id = e.id  ")
        strSQL.Append(" WHERE ea.confirmado = ")
        strSQL.Append(SQL.BooleanSQL(True))

        If xTimer Then
            strSQL.Append(" AND ea.id > ")
            strSQL.Append(UltimoAcesso)
        End If

        ' naoLiberados narrows the list to denied accesses only.
        If naoLiberados Then
            strSQL.Append(" AND ea.negado = ")
            strSQL.Append(SQL.BooleanSQL(True))
        End If

        Dim r As String
        ' The company and classification lists go straight after "in " with no parentheses, so
        ' these calls must return a complete "(...)" list, as must the user's device list. Only the
        ' filter lists passed in get their "(" and ")" here.
        r = us.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If Not String.IsNullOrEmpty(r) Then
            strSQL.Append(" and p.empresa_id in ")
            strSQL.Append(r)
        End If

        r = us.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

        If Not String.IsNullOrEmpty(r) Then
            strSQL.Append(" and p.classificacao_id in ")
            strSQL.Append(r)
        End If

        ' An explicit device filter replaces the user's device restrictions rather than being
        ' combined with them.
        If filtroEquipamentos <> "" Then
            strSQL.Append(" AND e.id IN (")
            strSQL.Append(filtroEquipamentos)
            strSQL.Append(")")
        Else
            r = us.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)

            If r.Length <> 0 Then
                strSQL.Append(" AND e.id IN ")
                strSQL.Append(r)
            End If
        End If

        If filtroAmbientes <> "" Then
            strSQL.Append(" AND e.ambiente_id IN (")
            strSQL.Append(filtroAmbientes)
            strSQL.Append(")")
        End If

        ' The timer query is ascending because AcompanhamentosDtAvisos inserts each row at the
        ' top.
        If xTimer Then
            strSQL.Append(" ORDER BY ea.id ASC")
        Else
            strSQL.Append(" ORDER BY ea.id DESC")
        End If

        If xTimer Then
            'apos o 1o. timer nao existe limitação para numero de registros
            'esta limitação so é usada na primeira verificação
            dtAces = SQL.RetornaTabela(strSQL.ToString, 0, False)
        Else
            ' The second argument caps the row count; only the first load passes NroRegistros.
            dtAces = SQL.RetornaTabela(strSQL.ToString, NroRegistros, False)
        End If

        'adiciona a coluna da hora formatada
        dtAces.Columns.Add("hora_formatada")

        ' hora_formatada becomes column index 9, the position AcompanhamentosDtAvisos copies by
        ' index.
        For Each dr As DataRow In dtAces.Rows
            dr("hora_formatada") = Comum.modPUBLICO.HoraSegundos(CInt(dr("hora").ToString))
        Next

        ' Access rows are flagged as not events and not urgent; event rows added below set evento
        ' True.
        dtAces.Columns.Add("evento", GetType(Boolean))
        dtAces.Columns.Add("urgente", GetType(Boolean))

        For Each dr As DataRow In dtAces.Rows
            dr("evento") = False
            dr("urgente") = False
        Next

        If Not xTimer Then
            'para economia de sql so entra aqui na primeira vez que roda o timer.
            'as novas chamadas de timer so acontecerao se alguma coisa for alterada
            'no cadastro de pessoas. caso contrario os novos registros sao inseridos
            'pela funcao que processa comandos, que gera o aviso.

            'adiciona os registros de eventos
            strSQL.Length = 0
            ' The event query has no date or confirmation filter; WHERE is added only when a
            ' device filter or restriction applies.
            strSQL.Append("SELECT er.*, e.descricao AS equipamento FROM eventos_registros er ")
            strSQL.Append("LEFT JOIN equipamentos e ON e.id = er.equipamento_id ")

            If filtroEquipamentos <> "" Then
                strSQL.Append("WHERE e.id IN (")
                strSQL.Append(filtroEquipamentos)
                strSQL.Append(")")
            Else
                r = us.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)

                If r.Length <> 0 Then
                    strSQL.Append("WHERE e.id IN ")
                    strSQL.Append(r)
                End If
            End If

            strSQL.Append(" ORDER BY er.id DESC")

            ' Takes the newest NroRegistros event records, the same cap as the accesses, so the
            ' merged set holds at most twice NroRegistros rows before the trim.
            Using dtEventos As DataTable = SQL.RetornaTabela(strSQL.ToString, NroRegistros, False)
                For Each drE As DataRow In dtEventos.Rows
                    Dim drNew As DataRow

                    drNew = dtAces.NewRow

                    drNew("id") = drE("id")
                    drNew("data") = drE("data")
                    drNew("hora") = drE("hora")
                    drNew("n_identificador") = drE("n_identificador").ToString
                    drNew("nome") = ""
                    drNew("tipo") = drE("descricao").ToString

                    ' Descriptions longer than 50 characters keep only their first 50.
                    If drNew("tipo").ToString.Length > 50 Then
                        drNew("tipo") = drNew("tipo").ToString.Substring(0, 50)
                    End If

                    If IsDBNull(drE("equipamento")) Then
                        drNew("equipamento") = ""
                    Else
                        drNew("equipamento") = drE("equipamento").ToString
                    End If

                    drNew("negado") = False
                    drNew("tipo_acesso") = 0

                    drNew("hora_formatada") = Comum.modPUBLICO.HoraSegundos(CInt(drE("hora")))

                    drNew("evento") = True
                    If CByte(drE("tipo")) = Eventos_Tipos.UrgenciaMedicamentos Then
                        drNew("urgente") = True
                    Else
                        drNew("urgente") = False
                    End If

                    dtAces.Rows.Add(drNew)
                Next
            End Using

            ' Sorts the merged set by data and hora rather than by id, because accesses and events
            ' come from separate id sequences. ToTable makes the sorted order the table's row
            ' order.
            dtAces.DefaultView.Sort = "data desc, hora desc"
            dtAces = dtAces.DefaultView.ToTable

            ' For example, with NroRegistros 30, 30 accesses plus 30 events give 60 rows, and only
            ' the 30 most recent stay.
            If dtAces.Rows.Count > NroRegistros Then
                For f As Integer = dtAces.Rows.Count - 1 To NroRegistros Step -1
                    dtAces.Rows.RemoveAt(f)
                Next
            End If
        End If

        Return dtAces
    End Function

#End Region

#Region "Pagamento - Recibo"

    ''' <summary>
    ''' Returns a receipt as plain text laid out for 40-character lines. Blocks are separated by
    ''' dashed lines: company header, receipt number, date and payment type, payer or payee,
    ''' classification, itemised lines (receivables only), optional observations, total, footer,
    ''' then blank feed lines. ModoContasPagar switches to the payable layout.
    ''' </summary>
    Public Function PagamentoReciboMatricial(ByVal Dados As stuRECIBO, Optional ByVal ModoContasPagar As Boolean = False) As String
        Dim strValor As String
        Dim strString As String

        Dim strSaida As New System.Text.StringBuilder
        Dim NroCaracteres As Integer = 40
        Dim OcultarEndereco As String
        Dim IncluirObservacoes As String

        ' Both settings count as on only when their text equals "true", ignoring case; any other
        ' value leaves them off.
        OcultarEndereco = minhaSESSAO.LerConfig("CampoOcultarDadosEmpresa")
        IncluirObservacoes = minhaSESSAO.LerConfig("CampoIncluirObservacao")

        ' Hiding blanks the company contact fields, so the Trim.Length checks below skip those
        ' lines.
        If OcultarEndereco.ToLower.Equals("true") Then
            Dados.Endereco = String.Empty
            Dados.Cidade = String.Empty
            Dados.Estado = String.Empty
            Dados.Fone = String.Empty
            Dados.CnpjCPF = String.Empty
        Else
            If Dados.Endereco Is Nothing Then Dados.Endereco = String.Empty
            If Dados.Cidade Is Nothing Then Dados.Cidade = String.Empty
            If Dados.Estado Is Nothing Then Dados.Estado = String.Empty
            If Dados.Fone Is Nothing Then Dados.Fone = String.Empty
            If Dados.CnpjCPF Is Nothing Then Dados.CnpjCPF = String.Empty
        End If

        ' Nothing becomes an empty string so that the Trim, Length and concatenations below never
        ' act on Nothing.
        If Dados.MatriculaAluno Is Nothing Then Dados.MatriculaAluno = String.Empty
        If Dados.NomeAluno Is Nothing Then Dados.NomeAluno = String.Empty
        If Dados.NomeEmpresa Is Nothing Then Dados.NomeEmpresa = String.Empty
        If Dados.CidadeCredor Is Nothing Then Dados.CidadeCredor = String.Empty
        If Dados.CnpjCredor Is Nothing Then Dados.CnpjCredor = String.Empty
        If Dados.EnderecoCredor Is Nothing Then Dados.EnderecoCredor = String.Empty
        If Dados.EstadoCredor Is Nothing Then Dados.EstadoCredor = String.Empty
        If Dados.FoneCredor Is Nothing Then Dados.FoneCredor = String.Empty
        If Dados.Observacoes Is Nothing Then Dados.Observacoes = String.Empty
        If Dados.RG Is Nothing Then Dados.RG = String.Empty

        'cabeçalho da Empresa
        strSaida.AppendLine(StrDup(NroCaracteres, "-"))
        strSaida.AppendLine(FormataTexto(Dados.NomeEmpresa.ToUpper, NroCaracteres, True))
        If Dados.CnpjCPF.Trim.Length > 0 Then
            strSaida.AppendLine(FormataTexto(Dados.CnpjCPF, NroCaracteres, True))
        End If
        If Dados.Endereco.Trim.Length > 0 Then
            strSaida.AppendLine(FormataTexto(Dados.Endereco, NroCaracteres, True))
        End If
        If Dados.Cidade.Trim.Length > 0 Then
            ' The state is printed only together with the city.
            strSaida.AppendLine(FormataTexto(Dados.Cidade & " - " & Dados.Estado, NroCaracteres, True))
        End If
        If Dados.Fone.Trim.Length > 0 Then
            strSaida.AppendLine(FormataTexto(minhaSESSAO.TraduzPalavra("Fone", False, False) & " : " & Dados.Fone, NroCaracteres, True))
        End If

        strSaida.AppendLine(StrDup(NroCaracteres, "-"))
        'cabeçalho comum
        Dim strOcultarNumeros As String
        strOcultarNumeros = minhaSESSAO.LerConfig("CampoOcultarNumeros")
        ' Without hidden numbers, the line is the title plus " Nro" in 23 columns, a colon, then
        ' the number right-aligned in 16 columns: 23 + 1 + 16 = 40. Receipt 1234 gets 12 spaces
        ' and "1234".
        If strOcultarNumeros.ToLower.Equals("true") Then
            strString = FormataTexto(minhaSESSAO.TraduzPalavra("Recibo de Pagamento", False, False), 24, False)
        Else
            strString = FormataTexto(minhaSESSAO.TraduzPalavra("Recibo de Pagamento", False, False) & " Nro", 23, False) & ":"
            strString &= StrDup(16 - Dados.NroRecibo.ToString.Length, " ")
            strString &= Dados.NroRecibo.ToString
        End If
        strSaida.AppendLine(FormataTexto(strString, NroCaracteres, False))

        ' Appending 23 spaces and taking the first 23 pads or cuts the label to exactly 23
        ' columns. ":      " (7) plus the 10-character date fills the line to 40.
        strString = (minhaSESSAO.TraduzPalavra("Data do Pagamento", False, False) & StrDup(23, " ")).Substring(0, 23)
        strString &= ":      " & Dados.DataPagto.ToString("dd/MM/yyyy")
        strSaida.AppendLine(FormataTexto(strString, NroCaracteres, False))

        strString = (minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False) & StrDup(23, " ")).Substring(0, 23)
        strString &= ": "
        strValor = ""

        ' The payment kind is right-aligned in 15 columns: left padding and then the last 15
        ' characters, so a longer value keeps only its final 15. Element 1 is read because the
        ' array is used from index 1.
        strValor = StrDup(15, " ") & Dados.ServicoVectoValor(1).Especie
        strValor = strValor.Substring(strValor.Length - 15)
        strSaida.AppendLine(FormataTexto(strString & strValor, NroCaracteres, False))
        strSaida.AppendLine(StrDup(NroCaracteres, "-"))

        If ModoContasPagar = False Then
            ' Label in 15 columns, ": ", then the registration value right-aligned in the
            ' remaining 23. RetornaNomeCampo supplies the configured label, "Nº Provisório" by
            ' default.
            strString = FormataTexto(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório"), 15, False) & ": "
            strValor = StrDup(NroCaracteres, " ") & Dados.MatriculaAluno
            strString &= strValor.Substring(strValor.Length - 23)
            strSaida.AppendLine(FormataTexto(strString, NroCaracteres, False))
            strSaida.AppendLine(FormataTexto(Dados.NomeAluno, NroCaracteres, False))
        Else
            ' The payable layout shows "Pago a" and the payee name instead of the registration
            ' line.
            strString = FormataTexto(minhaSESSAO.TraduzPalavra("Pago a", False, False), 15, False) & ":"
            strSaida.AppendLine(strString)
            strSaida.AppendLine(FormataTexto(Dados.NomeAluno, NroCaracteres, False))
        End If

        ' Same 15 + 2 + 23 layout as the registration line.
        strString = FormataTexto(minhaSESSAO.TraduzPalavra("Classificação", False, False), 15, False) & ": "
        strValor = StrDup(NroCaracteres, " ") & Dados.Classificacao
        strString &= strValor.Substring(strValor.Length - 23)
        strSaida.AppendLine(FormataTexto(strString, NroCaracteres, False))

        Dim VlrPago As Double = 0.0, i As Integer

        ' Only receivables list items; payables take element 1's value as the total.
        If ModoContasPagar = False Then
            strSaida.AppendLine(StrDup(NroCaracteres, "-"))

            strString = FormataTexto(minhaSESSAO.TraduzPalavra("Referente", False, False), 19, False)
            strString &= FormataTexto(minhaSESSAO.TraduzPalavra("Vencimento", False, False), 10, False)
            strSaida.AppendLine(FormataTexto(strString, NroCaracteres, False))

            ' Items start at index 1, so element 0 is never printed. Each line is the description
            ' in 19 columns, then the due date, then the value right-aligned in 11.
            For i = 1 To Dados.ServicoVectoValor.Length - 1
                strValor = " " & Dados.ServicoVectoValor(i).Descricao.ToString & StrDup(19, " ")

                strString = strValor.Substring(0, 19)

                ' A due date that parses as a date is printed as dd/MM/yyyy after a space; any
                ' other text is printed as it is, with no space.
                If IsDate(Dados.ServicoVectoValor(i).Vencimento.ToString) Then
                    strString = strString & " " & CDate(Dados.ServicoVectoValor(i).Vencimento.ToString).ToString("dd/MM/yyyy")
                Else
                    strString = strString & Dados.ServicoVectoValor(i).Vencimento.ToString
                End If

                Dim VlrD As Double

                ' Only values that parse as numbers are shown with two decimals and added to the
                ' total; "12.5" prints "12.50". Text values are printed but not summed.
                If Double.TryParse(Dados.ServicoVectoValor(i).ValorPago, VlrD) Then
                    strValor = StrDup(11, " ") & CDbl(Dados.ServicoVectoValor(i).ValorPago).ToString("0.00")
                    VlrPago += CDbl(Dados.ServicoVectoValor(i).ValorPago)
                Else
                    strValor = StrDup(11, " ") & Dados.ServicoVectoValor(i).ValorPago
                End If

                strString = strString & strValor.Substring(strValor.Length - 11)
                strSaida.AppendLine(FormataTexto(strString, NroCaracteres, False))
            Next
        Else
            VlrPago = CDbl(Dados.ServicoVectoValor(1).ValorPago)
        End If

        strSaida.AppendLine(StrDup(NroCaracteres, "-"))

        ' Observations are printed only when the setting is on and the text is not empty, wrapped
        ' to the line width by QuebraLinhas and passed through Tira_Acentos.
        If IncluirObservacoes.ToLower.Equals("true") Then
            If String.IsNullOrEmpty(Dados.Observacoes) = False Then
                strSaida.AppendLine(Comum.modPUBLICO.Tira_Acentos(QuebraLinhas(Dados.Observacoes, NroCaracteres)))
            End If
        End If

        strSaida.AppendLine(" ")
        strSaida.AppendLine(minhaSESSAO.TraduzPalavra("Valor Total Pago", False, False) & ": " & VlrPago.ToString("0.00"))
        strSaida.AppendLine(" ")
        strSaida.AppendLine(" ")
        strSaida.AppendLine(" ")
        strSaida.AppendLine(StrDup(NroCaracteres, "-"))

        ' Receivables end with the operator's name and the current date and time; payables end
        ' with the payee's and creditor's details.
        If ModoContasPagar = False Then
            strSaida.AppendLine(FormataTexto(minhaSESSAO.DadosUsuario.Nome & " " & Now.ToString("dd/MM/yyyy HH:mm:ss"), NroCaracteres, False))
        Else
            strSaida.AppendLine(FormataTexto(Dados.NomeAluno, NroCaracteres, False))
            If Dados.CnpjCredor <> "" Then
                strSaida.AppendLine(FormataTexto("CNPJ " & Dados.CnpjCredor, NroCaracteres, False))
            End If

            If Dados.EnderecoCredor <> "" Then
                strSaida.AppendLine(FormataTexto(Dados.EnderecoCredor, NroCaracteres, False))
            End If

            strString = ""

            If Dados.CidadeCredor <> "" Then
                strString = Dados.CidadeCredor
            End If

            ' The state is added only when a city is present, giving "City - ST".
            If Dados.EstadoCredor <> "" And strString <> "" Then
                strString &= " - "
                strString &= Dados.EstadoCredor
            End If

            If strString <> "" Then
                strSaida.AppendLine(strString)
            End If
        End If

        Dim j As Integer
        ' The loop from 0 to Salto prints Salto + 1 blank lines: Salto 3 gives four, and -1 gives
        ' none.
        For j = 0 To Dados.Salto
            strSaida.AppendLine(" ")
        Next

        Return strSaida.ToString
    End Function

#End Region

#Region "Relatório de Acessos"

    ''' <summary>
    ''' Returns confirmed accesses in the date range, joined to person, device and classification,
    ''' leaving out persons in the Excluido state. Results are ordered by date and time, with a
    ''' hora_c text column and a company logo. ID arguments of 0 mean no filter.
    ''' </summary>
    Public Function DtAcessosEquipamentos(ByVal DataInicial As Date, ByVal DataFinal As Date, Optional ByVal EquipamentoID As Integer = 0, Optional ByVal EmpresaID As Integer = 0, Optional ByVal ClassificacaoID As Integer = 0, Optional ByVal SomenteLiberados As Boolean = False, Optional ByVal AgruparClassif As Boolean = False, Optional ByVal Filtro1ID As Integer = 0, Optional ByVal Filtro2ID As Integer = 0, Optional ByVal Filtro3ID As Integer = 0, Optional ByVal Filtro4ID As Integer = 0, Optional ByVal Filtro5ID As Integer = 0) As stuRELATORIO
        Dim i As Integer, strCmd As New StringBuilder, DtRet As DataTable
        Dim Relato As stuRELATORIO = Nothing, SQL As New Consultas(minhaSESSAO), r As String, us As New Usuarios(minhaSESSAO), empresas As New Empresas(minhaSESSAO, False, False)

        With strCmd
            .Append("SELECT pessoas.nome, eventos_acessos.data, eventos_acessos.hora, eventos_acessos.descricao, ")
            .Append("Equipamentos.descricao as nome_equipamento, classificacoes.descricao as nome_classif, ")
            .Append("eventos_acessos.negado, pessoas.empresa_id ")
            .Append("FROM eventos_acessos, pessoas, equipamentos, classificacoes ")
            .Append("WHERE pessoas.id = eventos_acessos.pessoa_id and equipamentos.id = eventos_acessos.equipamento_id ")
            .Append("and classificacoes.id = pessoas.classificacao_id and pessoas.estado <> ")
            .Append(CInt(Pessoas_Estado.Excluido).ToString)
            .Append(" and (eventos_acessos.data between ")
            .Append(SQL.DataSQL(DataInicial))
            .Append(" and ")
            .Append(SQL.DataSQL(DataFinal))
            .Append(") and confirmado = ")
            .Append(SQL.BooleanSQL(True))

            ' SomenteLiberados leaves out denied accesses.
            If SomenteLiberados Then
                .Append(" and negado = ")
                .Append(SQL.BooleanSQL(False))
            End If
        End With

        If EquipamentoID > 0 Then
            strCmd.Append(" and eventos_acessos.equipamento_id = ")
            strCmd.Append(EquipamentoID)
        End If

        If ClassificacaoID > 0 Then
            strCmd.Append(" and pessoas.classificacao_id = ")
            strCmd.Append(ClassificacaoID)
        End If

        If EmpresaID > 0 Then
            strCmd.Append(" and pessoas.empresa_id = ")
            strCmd.Append(EmpresaID)
        End If

        If Filtro1ID > 0 Then
            strCmd.Append(" and pessoas.filtro1_id = ")
            strCmd.Append(Filtro1ID)
        End If

        If Filtro2ID > 0 Then
            strCmd.Append(" and pessoas.filtro2_id = ")
            strCmd.Append(Filtro2ID)
        End If

        If Filtro3ID > 0 Then
            strCmd.Append(" and pessoas.filtro3_id = ")
            strCmd.Append(Filtro3ID)
        End If

        If Filtro4ID > 0 Then
            strCmd.Append(" and pessoas.filtro4_id = ")
            strCmd.Append(Filtro4ID)
        End If

        If Filtro5ID > 0 Then
            strCmd.Append(" and pessoas.filtro5_id = ")
            strCmd.Append(Filtro5ID)
        End If

        r = us.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

        ' A user restriction list applies only when no explicit ID was chosen for that field; an
        ' explicit ID replaces the restriction.
        If r.Length <> 0 And ClassificacaoID = 0 Then
            strCmd.Append(" and pessoas.classificacao_id in ")
            strCmd.Append(r)
        End If

        r = us.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)

        If r.Length <> 0 And EmpresaID = 0 Then
            strCmd.Append(" and pessoas.empresa_id in ")
            strCmd.Append(r)
        End If

        r = us.RetornaRestricoesEquipamentos(minhaSESSAO.DadosUsuario.ID)

        If r.Length <> 0 And EquipamentoID = 0 Then
            strCmd.Append(" and eventos_acessos.equipamento_id in ")
            strCmd.Append(r)
        End If

        strCmd.Append(" order by eventos_acessos.data, eventos_acessos.hora")

        DtRet = SQL.RetornaTabela(strCmd.ToString, 0, False)

        ' hora_c holds the display form of the integer hora, filled in for each row.
        DtRet.Columns.Add("hora_c", GetType(String))

        For i = 0 To DtRet.Rows.Count - 1
            DtRet.Rows(i).Item("hora_c") = Comum.modPUBLICO.HoraSegundos(CInt(DtRet.Rows(i).Item("hora")))
        Next

        ' The logo comes from the company of the first, earliest, row, so a result that spans
        ' several companies shows only that one. An empty result falls back to company 1.
        If DtRet.Rows.Count > 0 Then
            EmpresaID = CInt(DtRet.Rows(0).Item("empresa_id"))
        Else
            EmpresaID = 1
        End If

        Relato.Logo = empresas.RetornaLogo(EmpresaID)
        Relato.DT = DtRet

        Return Relato
    End Function

#End Region

End Class
