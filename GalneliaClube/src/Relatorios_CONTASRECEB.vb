' Builds the receivables report summarised per product. One SQL string joins produtos to a derived
' table that groups contas_receber by produto_id, and that derived table joins per-account payment
' totals from contas_receber_pagtos. Two builders grow side by side: Filtro collects the WHERE
' conditions of the derived table, each starting with " and ", while SB collects the translated
' subtitle that describes the active filters. The query result, the subtitle and a company logo
' are returned together in a stuRELATORIO.
Imports Galnelia.Comum

Partial Public Class Relatorios

    ''' <summary>
    ''' Returns one row per product with its account count, summed valor, settled count and summed
    ''' payments; any ID parameter at 0 or below leaves its filter out, and the Nome parameters only
    ''' feed the subtitle text.
    ''' </summary>
    Function DtRelContasReceberProdutoResumido(ByVal DataIni As Date,
       ByVal DataFim As Date, ByVal PessoaID As Integer, ByVal PessoaNome As String,
       ByVal ProdutoID As Integer, ByVal ProdutoNome As String, ByVal ClassificacaoID As Integer,
       ByVal ClassificacaoNome As String, ByVal TipoProdutoID As Integer, ByVal TipoProdutoNome As String,
       ByVal TipoPagamentoID As Integer, ByVal TipoPagamentoNome As String, ByVal Status As Integer,
       ByVal TipoData As Integer, ByVal UsuarioID As Integer, ByVal UsuarioPagamento As Boolean,
       ByVal Ordem As TipoOrdenacaoContasReceber, ByVal Decrescente As Boolean, ByVal PessoasDesligadas As Boolean) As stuRELATORIO

        Dim dt As stuRELATORIO
        dt = New stuRELATORIO

        Dim Sql As New System.Text.StringBuilder
        Dim Consultas As Comum.Consultas
        Dim tb1 As DataTable
        Dim Empresa As Empresas
        Dim objUsuarios As Comum.Usuarios

        ' Every Filtro piece starts with " and " so that the first one can be cut off when the
        ' WHERE is written; SB holds the human-readable subtitle.
        Dim Filtro As New System.Text.StringBuilder
        Dim SB As New System.Text.StringBuilder
        Dim restricoes As String

        Consultas = New Comum.Consultas(minhaSESSAO)
        SB = New System.Text.StringBuilder
        Empresa = New Empresas(minhaSESSAO, False, False)
        objUsuarios = New Comum.Usuarios(minhaSESSAO)

        Sql.Append("select pr.descricao as produto, totais.quantidade, totais.valor, totais.quitados, totais.pagto_valor ")
        Sql.Append("from produtos pr ")
        Sql.Append("inner join (select cr.produto_id, count(cr.id) as quantidade, sum(cr.valor) as valor, sum(case when cr.quitado = ")
        ' Each settled account counts 1, so quitados is the number of settled accounts in the
        ' product group.
        Sql.Append(Consultas.BooleanSQL(True))
        Sql.Append(" then 1 else 0 end) as quitados, sum(crp.pagto_valor) as pagto_valor ")
        Sql.Append("from contas_receber cr ")

        ' An inner join drops accounts with no payment matching the subquery, which these reports
        ' need when driven by payment type, payment date or paying user; otherwise a left join
        ' keeps unpaid accounts, whose null payment values sum ignores.
        If TipoPagamentoID > 0 Or TipoData = CInt(TpData.pagto_data) Or
           (UsuarioID > 0 And UsuarioPagamento) Then
            Sql.Append(" inner join ")
        Else
            Sql.Append(" left join ")
        End If

        ' Payments are collapsed to one row per account (latest date, summed value) so the join
        ' cannot repeat an account's valor once per payment.
        Sql.Append(" (select max(crp.pagto_data) as pagto_data, sum(crp.pagto_valor) as pagto_valor, conta_receber_id ")
        Sql.Append("from contas_receber_pagtos crp WHERE ")

        ' The user condition ends in " and " because one of the two date branches below always
        ' follows, so this WHERE is never left dangling.
        If UsuarioID > 0 And UsuarioPagamento Then
            Sql.Append(" crp.alteracao_usu_id = ")
            Sql.Append(UsuarioID.ToString)
            Sql.Append(" and ")
        End If

        ' With due-date reporting the payments kept are those of accounts due in the range,
        ' whatever their payment date; any other TipoData filters payments by pagto_data.
        If TipoData = CInt(TpData.vencimento_conta) Then
            Sql.Append(" crp.conta_receber_id in ( ")
            Sql.Append(" SELECT i.id FROM contas_receber i WHERE  ")
            Sql.Append(" i.vencimento >= ")
            Sql.Append(Consultas.DataSQL(DataIni))
            Sql.Append(" and i.vencimento <= ")
            Sql.Append(Consultas.DataSQL(DataFim))
            Sql.Append(" ) ")
        Else
            Sql.Append(" crp.pagto_data >= ")
            Sql.Append(Consultas.DataSQL(DataIni))
            Sql.Append(" and crp.pagto_data <= ")
            Sql.Append(Consultas.DataSQL(DataFim))
        End If

        If TipoPagamentoID > 0 Then
            Sql.Append(" AND crp.pagto_tipo = ")
            ' The payment type ID is shifted down by one so that 0 can mean all types: an ID of 3
            ' filters pagto_tipo = 2.
            Sql.Append((TipoPagamentoID - 1).ToString)
        End If

        Sql.Append(" group by conta_receber_id) crp on crp.conta_receber_id = cr.id ")

        Sql.Append("inner join pessoas p on cr.pessoa_id = p.id ")

        ' Only due-date reporting limits cr by date directly; with other date types the range
        ' reaches the accounts only through the payment join.
        If TipoData = CInt(TpData.vencimento_conta) Then
            Filtro.Append(" and cr.vencimento >= ")
            Filtro.Append(Consultas.DataSQL(DataIni))
            Filtro.Append(" and cr.vencimento <= ")
            Filtro.Append(Consultas.DataSQL(DataFim))
            SB.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
        Else
            SB.Append(minhaSESSAO.TraduzPalavra("Pagamento", False, False))
        End If

        SB.Append(" ")
        SB.Append(minhaSESSAO.TraduzPalavra("De", False, False).ToLower)
        SB.Append(" ")
        SB.Append(DataIni.ToString("dd/MM/yyyy"))
        SB.Append(" ")
        SB.Append(minhaSESSAO.TraduzPalavra("até", False, False).ToLower)
        SB.Append(" ")
        SB.Append(DataFim.ToString("dd/MM/yyyy"))
        SB.Append(". ")

        If PessoaID > 0 Then
            Filtro.Append(" and p.id = ")
            Filtro.Append(PessoaID.ToString)
            SB.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False))
            SB.Append(": ")
            SB.Append(PessoaNome)
            SB.Append(". ")
        End If

        If ProdutoID > 0 Then
            Filtro.Append(" and cr.produto_id = ")
            Filtro.Append(ProdutoID.ToString)
            SB.Append(minhaSESSAO.TraduzPalavra("Produto", False, False))
            SB.Append(": ")
            SB.Append(ProdutoNome)
            SB.Append(". ")
        End If

        If ClassificacaoID > 0 Then
            Filtro.Append(" and p.classificacao_id = ")
            Filtro.Append(ClassificacaoID.ToString)
            SB.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False))
            SB.Append(": ")
            SB.Append(ClassificacaoNome)
            SB.Append(". ")
        Else
            ' Without an explicit classification the current user's classification restrictions
            ' apply; the returned text is appended right after "in", so it must already be a
            ' parenthesised list.
            restricoes = objUsuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If restricoes.Length > 0 Then
                Filtro.Append(" and p.classificacao_id in ")
                Filtro.Append(restricoes)
            End If
        End If

        If TipoProdutoID > 0 Then
            Filtro.Append(" and cr.produto_id in (select id from produtos where tipo_produto_id = ")
            Filtro.Append(TipoProdutoID.ToString)
            Filtro.Append(") ")
            SB.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False))
            SB.Append(": ")
            SB.Append(TipoProdutoNome)
            SB.Append(". ")
        End If

        If TipoPagamentoID > 0 Then
            SB.Append(minhaSESSAO.TraduzPalavra("Tipo de Pagamento", False, False))
            SB.Append(": ")
            SB.Append(TipoPagamentoNome)
            SB.Append(". ")
        End If

        ' With UsuarioPagamento set, the user filter already sits on the payments subquery;
        ' otherwise it restricts the user recorded on the account itself.
        If UsuarioID > 0 And Not UsuarioPagamento Then
            Filtro.Append(" and cr.alteracao_usu_id = ")
            Filtro.Append(UsuarioID.ToString)
        End If

        If UsuarioID > 0 Then
            If UsuarioPagamento Then
                SB.Append(minhaSESSAO.TraduzPalavra("Pagamentos", False, False))
                SB.Append(" ")
            End If

            SB.Append(minhaSESSAO.TraduzPalavra("Usuário", False, False))
            SB.Append(": ")
            SB.Append(New Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
            SB.Append(". ")
        End If

        ' Company restrictions of the current user are applied whatever other filters were chosen.
        restricoes = objUsuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricoes.Length > 0 Then
            Filtro.Append(" and p.empresa_id in ")
            Filtro.Append(restricoes)
        End If

        If Status > 0 Then
            Filtro.Append(" and cr.quitado = ")
            SB.Append(minhaSESSAO.TraduzPalavra("Status", False, False))
            SB.Append(": ")

            ' Status 1 keeps settled accounts and 2 keeps unsettled ones.
            If Status = 1 Then
                Filtro.Append(Consultas.BooleanSQL(True))
                SB.Append(minhaSESSAO.TraduzPalavra("Quitados", False, False))
            ElseIf Status = 2 Then
                Filtro.Append(Consultas.BooleanSQL(False))
                SB.Append(minhaSESSAO.TraduzPalavra("A Quitar", False, False))
            End If

            SB.Append(". ")
        End If

        ' Unless PessoasDesligadas is set, people in the DESLIGADO state are left out.
        If PessoasDesligadas = False Then
            Filtro.Append(" AND p.estado <> ")
            Filtro.Append(CInt(TpSitPessoa.DESLIGADO))
        End If

        If Filtro.Length > 0 Then
            ' Substring(5) removes the five characters of the first leading " and ", e.g. " and
            ' p.id = 4 and ..." becomes "p.id = 4 and ...".
            Sql.Append(" WHERE " & Filtro.ToString.Substring(5))
        End If

        ' The WHERE sits inside the derived table, so every filter acts before grouping by
        ' product, and products without matching accounts fall out through the inner join.
        Sql.Append(" group by cr.produto_id) totais on totais.produto_id = pr.id ")

        Sql.Append("order by pr.descricao")

        tb1 = Consultas.RetornaTabela(Sql.ToString, 0, False)

        dt.DT = tb1
        dt.Subtitulo = SB.ToString

        ' The logo is taken from company 1 in every case.
        dt.Logo = Empresa.RetornaLogo(1)

        Return dt
    End Function

End Class
