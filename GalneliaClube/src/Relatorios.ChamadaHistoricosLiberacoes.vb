' Builds the data for several club reports (a call list, unmatched identifier reads, number
' history, classification history, unconfirmed accesses and extra releases), each returned as a
' stuRELATORIO with a DataTable, a subtitle and a logo. Each method assembles its SQL text in one
' StringBuilder and, in most of them, a translated description of the active filters in another.
' Each then runs the query through Consultas.RetornaTabela. Where no explicit classification or
' company is given, the user's restrictions from Usuarios are appended instead. The logo comes
' from Empresas.RetornaLogo, usually for the empresa_id of the first returned row, and for company
' 1 when the result is empty.
Imports System.Text
Imports System.Drawing
Imports Galnelia.Comum
Imports System.Runtime.Serialization
Imports Galnelia.Comum.TiposNumero

Partial Public Class Relatorios

    ''' <summary>
    ''' Returns the active people, ordered by name, optionally narrowed to one classification and
    ''' one class (turma); an ID of zero or less means "no filter" for either.
    ''' </summary>
    Public Function DtRelListaChamada(ClassificacaoID As Integer, ClassificacaoNome As String, TurmaID As Integer, TurmaNome As String) As stuRELATORIO
        Dim Str, Fil As New StringBuilder, Logo As Image = Nothing
        Dim Restricao As String
        Dim EmpresaID As Integer
        Dim Cons As New Consultas(minhaSESSAO)
        Dim DT As DataTable
        Dim Usu As New Usuarios(minhaSESSAO)
        Dim Emp As New Empresas(minhaSESSAO)

        ' Subtitle example: ClassificacaoID 3 named "Sócios" and TurmaID 5 named "A" give
        ' "Classificação: Sócios. Turma: A"; the ". " separator is added only when something
        ' precedes it, and there is no trailing period.
        With Fil
            If ClassificacaoID > 0 Then
                .Append(minhaSESSAO.TraduzPalavra("Classificação"))
                .Append(": ")
                .Append(ClassificacaoNome.ToString)
            End If

            If TurmaID > 0 Then
                If .Length > 0 Then .Append(". ")
                .Append(minhaSESSAO.TraduzPalavra("Turma"))
                .Append(": ")
                .Append(TurmaNome.ToString)
            End If
        End With

        Str.Append("select n_identificador, pessoas.nome, empresa_id from pessoas")

        ' The join to pessoas_turmas is added only when a class is chosen, so the turma_id
        ' condition appended further down always has its table available.
        If TurmaID > 0 Then
            Str.Append(" inner join pessoas_turmas on pessoas_turmas.pessoa_id = pessoas.id")
        End If

        Str.Append(" where pessoas.estado <> ")
        Str.Append(CInt(TipoEstadoPessoa.Desligado).ToString)

        ' An explicit classification replaces the user's classification restriction entirely; only
        ' without one is the restriction list applied.
        If ClassificacaoID > 0 Then
            Str.Append(" and pessoas.classificacao_id = ")
            Str.Append(ClassificacaoID.ToString)
        Else
            Restricao = Usu.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If Not String.IsNullOrEmpty(Restricao) Then
                ' The restriction string is appended verbatim after "in", so it has to be a
                ' complete parenthesised SQL list.
                Str.Append(" and pessoas.classificacao_id in ")
                Str.Append(Restricao)
            End If
        End If

        If TurmaID > 0 Then
            Str.Append(" and pessoas_turmas.turma_id = ")
            Str.Append(TurmaID.ToString)
        End If

        ' The company restriction applies in every case, independent of the classification and
        ' class filters.
        Restricao = Usu.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(Restricao) Then
            Str.Append(" and pessoas.empresa_id in ")
            Str.Append(Restricao)
        End If

        Str.Append(" order by pessoas.nome")

        DT = Cons.RetornaTabela(Str.ToString)

        ' The logo follows the first person's company, which after the ordering is the
        ' alphabetically first name; an empty list falls back to company 1.
        If DT.Rows.Count > 0 Then
            EmpresaID = CInt(DT.Rows(0).Item("empresa_id"))
        Else
            EmpresaID = 1
        End If

        Logo = Emp.RetornaLogo(EmpresaID)

        Dim R As New stuRELATORIO

        With R
            .DT = DT
            .Subtitulo = Fil.ToString
            .Logo = Logo
        End With

        Return R
    End Function
    ''' <summary>
    ''' Lists identifier reads recorded in eventos_registros within a date range, optionally for one
    ''' identifier, ordered chronologically.
    ''' </summary>
    Public Function DtRelNaoEncontrados(DataIni As Date, DataFim As Date, Numero As String) As stuRELATORIO

        Dim EmpresaID As Integer
        Dim Str, Fil As New StringBuilder, Logo As Image = Nothing

        Dim Cons As New Consultas(minhaSESSAO)
        Dim Usu As New Usuarios(minhaSESSAO)
        Dim Emp As New Empresas(minhaSESSAO)
        Dim DT As DataTable

        Str.Append("select n_identificador, data, hora ")
        Str.Append("from eventos_registros")
        ' Only events that carry an identifier are listed; both date bounds are inclusive.
        Str.Append(" where n_identificador is not null ")
        Str.Append(" and data >= ")
        Str.Append(Cons.DataSQL(DataIni))
        Str.Append(" and data <= ")
        Str.Append(Cons.DataSQL(DataFim))

        ' Filter text takes the form "Período: De dd/MM/yyyy até dd/MM/yyyy. ", with each word
        ' passed through the session translation.
        Fil.Append(minhaSESSAO.TraduzPalavra("Período") & ": " & minhaSESSAO.TraduzPalavra("De") & " ")
        Fil.Append(DataIni.ToString("dd/MM/yyyy"))
        Fil.Append(" " & minhaSESSAO.TraduzPalavra("até") & " ")
        Fil.Append(DataFim.ToString("dd/MM/yyyy"))
        Fil.Append(". ")

        ' An empty Numero means all identifiers. Single quotes are doubled so the value stays one
        ' SQL string literal, e.g. O'1 becomes 'O''1'.
        If Numero <> String.Empty Then
            Str.Append(" and n_identificador = '")
            Str.Append(Numero.ToString.Replace("'", "''"))
            Str.Append("'")
            Fil.Append(minhaSESSAO.TraduzPalavra("Número") & ": ")
            Fil.Append(Numero)
            Fil.Append(". ")
        End If

        ' id is the last sort key, so events with the same date and hour keep a stable order.
        Str.Append(" order by data, hora, id")
        DT = Cons.RetornaTabela(Str.ToString)

        ' The raw hora column is kept; a new text column receives the value converted by
        ' modPUBLICO.HoraSegundos from the integer in hora, so a non-numeric hora makes CInt
        ' throw.
        DT.Columns.Add("hora_formatada")
        For Each r As DataRow In DT.Rows
            r.Item("hora_formatada") = modPUBLICO.HoraSegundos(CInt(r.Item("hora").ToString))
        Next

        ' No company column is selected here, so the logo is taken for company 1 regardless of the
        ' rows.
        EmpresaID = 1

        Logo = Emp.RetornaLogo(EmpresaID)

        Return New stuRELATORIO With {
            .DT = DT,
            .Subtitulo = Fil.ToString,
            .Logo = Logo}

    End Function
    ''' <summary>
    ''' Reports the identifier and provisional numbers people held over time (numeros_historico),
    ''' filtered by a date range on either the start or end date, and optionally by person and
    ''' number.
    ''' </summary>
    Public Function DtRelNumerosUtilizados(TipoData As Byte, TipoNumero As TiposNumero, DataIni As Date, DataFim As Date, Pessoa As Object, PessoaNome As String, Numero As String, IncluirDesligados As Boolean) As stuRELATORIO

        Dim EmpresaID As Integer

        Dim Restricao As String

        Dim Filtro As New StringBuilder
        Dim Sql As New StringBuilder

        Dim Consultas As New Consultas(minhaSESSAO)
        Dim Usuarios As New Usuarios(minhaSESSAO)

        Dim DataCampo As String

        Dim Empresas As New Empresas(minhaSESSAO)

        ' TipoData 0 filters on data_inicio; any other value filters on data_fim.
        If TipoData = 0 Then
            DataCampo = "h.data_inicio"
        Else
            DataCampo = "h.data_fim"
        End If


        Sql.Append("select p.nome,")
        Sql.Append(" case")
        ' The CASE turns tipo_numero 0 and 1 into the configured column captions; the caption text
        ' is placed inside SQL quotes, and any other tipo_numero value yields null.
        Sql.Append(" when h.tipo_numero = 0 then '" & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & "'")
        Sql.Append(" when h.tipo_numero = 1 then '" & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") & "'")
        Sql.Append(" end as tipo_numero,")
        Sql.Append(" h.numero, h.data_inicio, h.hora_inicio, h.data_fim, h.hora_fim, p.empresa_id")
        Sql.Append(" from numeros_historico h, pessoas p")
        Sql.Append(" where h.pessoa_id = p.id")

        ' Disconnected people (TipoEstadoPessoa.Desligado) appear only when IncluirDesligados is
        ' True.
        If Not IncluirDesligados Then
            Sql.Append(" and p.estado <> ")
            Sql.Append(CInt(TipoEstadoPessoa.Desligado).ToString)
        End If

        Sql.Append(" and ")
        Sql.Append(DataCampo)
        Sql.Append(" >= ")
        Sql.Append(Consultas.DataSQL(DataIni))
        Sql.Append(" and ")
        Sql.Append(DataCampo)
        Sql.Append(" <= ")
        Sql.Append(Consultas.DataSQL(DataFim))

        Filtro.Append(minhaSESSAO.TraduzPalavra("Período"))
        Filtro.Append(": ")
        Filtro.Append(minhaSESSAO.TraduzPalavra("De"))
        Filtro.Append(" ")
        Filtro.Append(DataIni.ToString("dd/MM/yyyy"))
        Filtro.Append(" ")
        Filtro.Append(minhaSESSAO.TraduzPalavra("até"))
        Filtro.Append(" ")
        Filtro.Append(DataFim.ToString("dd/MM/yyyy"))
        Filtro.Append(". ")

        ' Pessoa is a boxed numeric ID; when one is given, the user's classification and company
        ' restrictions are not applied, only the person condition.
        If Pessoa IsNot Nothing Then
            Sql.Append(" and h.pessoa_id = ")
            Sql.Append(CLng(Pessoa).ToString)
            Filtro.Append(minhaSESSAO.TraduzPalavra("Pessoa"))
            Filtro.Append(": ")
            Filtro.Append(PessoaNome)
            Filtro.Append(". ")
        Else

            Restricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)

            If Restricao.Length Then
                Sql.Append(" and p.classificacao_id in ")
                Sql.Append(Restricao)
            End If

            Restricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If Restricao.Length Then
                Sql.Append(" and p.empresa_id in ")
                Sql.Append(Restricao)
            End If

        End If


        ' A blank or whitespace-only Numero adds no filter. Otherwise both the number type and the
        ' number must match, e.g. TipoNumero ID with "123" adds " and h.tipo_numero = <CInt of
        ' TipoNumero> and h.numero = '123'".
        If Numero.Trim <> "" Then
            Sql.Append(" and h.tipo_numero = ")
            Sql.Append(CInt(TipoNumero))
            Sql.Append(" and h.numero = '")
            Sql.Append(Numero.Replace("'", "''"))
            Sql.Append("'"c)
            Filtro.Append(minhaSESSAO.TraduzPalavra("Número"))
            ' The caption stays as configured for TiposNumero.ID; for any other type it is
            ' lower-cased before " = ".
            If TipoNumero = TiposNumero.ID Then
                Filtro.Append(" "c)
                Filtro.Append(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório"))
                Filtro.Append(" = ")
            Else
                Filtro.Append(" " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToLower & " = ")
            End If
            Filtro.Append(Numero)
            Filtro.Append(". ")
        End If

        Sql.Append(" order by p.nome, h.data_inicio, h.hora_inicio")


        Dim result As New stuRELATORIO

        result.DT = Consultas.RetornaTabela(Sql.ToString)

        result.Subtitulo = Filtro.ToString()

        ' Masking is applied only when the setting reads exactly "True" (a case-sensitive string
        ' comparison), and it hides the numero column of the table that is returned.
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            modPUBLICO.OcultaColuna(result.DT, "numero")
        End If

        ' Logo company is the first row's empresa_id, which under the ordering belongs to the
        ' alphabetically first person; no rows means company 1.
        If result.DT.Rows.Count > 0 Then
            EmpresaID = CInt(result.DT.Rows(0).Item("empresa_id"))
        Else
            EmpresaID = 1
        End If

        result.Logo = Empresas.RetornaLogo(EmpresaID)

        Return result

    End Function

    ''' <summary>
    ''' Lists classification history periods (classificacao_historico joined to classifications and
    ''' people) for active people, filtered by a date range on the start or end date, and optionally
    ''' by person and current classification.
    ''' </summary>
    Public Function DtRelHistoricoClassificacao(TipoData As Byte, DataIni As Date, DataFim As Date, PessoaID As Object, PessoaNome As String, ClassificacaoID As Integer, ClassificacaoNome As String) As stuRELATORIO
        Dim Str, Fil As New StringBuilder, Logo As Image = Nothing
        Dim Restricao As String
        Dim DataCampo As String
        Dim EmpresaID As Integer
        Dim Cons As New Consultas(minhaSESSAO)
        Dim Usu As New Usuarios(minhaSESSAO)
        Dim DT As DataTable

        Dim Empresas As New Empresas(minhaSESSAO)

        ' Same date switch as the number report: 0 uses data_inicio, anything else uses data_fim.
        If TipoData = 0 Then
            DataCampo = "h.data_inicio"
        Else
            DataCampo = "h.data_fim"
        End If

        Str.Append("select p.nome, c.descricao as classificacao, h.data_inicio, h.hora_inicio, h.data_fim, h.hora_fim, p.empresa_id ")
        Str.Append("from pessoas p, classificacoes c, classificacao_historico h ")
        Str.Append("where h.classificacao_id = c.id and h.pessoa_id = p.id and p.estado <> ")
        Str.Append(CInt(TipoEstadoPessoa.Desligado).ToString)
        Str.Append(" and ")
        Str.Append(DataCampo)
        Str.Append(" >= ")
        Str.Append(Cons.DataSQL(DataIni))
        Str.Append(" and ")
        Str.Append(DataCampo)
        Str.Append(" <= ")
        Str.Append(Cons.DataSQL(DataFim))

        Fil.Append(minhaSESSAO.TraduzPalavra("Período"))
        Fil.Append(": ")
        Fil.Append(minhaSESSAO.TraduzPalavra("De"))
        Fil.Append(" ")
        Fil.Append(DataIni.ToString("dd/MM/yyyy"))
        Fil.Append(" ")
        Fil.Append(minhaSESSAO.TraduzPalavra("até"))
        Fil.Append(" ")
        Fil.Append(DataFim.ToString("dd/MM/yyyy"))
        Fil.Append(". ")

        ' Choosing a person drops only the company restriction here; the classification rule below
        ' still applies either way.
        If PessoaID IsNot Nothing Then
            Str.Append(" and h.pessoa_id = ")
            Str.Append(CLng(PessoaID).ToString)
            Fil.Append(minhaSESSAO.TraduzPalavra("Pessoa"))
            Fil.Append(": ")
            Fil.Append(PessoaNome)
            Fil.Append(". ")
        Else
            Restricao = Usu.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If Not String.IsNullOrEmpty(Restricao) Then
                Str.Append(" and p.empresa_id in ")
                Str.Append(Restricao)
            End If
        End If

        ' The classification filter is on the person's current classification
        ' (p.classificacao_id), not on the historic entry's classification; without one, the
        ' user's classification restriction is used.
        If ClassificacaoID > 0 Then
            Str.Append(" and p.classificacao_id = ")
            Str.Append(ClassificacaoID.ToString)
            Fil.Append(minhaSESSAO.TraduzPalavra("Classificação"))
            Fil.Append(": ")
            Fil.Append(ClassificacaoNome)
            Fil.Append(". ")
        Else
            Restricao = Usu.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If Not String.IsNullOrEmpty(Restricao) Then
                Str.Append(" and p.classificacao_id in ")
                Str.Append(Restricao)
            End If
        End If

        ' h.id breaks ties between entries with the same start date and hour.
        Str.Append(" order by p.nome, h.data_inicio, h.hora_inicio, h.id")

        DT = Cons.RetornaTabela(Str.ToString)

        If DT.Rows.Count > 0 Then
            EmpresaID = CInt(DT.Rows(0).Item("empresa_id"))
        Else
            EmpresaID = 1
        End If

        Logo = Empresas.RetornaLogo(EmpresaID)

        Dim R As New stuRELATORIO

        With R
            .DT = DT
            .Subtitulo = Fil.ToString
            .Logo = Logo
        End With

        Return R
    End Function


    ''' <summary>
    ''' Lists unconfirmed access events (eventos_acessos with confirmado false) for active people
    ''' within a date range, optionally narrowed by time of day, person and equipment, ordered by
    ''' equipment code.
    ''' </summary>
    Public Function DtRelInconformidades(DataIni As Date, DataFim As Date, Pessoa As Object, PessoaNome As String, Equips As List(Of String), Optional HoraInicio As String = "", Optional HoraFim As String = "") As stuRELATORIO

        Dim Restricao As String

        Dim Conta As Integer
        Dim EmpresaID As Integer

        Dim Filtro As New StringBuilder
        Dim Sql As New StringBuilder

        Dim Consultas As New Consultas(minhaSESSAO)
        Dim Usuarios As New Usuarios(minhaSESSAO)

        Dim DT As DataTable

        Dim Empresas As New Empresas(minhaSESSAO)

        ' Equipment appears as "codigo - descricao". Access types 0, 1 and 2 map to fixed labels
        ' that are not translated, and other values give null.
        Sql.Append("select e.codigo + ' - ' + e.descricao as equipamento,")
        Sql.Append(" p.nome, a.data, ucase(a.hora) as hora,")
        Sql.Append(" case")
        Sql.Append(" when a.tipo_acesso = 0 then 'Registro'")
        Sql.Append(" when a.tipo_acesso = 1 then 'Entrada'")
        Sql.Append(" when a.tipo_acesso = 2 then 'Saída'")
        Sql.Append(" end as tipo_acesso,")
        Sql.Append(" a.descricao, p.empresa_id")
        Sql.Append(" from pessoas p, equipamentos e, eventos_acessos a")
        ' BooleanSQL turns False into the database's literal, so only accesses still awaiting
        ' confirmation are listed.
        Sql.Append(" where a.confirmado = ")
        Sql.Append(Consultas.BooleanSQL(False))
        Sql.Append(" and a.pessoa_id = p.id")
        Sql.Append(" and a.equipamento_id = e.id")
        Sql.Append(" and p.estado <> ")
        Sql.Append(CInt(TipoEstadoPessoa.Desligado).ToString)
        Sql.Append(" and a.data >= ")
        Sql.Append(Consultas.DataSQL(DataIni))
        Sql.Append(" and a.data <= ")
        Sql.Append(Consultas.DataSQL(DataFim))

        Filtro.Append(minhaSESSAO.TraduzPalavra("Período"))
        Filtro.Append(": ")
        Filtro.Append(minhaSESSAO.TraduzPalavra("De"))
        Filtro.Append(" ")
        Filtro.Append(DataIni.ToString("dd/MM/yyyy"))
        Filtro.Append(" ")
        Filtro.Append(minhaSESSAO.TraduzPalavra("até"))
        Filtro.Append(" ")
        Filtro.Append(DataFim.ToString("dd/MM/yyyy"))
        Filtro.Append(". ")

        ' The time window applies only when both strings parse as dates or times; if either is
        ' empty or invalid, the whole condition is skipped and no time appears in the subtitle.
        If IsDate(HoraInicio) And IsDate(HoraFim) Then
            Sql.Append(" and a.hora >= ")
            ' Segundos converts the time text, and the result is compared with a.hora; these rows
            ' are later converted back with modPUBLICO.HoraSegundos.
            Sql.Append(Segundos(HoraInicio))
            Sql.Append(" and a.hora <= ")
            Sql.Append(Segundos(HoraFim))
            Filtro.Append(minhaSESSAO.TraduzPalavra("Horário"))
            Filtro.Append(": ")
            Filtro.Append(minhaSESSAO.TraduzPalavra("De"))
            Filtro.Append(" ")
            Filtro.Append(HoraInicio)
            Filtro.Append(" ")
            Filtro.Append(minhaSESSAO.TraduzPalavra("até"))
            Filtro.Append(" ")
            Filtro.Append(HoraFim)
            Filtro.Append(". ")
        End If

        ' As in the number report, a given person replaces both the classification and the company
        ' restriction.
        If Pessoa IsNot Nothing Then
            Sql.Append(" and a.pessoa_id = ")
            Sql.Append(CLng(Pessoa).ToString)
            Filtro.Append(minhaSESSAO.TraduzPalavra("Pessoa"))
            Filtro.Append(": ")
            Filtro.Append(PessoaNome)
            Filtro.Append(". ")
        Else

            Restricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If Restricao.Length > 0 Then
                Sql.Append(" and p.classificacao_id in ")
                Sql.Append(Restricao)
            End If

            Restricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If Restricao.Length > 0 Then
                Sql.Append(" and p.empresa_id in ")
                Sql.Append(Restricao)
            End If

        End If

        ' Each equipment ID is passed through CLng before it is written into the SQL, so a
        ' non-numeric entry throws instead of being inserted. Example: {"12","7"} gives " and
        ' a.equipamento_id in (12, 7)"; an empty list adds no filter.
        If Equips.Count > 0 Then
            Sql.Append(" and a.equipamento_id in (")
            For Conta = 0 To Equips.Count - 1
                Sql.Append(CLng(Equips(Conta)).ToString)
                If Conta < Equips.Count - 1 Then Sql.Append(", ")
            Next
            Sql.Append(")"c)
        End If

        Sql.Append(" order by e.codigo, a.data, a.hora")

        DT = Consultas.RetornaTabela(Sql.ToString)

        ' The column is made writable before each hora value is replaced in place by its formatted
        ' text.
        DT.Columns("hora").ReadOnly = False

        For Each R As DataRow In DT.Rows
            ' Integer.Parse throws if a hora value is empty or not an integer.
            R.Item("hora") = modPUBLICO.HoraSegundos(Integer.Parse(R.Item("hora").ToString))
        Next

        If DT.Rows.Count > 0 Then
            EmpresaID = CInt(DT.Rows(0).Item("empresa_id"))
        Else
            EmpresaID = 1
        End If

        Return New stuRELATORIO With {
                .DT = DT,
                .Subtitulo = Filtro.ToString,
                .Logo = Empresas.RetornaLogo(EmpresaID)
            }
    End Function

#Region "Liberações extras"

    ''' <summary>
    ''' Day field used by the extra-release report: DataInicial (0) filters on data_inicio and
    ''' DataFinal (1) on data_fim; the data-contract names keep the serialised values fixed.
    ''' </summary>
    <DataContract(Name:="TipoDataLiberacoesExtras")>
    Public Enum TipoDataLiberacoesExtras
        <EnumMember(Value:="DataInicial")>
        DataInicial = 0
        <EnumMember(Value:="DataFinal")>
        DataFinal = 1
    End Enum

    ''' <summary>
    ''' Lists extra releases (liberacoes_extras) for active people together with the user and date
    ''' of their latest change, filtered by class, dates, classification and person.
    ''' </summary>
    Public Function DtRelLiberacoesExtras(DataInicial As Date, DataFinal As Date, TData As TipoDataLiberacoesExtras, ClassificacaoID As Integer, PessoaID As Integer, TurmaID As Integer) As stuRELATORIO
        Dim DT As New DataTable
        Dim EmpresaID As Integer
        Dim Restricao As String
        Dim R As New stuRELATORIO
        Dim Consultas As New Consultas(minhaSESSAO)
        Dim Usuarios As New Usuarios(minhaSESSAO)
        Dim Empresas As New Empresas(minhaSESSAO)

        Dim Sql As New StringBuilder

        With Sql
            ' The inner query works out the latest change for each row, and the outer INNER JOIN
            ' adds that user's name; a row whose resolved user ID has no usuarios row is dropped.
            .Append("SELECT t.*, u.nome AS ultima_alteracao_usu_nome FROM (")
            .Append("SELECT liberacoes_extras.data_inicio, liberacoes_extras.data_fim, ")
            .Append("liberacoes_extras.hora_inicio, liberacoes_extras.hora_fim, ")
            .Append("pessoas.n_identificador, pessoas.nome, classificacoes.descricao AS classificacao, pessoas.empresa_id, ")
            .Append("CASE ")
            ' A release never altered has a null alteracao_usu_id, so the creator and the creation
            ' date are used instead; otherwise the last alteration's user and date are used.
            .Append("WHEN liberacoes_extras.alteracao_usu_id IS NULL THEN liberacoes_extras.criacao_usu_id ")
            .Append("ELSE liberacoes_extras.alteracao_usu_id ")
            .Append("END AS ultima_alteracao_usu_id, ")
            .Append("CASE ")
            .Append("WHEN liberacoes_extras.alteracao_usu_id IS NULL THEN liberacoes_extras.criacao_data ")
            .Append("ELSE liberacoes_extras.alteracao_data ")
            .Append("END AS ultima_alteracao_data ")
            .Append("FROM liberacoes_extras, pessoas, classificacoes ")
            ' The class table enters as an extra comma-joined source, and its link and turma_id
            ' conditions are added in the WHERE; without a class, neither appears.
            If TurmaID > 0 Then
                .Append(", pessoas_turmas ")
            End If
            .Append("WHERE liberacoes_extras.pessoa_id = pessoas.id AND pessoas.classificacao_id = classificacoes.id ")
            .Append("AND pessoas.estado <> ")
            .Append(CInt(TipoEstadoPessoa.Desligado).ToString)
            If TurmaID > 0 Then
                .Append(" and pessoas_turmas.pessoa_id = pessoas.id ")
                .Append(" and pessoas_turmas.turma_id = ")
                .Append(TurmaID.ToString)
                .Append(" ")
            End If

            ' The date filter is added only when neither date is the default Date value. BETWEEN
            ' includes both ends, and TData decides which column is compared.
            If Not DataInicial = Nothing And Not DataFinal = Nothing Then
                .Append(" AND ")
                If TData = TipoDataLiberacoesExtras.DataInicial Then
                    .Append("liberacoes_extras.data_inicio")
                Else
                    .Append("liberacoes_extras.data_fim")
                End If
                .Append(" BETWEEN ")
                .Append(Consultas.DataSQL(DataInicial))
                .Append(" AND ")
                .Append(Consultas.DataSQL(DataFinal))
            End If

            Restricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If Not String.IsNullOrEmpty(Restricao) Then
                .Append(" and pessoas.empresa_id in ")
                .Append(Restricao)
            End If

            ' A positive ClassificacaoID replaces the user's classification restriction; zero or
            ' less falls back to the restriction list.
            If ClassificacaoID > 0 Then
                .Append(" AND pessoas.classificacao_id = ")
                .Append(ClassificacaoID)
            Else
                Restricao = Usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
                If Restricao.Length Then
                    .Append(" and pessoas.classificacao_id in ")
                    .Append(Restricao)
                End If

            End If

            ' PessoaID zero or less means all people; unlike the other reports, the user's company
            ' restriction is still applied when a person is given.
            If PessoaID > 0 Then
                .Append(" AND pessoas.id = ")
                .Append(PessoaID)
            End If

            Restricao = Usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If Restricao.Length Then
                .Append(" and pessoas.empresa_id in ")
                .Append(Restricao)
            End If

            .Append(") t ")
            .Append("INNER JOIN usuarios u ON u.id = t.ultima_alteracao_usu_id")
        End With

        DT = Consultas.RetornaTabela(Sql.ToString)

        ' With the masking setting exactly "True", n_identificador is hidden in the returned
        ' table.
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            modPUBLICO.OcultaColuna(DT, "n_identificador")
        End If

        ' Logo company is the first row's empresa_id; no rows falls back to company 1.
        If DT.Rows.Count > 0 Then
            EmpresaID = CInt(DT.Rows(0).Item("empresa_id"))
        Else
            EmpresaID = 1
        End If

        With R
            .DT = DT
            .Logo = Empresas.RetornaLogo(EmpresaID)
        End With

        Return R
    End Function

#End Region

End Class
