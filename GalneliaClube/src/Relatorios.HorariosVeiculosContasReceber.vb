' Builds the data tables behind several reports: people labelled by work schedule, vehicles listed
' alone or with their owners, and receivables with payment totals added. Each report method builds
' a SQL string in one StringBuilder and a readable subtitle in a second one, adding a condition
' and a matching phrase for each filter it receives. Where people are joined and no company or
' classification is chosen, the current user's restriction lists are appended instead. The table
' comes from Consultas.RetornaTabela, and the logo comes from the filtered company, the first
' row's company, or company 1 as the fallback.
Option Strict Off
Imports System.Data.SqlClient
Imports Galnelia.Comum
Imports System.Text

Partial Public Class Relatorios

    ''' <summary>
    ''' Lists people who are not disconnected, with a label for their schedule, and does the
    ''' schedule filtering and sorting in memory rather than in SQL. HorarioID 0 keeps every
    ''' qualifying person, 1 keeps only the shared level/released group, and a larger value keeps
    ''' only people on that schedule.
    ''' </summary>
    Public Function DtRelDistribuicaoHorarios(HorarioID As Integer) As stuRELATORIO
        Dim Consultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim sql As New System.Text.StringBuilder()
        Dim objEmpresas As Empresas
        Dim logo As System.Drawing.Image = Nothing
        Dim oUsuarios As Galnelia.Comum.Usuarios
        Dim restricoesEmpresa As String
        Dim dt As System.Data.DataTable
        Dim objHorarios As Horarios
        Dim subtitulo As New System.Text.StringBuilder()
        Dim empresaID As Integer
        Dim niveisLivres As String

        oUsuarios = New Galnelia.Comum.Usuarios(minhaSESSAO)
        objEmpresas = New Empresas(minhaSESSAO, False, False)

        ' The parenthesised label is used both as the row value and in the subtitle, so everyone
        ' in that group sorts under the same key.
        niveisLivres = "(" & minhaSESSAO.TraduzPalavra("Níveis de Acesso e Livres", False, False) & ")"

        sql.Append("select p.n_folha, p.nome, p.n_identificador, e.nome as empresa, p.nivel_id, p.estado, p.horario_id, p.empresa_id ")
        sql.Append("from pessoas p, empresas e ")
        sql.Append("where e.id = p.empresa_id and p.estado <> ")
        sql.Append(CInt(TipoEstadoPessoa.Desligado).ToString)
        ' The restriction text is appended right after " in ", so it has to be a parenthesised
        ' list already; a null or empty result adds no restriction.
        restricoesEmpresa = oUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(restricoesEmpresa) Then
            sql.Append(" and p.empresa_id in ")
            sql.Append(restricoesEmpresa)
        End If
        ' The same variable is reused for the classification restriction because the company
        ' restriction has already been appended.
        restricoesEmpresa = oUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(restricoesEmpresa) Then
            sql.Append(" and p.classificacao_id in ")
            sql.Append(restricoesEmpresa)
        End If

        dt = Consultas.RetornaTabela(sql.ToString(), 0, False)
        ' This column is filled in the loop below and becomes the first sort key.
        dt.Columns.Add("horario", GetType(String))

        objHorarios = New Horarios(minhaSESSAO)

        ' The loop runs backward so that RemoveAt(i) only shifts rows that have already been
        ' visited; a forward loop would skip the row after each removal.
        For i As Integer = dt.Rows.Count - 1 To 0 Step -1
            Dim livre As Boolean = CInt(dt.Rows(i)("estado")) = CInt(TipoEstadoPessoa.Livre)
            ' AndAlso keeps CInt from running on a DBNull level, so a null level counts as not
            ' elevated.
            Dim niveisTemp As Boolean = (Not dt.Rows(i)("nivel_id") Is DBNull.Value AndAlso CInt(dt.Rows(i)("nivel_id")) > 1)

            ' Released people (estado 2) and people with a level above 1 share one label instead
            ' of a schedule. They are kept when HorarioID is 0 (all) or 1 (this group only), and
            ' removed when a specific schedule is asked for.
            If livre Or niveisTemp Then
                '' Remove caso seja solicitado algum horario especifico.
                If HorarioID < 2 Then
                    dt.Rows(i)("horario") = niveisLivres
                Else
                    dt.Rows.RemoveAt(i)
                End If
                Continue For
            End If

            ' And and AndAlso have equal precedence, so this reads as (active And horario_id not
            ' null) AndAlso horario_id > 2, and the CInt on the right only runs when the column
            ' holds a value. Rows outside the shared group that fail this test are always removed.
            ' Example: with HorarioID 5, an active row with horario_id 5 gets the schedule name,
            ' while one with horario_id 7 is removed.
            If CInt(dt.Rows(i)("estado")) = CInt(TipoEstadoPessoa.Ativo) And Not dt.Rows(i)("horario_id") Is DBNull.Value AndAlso CInt(dt.Rows(i)("horario_id")) > 2 Then
                '' Remove caso seja solicitado algum horario especifico.
                If HorarioID = 0 Or CInt(dt.Rows(i)("horario_id")) = HorarioID Then
                    dt.Rows(i)("horario") = objHorarios.RetornaNome(CInt(dt.Rows(i)("horario_id")))
                Else
                    dt.Rows.RemoveAt(i)
                End If
            Else
                dt.Rows.RemoveAt(i)
            End If
        Next

        ' The sort only affects the view; the ToTable call below turns it into a sorted copy,
        ' which is why Rows(0) afterwards is the first row in schedule/name order.
        dt.DefaultView.Sort = "horario, nome"

        ' When HorarioID is 0 the subtitle stays empty.
        If HorarioID = 1 Then
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Horário", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(niveisLivres)
            subtitulo.Append(". ")
        ElseIf HorarioID > 1 Then
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Horário", False, False))
            subtitulo.Append(": ")
            subtitulo.Append(objHorarios.RetornaNome(HorarioID))
            subtitulo.Append(". ")
        End If

        dt = dt.DefaultView.ToTable

        ' The logo follows the company of the first sorted row; with no rows, company 1 is used.
        If dt.Rows.Count > 0 Then
            empresaID = CInt(dt.Rows(0)("empresa_id"))
        Else
            empresaID = 1
        End If

        logo = objEmpresas.RetornaLogo(empresaID)

        Return New stuRELATORIO With {.DT = dt, .Subtitulo = subtitulo.ToString(), .Logo = logo}
    End Function

    ''' <summary>
    ''' Returns one row per vehicle (plate, make, model, colour), ordered by plate. The person
    ''' tables are joined only when a person, company or classification filter is given.
    ''' </summary>
    Public Function DtRelVeiculosListagemSimples(Filtros As stuREL_VEICULOS) As stuRELATORIO
        Dim dt As System.Data.DataTable
        Dim sql As New System.Text.StringBuilder()
        Dim filtro As New System.Text.StringBuilder()
        Dim Consultas As New Consultas(minhaSESSAO)
        Dim restricoesEmpresas As String
        Dim objEmpresas As New Empresas(minhaSESSAO, False, False)
        Dim objUsuarios As New Usuarios(minhaSESSAO)
        Dim logo As System.Drawing.Image = Nothing
        Dim juntar_pessoa As Boolean

        ' "Is Nothing = False" means a person was chosen. When the join happens, distinct is
        ' needed because the join returns one row per person-vehicle link, and a vehicle shared by
        ' two matching people would otherwise appear twice.
        If Filtros.PessoaID Is Nothing = False Or Filtros.ClassificacaoID > 0 Or Filtros.EmpresaID > 0 Then
            juntar_pessoa = True
        Else
            juntar_pessoa = False
        End If

        sql.Append("select")
        If juntar_pessoa Then sql.Append(" distinct")
        sql.Append(" v.placa, v.marca, v.modelo, v.cor")
        sql.Append(" from veiculos v")
        If juntar_pessoa Then
            sql.Append(", pessoas p, pessoas_veiculos pv")
            sql.Append(" where p.id = pv.pessoa_id and v.id = pv.veiculo_id and p.estado <> ")
            sql.Append(CInt(TipoEstadoPessoa.Desligado).ToString)
        End If

        If String.IsNullOrEmpty(Filtros.Placa) = False Then
            ' Without the person join the query has no WHERE yet, so the first vehicle filter has
            ' to open one; this is detected by searching the lowercased SQL text.
            If sql.ToString.ToLower.Contains("where") Then sql.Append(" and ") Else sql.Append(" where ")
            ' The plate matches by prefix ("ABC" becomes like 'ABC%'), while make, model and
            ' colour need exact equality. Doubling single quotes keeps the value inside the string
            ' literal.
            sql.Append("v.placa like '")
            sql.Append(Filtros.Placa.Replace("'", "''"))
            sql.Append("%'")
            filtro.Append(minhaSESSAO.TraduzPalavra("Placa", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.Placa)
            filtro.Append(". ")
        End If

        If String.IsNullOrEmpty(Filtros.Marca) = False Then
            If sql.ToString.ToLower.Contains("where") Then sql.Append(" and ") Else sql.Append(" where ")
            sql.Append("v.marca = '")
            sql.Append(Filtros.Marca.Replace("'", "''"))
            sql.Append("'")
            filtro.Append(minhaSESSAO.TraduzPalavra("Marca", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.Marca)
            filtro.Append(". ")
        End If

        If String.IsNullOrEmpty(Filtros.Modelo) = False Then
            If sql.ToString.ToLower.Contains("where") Then sql.Append(" and ") Else sql.Append(" where ")
            sql.Append("v.modelo = '")
            sql.Append(Filtros.Modelo.Replace("'", "''"))
            sql.Append("'")
            filtro.Append(minhaSESSAO.TraduzPalavra("Modelo", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.Modelo)
            filtro.Append(". ")
        End If

        If String.IsNullOrEmpty(Filtros.Cor) = False Then
            If sql.ToString.ToLower.Contains("where") Then sql.Append(" and ") Else sql.Append(" where ")
            sql.Append("v.cor = '")
            sql.Append(Filtros.Cor.Replace("'", "''"))
            sql.Append("'")
            filtro.Append(minhaSESSAO.TraduzPalavra("Cor", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.Cor)
            filtro.Append(". ")
        End If

        ' This appends " and " directly: any time this branch or the company/classification
        ' branches add a condition, juntar_pessoa is true, so the join has already written the
        ' WHERE.
        If Filtros.PessoaID Is Nothing = False Then
            sql.Append(" and p.id = ")
            sql.Append(Filtros.PessoaID.ToString)
            filtro.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.PessoaNome)
            filtro.Append(". ")
        End If

        If Filtros.EmpresaID > 0 Then
            sql.Append(" and p.empresa_id = ")
            sql.Append(Filtros.EmpresaID.ToString)
            filtro.Append(minhaSESSAO.TraduzPalavra("Empresa", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.EmpresaNome)
            filtro.Append(". ")
        ElseIf juntar_pessoa Then
            restricoesEmpresas = objUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If String.IsNullOrEmpty(restricoesEmpresas) = False Then
                sql.Append(" and p.empresa_id in ")
                sql.Append(restricoesEmpresas)
            End If
        End If

        If Filtros.ClassificacaoID > 0 Then
            sql.Append(" and p.classificacao_id = ")
            sql.Append(Filtros.ClassificacaoID.ToString)
            filtro.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.ClassificacaoNome)
            filtro.Append(". ")
        ElseIf juntar_pessoa Then
            restricoesEmpresas = objUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If String.IsNullOrEmpty(restricoesEmpresas) = False Then
                sql.Append(" and p.classificacao_id in ")
                sql.Append(restricoesEmpresas)
            End If
        End If

        sql.Append(" order by v.placa")
        dt = Consultas.RetornaTabela(sql.ToString(), 0, False)

        ' The selected columns carry no company, so the logo uses the filtered company, or company
        ' 1 when there is no company filter.
        If Filtros.EmpresaID = 0 Then Filtros.EmpresaID = 1
        logo = objEmpresas.RetornaLogo(Filtros.EmpresaID)

        Return New stuRELATORIO With {.DT = dt,
                                      .Subtitulo = filtro.ToString,
                                      .Logo = logo}
    End Function

    ''' <summary>
    ''' Always joins vehicles to people, companies and classifications, giving one row per
    ''' vehicle-owner pair so the report can group by either. A vehicle with no linked person who is
    ''' still connected does not appear.
    ''' </summary>
    Public Function DtRelVeiculosAgrupado(Filtros As stuREL_VEICULOS, TipoGrupo As Integer) As stuRELATORIO
        Dim dt As System.Data.DataTable
        Dim sql As New System.Text.StringBuilder()
        Dim filtro As New System.Text.StringBuilder()
        Dim Consultas As New Consultas(minhaSESSAO)
        Dim restricoesEmpresas As String
        Dim objUsuarios As New Usuarios(minhaSESSAO)
        Dim objEmpresas As New Empresas(minhaSESSAO, False, False)
        Dim empresaID As Integer

        sql.Append("select v.placa, v.marca, v.modelo, v.cor, p.id, p.nome, p.n_folha, e.nome as empresa, c.descricao as classificacao, p.empresa_id")
        sql.Append(" from veiculos v, pessoas p, empresas e, classificacoes c, pessoas_veiculos pv")
        ' These are implicit inner joins, so a person whose company or classification has no
        ' matching row is dropped as well.
        sql.Append(" where p.empresa_id = e.id and p.classificacao_id = c.id and pv.pessoa_id = p.id and pv.veiculo_id = v.id and p.estado <> ")
        sql.Append(CInt(TipoEstadoPessoa.Desligado).ToString)

        ' The WHERE clause always exists here, so every filter simply appends with " and ".
        If String.IsNullOrEmpty(Filtros.Placa) = False Then
            sql.Append(" and v.placa like '")
            sql.Append(Filtros.Placa.Replace("'", "''"))
            sql.Append("%'")
            filtro.Append(minhaSESSAO.TraduzPalavra("Placa", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.Placa)
            filtro.Append(". ")
        End If

        If String.IsNullOrEmpty(Filtros.Marca) = False Then
            sql.Append(" and v.marca = '")
            sql.Append(Filtros.Marca.Replace("'", "''"))
            sql.Append("'")
            filtro.Append(minhaSESSAO.TraduzPalavra("Marca", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.Marca)
            filtro.Append(". ")
        End If

        If String.IsNullOrEmpty(Filtros.Modelo) = False Then
            sql.Append(" and v.modelo = '")
            sql.Append(Filtros.Modelo.Replace("'", "''"))
            sql.Append("'")
            filtro.Append(minhaSESSAO.TraduzPalavra("Modelo", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.Modelo)
            filtro.Append(". ")
        End If

        If String.IsNullOrEmpty(Filtros.Cor) = False Then
            sql.Append(" and v.cor = '")
            sql.Append(Filtros.Cor.Replace("'", "''"))
            sql.Append("'")
            filtro.Append(minhaSESSAO.TraduzPalavra("Cor", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.Cor)
            filtro.Append(". ")
        End If

        If Filtros.PessoaID Is Nothing = False Then
            sql.Append(" and p.id = ")
            sql.Append(Filtros.PessoaID.ToString)
            filtro.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.PessoaNome)
            filtro.Append(". ")
        End If

        If Filtros.EmpresaID > 0 Then
            sql.Append(" and p.empresa_id = ")
            sql.Append(Filtros.EmpresaID.ToString)
            filtro.Append(minhaSESSAO.TraduzPalavra("Empresa", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.EmpresaNome)
            filtro.Append(". ")
        Else
            ' Here the restrictions apply whenever no explicit company or classification is given,
            ' since people are always joined.
            restricoesEmpresas = objUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If String.IsNullOrEmpty(restricoesEmpresas) = False Then
                sql.Append(" and p.empresa_id in ")
                sql.Append(restricoesEmpresas)
            End If
        End If

        If Filtros.ClassificacaoID > 0 Then
            sql.Append(" and p.classificacao_id = ")
            sql.Append(Filtros.ClassificacaoID.ToString)
            filtro.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            filtro.Append(": ")
            filtro.Append(Filtros.ClassificacaoNome)
            filtro.Append(". ")
        Else
            restricoesEmpresas = objUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If String.IsNullOrEmpty(restricoesEmpresas) = False Then
                sql.Append(" and p.classificacao_id in ")
                sql.Append(restricoesEmpresas)
            End If
        End If

        ' TipoGrupo 0 orders by plate first; any other value orders by person name first.
        If TipoGrupo = 0 Then
            sql.Append(" order by v.placa, p.nome")
        Else
            sql.Append(" order by p.nome, v.placa")
        End If

        dt = Consultas.RetornaTabela(sql.ToString(), 0, False)

        ' The logo takes the company of the first row in the chosen order, or company 1 when the
        ' result is empty.
        If dt.Rows.Count > 0 Then
            empresaID = CInt(dt.Rows(0)("empresa_id"))
        Else
            empresaID = 1
        End If

        Dim logo As System.Drawing.Image = Nothing
        logo = objEmpresas.RetornaLogo(empresaID)

        Return New stuRELATORIO With {.DT = dt, .Subtitulo = filtro.ToString(), .Logo = logo}
    End Function

    ''' <summary>
    ''' Returns receivables whose due date falls in the range, with the last payment date and the
    ''' total paid added to each row. Each positive id parameter adds one equality condition and a
    ''' subtitle phrase that shows the looked-up name rather than the id.
    ''' </summary>
    Public Function DtContasReceber(DataIni As DateTime, DataFim As DateTime, Optional PessoaID As Integer = 0, Optional EmpresaID As Integer = 0, Optional ClassificacaoID As Integer = 0,
                                    Optional TiposServicos As String = "", Optional TiposProdutos As String = "", Optional StatusConta As Integer = 0,
                                    Optional Filtro1ID As Integer = 0, Optional Filtro2ID As Integer = 0, Optional Filtro3ID As Integer = 0, Optional Filtro4ID As Integer = 0, Optional Filtro5ID As Integer = 0) As stuRELATORIO
        Dim ret As New stuRELATORIO
        Dim sql As New System.Text.StringBuilder()
        Dim filtro As New System.Text.StringBuilder()
        Dim Consultas As New Consultas(minhaSESSAO)
        Dim dt As System.Data.DataTable
        Dim objEmpresas As Empresas
        Dim logo As System.Drawing.Image = Nothing
        Dim objClassificacoes As Classificacoes
        Dim objFiltro1 As Galnelia.Comum.Filtro1
        Dim objFiltro2 As Galnelia.Comum.Filtro2
        Dim objFiltro3 As Galnelia.Comum.Filtro3
        Dim objFiltro4 As Galnelia.Comum.Filtro4
        Dim objFiltro5 As Galnelia.Comum.Filtro5
        Dim objPessoas As Pessoas
        Dim objUsuarios As New Usuarios(minhaSESSAO)
        Dim restricoesEmpresas As String

        objPessoas = New Pessoas(minhaSESSAO)
        objEmpresas = New Empresas(minhaSESSAO, False, False)

        objClassificacoes = New Classificacoes(minhaSESSAO)
        objFiltro1 = New Galnelia.Comum.Filtro1(minhaSESSAO)
        objFiltro2 = New Galnelia.Comum.Filtro2(minhaSESSAO)
        objFiltro3 = New Galnelia.Comum.Filtro3(minhaSESSAO)
        objFiltro4 = New Galnelia.Comum.Filtro4(minhaSESSAO)
        objFiltro5 = New Galnelia.Comum.Filtro5(minhaSESSAO)

        ' The left joins keep accounts that have only a service or only a product; the servico
        ' column takes the product description when produto_id is set and the service description
        ' otherwise.
        sql.Append("select cr.id, case when cr.produto_id is null then s.descricao else prod.descricao end as servico, ")
        sql.Append("cr.vencimento, cr.valor, cr.observacao, cr.quitado, p.empresa_id, prod.id as produto_id, s.id as servico_id, cr.numero_recibo ")
        sql.Append("from contas_receber cr left join servicos s on cr.servico_id = s.id left join produtos prod on prod.id = cr.produto_id, pessoas p ")
        sql.Append("where cr.pessoa_id = p.id")
        ' Both ends of the range are inclusive, and the DataSQL output is placed into the query
        ' text.
        sql.Append(" and cr.vencimento >= ")
        sql.Append(Consultas.DataSQL(DataIni))
        sql.Append(" and cr.vencimento <= ")
        sql.Append(Consultas.DataSQL(DataFim))
        filtro.Append(minhaSESSAO.TraduzPalavra("De", False, False))
        filtro.Append(" ")
        filtro.Append(DataIni.ToString("dd/MM/yyyy"))
        filtro.Append(" ")
        filtro.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        filtro.Append(" ")
        filtro.Append(DataFim.ToString("dd/MM/yyyy"))
        filtro.Append(". ")

        If PessoaID > 0 Then
            sql.Append(" and p.id = ")
            sql.Append(PessoaID.ToString)
            filtro.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            filtro.Append(": ")
            filtro.Append(objPessoas.RetornaNome(PessoaID))
            filtro.Append(". ")
        End If

        If EmpresaID > 0 Then
            sql.Append(" and p.empresa_id = ")
            sql.Append(EmpresaID.ToString)
            filtro.Append(minhaSESSAO.TraduzPalavra("Empresa", False, False))
            filtro.Append(": ")
            filtro.Append(objEmpresas.RetornaNome(EmpresaID))
            filtro.Append(". ")
        Else
            restricoesEmpresas = objUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If String.IsNullOrEmpty(restricoesEmpresas) = False Then
                sql.Append(" and p.empresa_id in ")
                sql.Append(restricoesEmpresas)
            End If
        End If

        If ClassificacaoID > 0 Then
            sql.Append(" and p.classificacao_id = ")
            sql.Append(ClassificacaoID.ToString)
            filtro.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            filtro.Append(": ")
            filtro.Append(objClassificacoes.RetornaDescricao(ClassificacaoID))
            filtro.Append(". ")
        Else
            restricoesEmpresas = objUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If String.IsNullOrEmpty(restricoesEmpresas) = False Then
                sql.Append(" and p.classificacao_id in ")
                sql.Append(restricoesEmpresas)
            End If
        End If

        ' ListaIdsSQL rebuilds the list from parsed integers. Filtering on s or prod columns also
        ' drops accounts where that left join found nothing, because a null column never passes an
        ' IN test.
        If String.IsNullOrEmpty(TiposServicos) = False Then
            sql.Append(" and s.tipo_servico_id in ")
            sql.Append(ListaIdsSQL(TiposServicos))
        End If

        If String.IsNullOrEmpty(TiposProdutos) = False Then
            sql.Append(" and prod.tipo_produto_id in ")
            sql.Append(ListaIdsSQL(TiposProdutos))
        End If

        ' Case 1 means unpaid and due today or later, case 2 means unpaid and due before today,
        ' and case 3 means paid whatever the date. "Today" is Now.Date on the machine running this
        ' code, so an unpaid account due today falls in 1 and one due yesterday falls in 2.
        If StatusConta > 0 Then
            filtro.Append(minhaSESSAO.TraduzPalavra("Somente", False, False))
            filtro.Append(" ")
            filtro.Append(minhaSESSAO.TraduzPalavra("Contas", False, False).ToLower)
            filtro.Append(" ")
            Select Case StatusConta
                Case 1
                    sql.Append(" and cr.quitado = ")
                    sql.Append(Consultas.BooleanSQL(False))
                    sql.Append(" and cr.vencimento >= ")
                    sql.Append(Consultas.DataSQL(Now.Date))
                    filtro.Append(minhaSESSAO.TraduzPalavra("A Vencer", False, False).ToLower)
                Case 2
                    sql.Append(" and cr.quitado = ")
                    sql.Append(Consultas.BooleanSQL(False))
                    sql.Append(" and cr.vencimento < ")
                    sql.Append(Consultas.DataSQL(Now().Date))
                    filtro.Append(minhaSESSAO.TraduzPalavra("Em Atraso", False, False).ToLower)
                Case 3
                    sql.Append(" and cr.quitado = ")
                    sql.Append(Consultas.BooleanSQL(True))
                    filtro.Append(minhaSESSAO.TraduzPalavra("Quitadas", False, False).ToLower)
            End Select
            filtro.Append(". ")
        End If

        ' The subtitle labels for the five filters come from the Nome_FiltroN configuration
        ' entries, so their wording follows the installation's settings.
        If Filtro1ID > 0 Then
            sql.Append(" and p.filtro1_id = ")
            sql.Append(Filtro1ID.ToString)
            filtro.Append(minhaSESSAO.LerConfig("Nome_Filtro1"))
            filtro.Append(": ")
            filtro.Append(objFiltro1.RetornaDescricao(Filtro1ID))
            filtro.Append(". ")
        End If

        If Filtro2ID > 0 Then
            sql.Append(" and p.filtro2_id = ")
            sql.Append(Filtro2ID.ToString)
            filtro.Append(minhaSESSAO.LerConfig("Nome_Filtro2"))
            filtro.Append(": ")
            filtro.Append(objFiltro2.RetornaDescricao(Filtro2ID))
            filtro.Append(". ")
        End If

        If Filtro3ID > 0 Then
            sql.Append(" and p.filtro3_id = ")
            sql.Append(Filtro3ID.ToString)
            filtro.Append(minhaSESSAO.LerConfig("Nome_Filtro3"))
            filtro.Append(": ")
            filtro.Append(objFiltro3.RetornaDescricao(Filtro3ID))
            filtro.Append(". ")
        End If

        If Filtro4ID > 0 Then
            sql.Append(" and p.filtro4_id = ")
            sql.Append(Filtro4ID.ToString)
            filtro.Append(minhaSESSAO.LerConfig("Nome_Filtro4"))
            filtro.Append(": ")
            filtro.Append(objFiltro4.RetornaDescricao(Filtro4ID))
            filtro.Append(". ")
        End If

        If Filtro5ID > 0 Then
            sql.Append(" and p.filtro5_id = ")
            sql.Append(Filtro5ID.ToString)
            filtro.Append(minhaSESSAO.LerConfig("Nome_Filtro5"))
            filtro.Append(": ")
            filtro.Append(objFiltro5.RetornaDescricao(Filtro5ID))
            filtro.Append(". ")
        End If

        ' Rows are ordered by person and then by due date; the loop below fills columns in place
        ' and keeps that order.
        sql.Append(" order by p.nome, cr.vencimento")

        dt = Consultas.RetornaTabela(sql.ToString(), 0, False)
        ' These columns are added after the query so the per-account loop can fill them.
        dt.Columns.Add("data_pago", GetType(DateTime))
        dt.Columns.Add("valor_pago", GetType(Double))

        ' Runs one extra query per account. An aggregate without GROUP BY returns exactly one row,
        ' so Rows(0) always exists; an account with no payments gets NULL in both columns, which
        ' is stored as DBNull.
        For Each dr As System.Data.DataRow In dt.Rows
            Using dt_pagto As System.Data.DataTable = Consultas.RetornaTabela("select max(pagto_data) as data_pago, sum(pagto_valor) as valor_pago from contas_receber_pagtos where conta_receber_id = " & dr("id").ToString(), 0, False)
                dr("data_pago") = dt_pagto.Rows(0)("data_pago")
                dr("valor_pago") = dt_pagto.Rows(0)("valor_pago")
            End Using
        Next

        ' This has to run before empresa_id is removed: the logo uses the filtered company,
        ' otherwise the first row's company, otherwise company 1. The column is then dropped so it
        ' does not reach the report.
        If EmpresaID = 0 Then
            If dt.Rows.Count > 0 Then
                EmpresaID = CInt(dt.Rows(0)("empresa_id"))
            Else
                EmpresaID = 1
            End If
        End If
        dt.Columns.Remove("empresa_id")

        ret.DT = dt
        ret.Subtitulo = filtro.ToString()
        ret.Logo = objEmpresas.RetornaLogo(EmpresaID)

        Return ret
    End Function

    ''' <summary>
    ''' Accepts comma-separated ids, optionally wrapped in parentheses and each optionally in single
    ''' quotes, and returns a parenthesised list of plain integers. Example: " ('3', 7) " becomes
    ''' "(3,7)". A part that does not parse as an integer throws ArgumentException before any query
    ''' is built; that includes an empty part, such as the middle of "3,,7" or the content of "()".
    ''' </summary>
    Private Shared Function ListaIdsSQL(Lista As String) As String
        Dim itens As New System.Collections.Generic.List(Of String)
        For Each parte As String In Lista.Trim().TrimStart("("c).TrimEnd(")"c).Split(","c)
            Dim valor As Long
            ' NumberStyles.Integer allows surrounding whitespace and a leading sign, and the
            ' invariant culture keeps parsing and output independent of the session's culture.
            If Not Long.TryParse(parte.Trim().Trim("'"c), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, valor) Then
                Throw New ArgumentException("Lista de identificadores inválida.")
            End If
            itens.Add(valor.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return "(" & String.Join(",", itens) & ")"
    End Function

End Class
