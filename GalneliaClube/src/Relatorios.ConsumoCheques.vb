' These functions feed report screens with product, stock-movement, consumption, price-list and
' cheque data. Each one builds a SQL query and a readable subtitle side by side, appending to both
' for every active filter so the subtitle lists exactly the conditions applied. It then runs the
' query through Consultas.RetornaTabela and returns the table, the subtitle and the company logo
' in a stuRELATORIO. Numeric ids of zero or less, doubles equal to Double.MinValue and dates equal
' to Nothing mean "no filter". The stock-flow report also queries each product's balance before
' the period and inserts an opening-balance row ahead of that product's movements.
Option Strict Off
Imports System.Text

Partial Public Class Relatorios

    ''' <summary>
    ''' Returns every stock movement in the date range for products that pass the filters, each
    ''' product's movements preceded by an opening-balance row; products with no movement in the
    ''' range do not appear at all.
    ''' </summary>
    Public Function DtRelConsumoFluxoEstoque(ByVal Filtros As stuFILTROS_CONSUMO) As stuRELATORIO

        Dim oConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim DT, DT_EstoqueInicial As DataTable
        Dim Sql As New System.Text.StringBuilder
        Dim oEmpresa As New Empresas(minhaSESSAO, False, False)
        Dim imgLogo As System.Drawing.Image
        Dim Str As New StringBuilder
        Dim ProdutoID As Integer = 0
        Dim Estoque As Double
        ' Each entry pairs a prepared opening row with the index of its product's first movement;
        ' insertion waits until after the scan so the loop's indices stay valid while it runs.
        Dim lRowsEstoqueInicial As New List(Of Object())
        Dim i As Integer
        Dim EstoqueInicialRow As DataRow

        ' Products, types and movements are joined through the where clause, so every result row
        ' is one movement carrying its product's columns.
        Sql.Append("select p.id, p.codigo, p.descricao, t.descricao as tipo, p.qt_minimo, p.qt_disponivel, ")
        Sql.Append("c.data, c.hora, c.obs, c.quantidade ")
        Sql.Append("from produtos p, produtos_tipos t, produtos_estoque c ")
        Sql.Append("where p.tipo_produto_id = t.id and c.produto_id = p.id")

        Sql.Append(" and c.data >= ")
        ' Both date bounds are inclusive; DataSQL renders the dates for the SQL text while the
        ' subtitle shows them as dd/MM/yyyy.
        Sql.Append(oConsultas.DataSQL(Filtros.FluxoEstoqueDataIni))
        Sql.Append(" and c.data <= ")
        Sql.Append(oConsultas.DataSQL(Filtros.FluxoEstoqueDataFim))
        Str.Append(minhaSESSAO.TraduzPalavra("De"))
        Str.Append(" ")
        Str.Append(Filtros.FluxoEstoqueDataIni.ToString("dd/MM/yyyy"))
        Str.Append(" ")
        Str.Append(minhaSESSAO.TraduzPalavra("até").ToLower)
        Str.Append(" ")
        Str.Append(Filtros.FluxoEstoqueDataFim.ToString("dd/MM/yyyy"))
        Str.Append(". ")

        ' The user filter applies only to a positive id, and the subtitle shows the name passed in
        ' the filters rather than one read from the database.
        If Filtros.FluxoEstoqueUsuarioCriacaoID > 0 Then
            Sql.Append(" and c.criacao_usu_id = ")
            Sql.Append(Filtros.FluxoEstoqueUsuarioCriacaoID.ToString)

            Str.Append(minhaSESSAO.TraduzPalavra("Usuário") & ": ")
            Str.Append(Filtros.FluxoEstoqueUsuarioCriacaoNome)
            Str.Append(". ")
        End If

        ' Double.MinValue marks an unset stock filter; the operator chosen below decides which
        ' comparison both the SQL and the subtitle show.
        If Filtros.Estoque > Double.MinValue Then
            Sql.Append(" and p.qt_disponivel")
            Str.Append(minhaSESSAO.TraduzPalavra("Estoque"))

            Select Case Filtros.EstoqueOperador
                Case ConsumoTipoOperador.Igual
                    Sql.Append(" = ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("igual à").ToLower)
                    Str.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Sql.Append(" <= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("menor ou igual à").ToLower)
                    Str.Append(" ")

                Case ConsumoTipoOperador.MaiorIgual
                    Sql.Append(" >= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("maior ou igual à").ToLower)
                    Str.Append(" ")
            End Select

            ' The number reaches the SQL through ValorSQL and the subtitle through
            ' AcertaSeparador, so each text formats it separately from the same value.
            Sql.Append(oConsultas.ValorSQL(Filtros.Estoque.ToString))
            Str.Append(Galnelia.Comum.AcertaSeparador(Filtros.Estoque))
            Str.Append(". ")
        End If

        ' The price filter compares the sale price, p.valor_venda, using the same sentinel and
        ' operator choice as the stock filter.
        If Filtros.Preco > Double.MinValue Then

            Sql.Append(" and p.valor_venda")
            Str.Append(minhaSESSAO.TraduzPalavra("Preço"))

            Select Case Filtros.PrecoOperador
                Case ConsumoTipoOperador.Igual
                    Sql.Append(" = ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("igual à").ToLower)
                    Str.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Sql.Append(" <= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("menor ou igual à").ToLower)
                    Str.Append(" ")

                Case ConsumoTipoOperador.MaiorIgual
                    Sql.Append(" >= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("maior ou igual à").ToLower)
                    Str.Append(" ")
            End Select

            Sql.Append(oConsultas.ValorSQL(Filtros.Preco.ToString))
            Str.Append(Galnelia.Comum.AcertaSeparador(Filtros.Preco))
            Str.Append(". ")
        End If

        If Filtros.ProdutoID > 0 Then

            Sql.Append(" and p.id = ")
            Sql.Append(Filtros.ProdutoID.ToString)

            Str.Append(minhaSESSAO.TraduzPalavra("Produto", True))
            Str.Append(": ")
            Str.Append(Filtros.ProdutoNome)
            Str.Append(". ")
        End If

        If Filtros.TipoProdutoID > 0 Then

            Sql.Append(" and t.id = ")
            Sql.Append(Filtros.TipoProdutoID.ToString)

            Str.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", True))
            Str.Append(": ")
            Str.Append(Filtros.TipoProdutoNome)
            Str.Append(". ")
        End If

        ' The comparison is strict: with qt_minimo 10, a product holding 10 is left out and one
        ' holding 9 is kept.
        If Filtros.SomenteProdutosParaReposicao Then
            Sql.Append(" and p.qt_disponivel < p.qt_minimo")

            Str.Append(minhaSESSAO.TraduzPalavra("Somente produtos para reposição"))
            Str.Append(". ")
        End If

        ' p.id follows the chosen column so that two products sharing a code or description cannot
        ' interleave their movements.
        Select Case Filtros.Ordenacao
            Case ConsumoTipoOrdem.Codigo

                Sql.Append(" order by p.codigo, p.id")
            Case ConsumoTipoOrdem.Descricao

                Sql.Append(" order by p.descricao, p.id")
        End Select

        ' Appended after either ordering so each product's movements run in date, then time,
        ' order.
        Sql.Append(", c.data, c.hora")

        DT = oConsultas.RetornaTabela(Sql.ToString)

        ' The opening rows set data and hora to DBNull; clearing AllowDBNull first keeps those
        ' assignments from being rejected by columns loaded as non-null.
        DT.Columns("data").AllowDBNull = True
        DT.Columns("hora").AllowDBNull = True

        ' Assumes all rows of one product are adjacent, so a change of id marks the product's
        ' first movement. The order by product column, then p.id, then c.data, c.hora is what keeps
        ' them together.
        For i = 0 To DT.Rows.Count - 1
            ' ProdutoID starts at 0, so the first row counts as a new product for any nonzero id;
            ' each later change of id marks the next product's first movement.
            If CInt(DT.Rows(i)("id")) <> ProdutoID Then

                ' Option Strict Off lets the Object cell value be assigned to the Integer without
                ' an explicit conversion.
                ProdutoID = DT.Rows(i)("id")

                ' The main query has already run, so the builder is cleared and reused for each
                ' product's balance query.
                Sql.Length = 0
                ' The opening balance is the signed sum of all the product's movements dated
                ' before the start date, taking no notice of the user, price or stock filters;
                ' earlier movements of +50 and -20 give an opening balance of 30.
                Sql.Append("select sum(quantidade) as estoque_inicial from produtos_estoque where produto_id = ")
                Sql.Append(ProdutoID.ToString)
                Sql.Append(" and data < ")
                Sql.Append(oConsultas.DataSQL(Filtros.FluxoEstoqueDataIni))

                DT_EstoqueInicial = oConsultas.RetornaTabela(Sql.ToString)
                Try

                    ' SUM over no rows yields one row holding NULL, so a product with no earlier
                    ' movements opens at 0.
                    If DT_EstoqueInicial.Rows(0)("estoque_inicial") Is DBNull.Value Then
                        Estoque = 0
                    Else
                        Estoque = DT_EstoqueInicial.Rows(0)("estoque_inicial")
                    End If

                    ' NewRow gives a detached row with DT's schema; copying ItemArray brings over
                    ' the product columns from its first movement before the movement-specific
                    ' fields are overwritten.
                    EstoqueInicialRow = DT.NewRow
                    EstoqueInicialRow.ItemArray = DT.Rows(i).ItemArray
                    EstoqueInicialRow("data") = DBNull.Value
                    EstoqueInicialRow("hora") = DBNull.Value
                    ' The translated label goes into the observation column, which is what marks
                    ' this row as the opening balance in the report.
                    EstoqueInicialRow("obs") = minhaSESSAO.TraduzPalavra("Estoque Inicial")
                    EstoqueInicialRow("quantidade") = Estoque

                    ' i is the position of this product's first movement in the unmodified table,
                    ' which is where the opening row must land.
                    lRowsEstoqueInicial.Add(New Object() {EstoqueInicialRow, i})
                Finally

                    ' The per-product table is disposed even when reading its first row throws,
                    ' and the exception still propagates to the caller.
                    If DT_EstoqueInicial IsNot Nothing Then
                        DT_EstoqueInicial.Dispose()
                    End If
                End Try
            End If
        Next

        ' Walking backwards keeps the saved indices correct: with first movements at 0 and 3,
        ' inserting at 3 and then at 0 leaves the opening rows at 0 and 4, each just before its
        ' product, whereas inserting at 0 first would push the second product's start to 4 and put
        ' its opening row inside the first product's block.
        For i = lRowsEstoqueInicial.Count - 1 To 0 Step -1
            ' The pair is stored as Object(), so the DataRow and the index are taken back out
            ' through late binding under Option Strict Off.
            DT.Rows.InsertAt(lRowsEstoqueInicial(i)(0), lRowsEstoqueInicial(i)(1))
        Next


        ' The logo is requested with argument 1, the same call every report in this class makes.
        imgLogo = oEmpresa.RetornaLogo(1)

        ' Retono dos dados
        DtRelConsumoFluxoEstoque.DT = DT
        ' The fields are set on the function's implicit return value, and since no Return follows,
        ' that value is what the caller receives.
        DtRelConsumoFluxoEstoque.Subtitulo = Str.ToString
        DtRelConsumoFluxoEstoque.Logo = imgLogo
    End Function

    ''' <summary>
    ''' Returns one row per product with its minimum and available stock, with no movement data and
    ''' no date filter; the filters behave as in the stock-flow report.
    ''' </summary>
    Public Function DtRelConsumoEstoque(ByVal Filtros As stuFILTROS_CONSUMO) As stuRELATORIO

        Dim oConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim DT As DataTable
        Dim Sql As New System.Text.StringBuilder
        Dim oEmpresa As New Empresas(minhaSESSAO, False, False)
        Dim imgLogo As System.Drawing.Image
        Dim Str As New StringBuilder

        ' Without a join to movements, every product matching the filters appears once, whatever
        ' its movement history.
        Sql.Append("select p.codigo, p.descricao, t.descricao as tipo, p.qt_minimo, p.qt_disponivel ")
        Sql.Append("from produtos p, produtos_tipos t ")
        Sql.Append("where p.tipo_produto_id = t.id")

        If Filtros.Estoque > Double.MinValue Then
            Sql.Append(" and p.qt_disponivel")
            Str.Append(minhaSESSAO.TraduzPalavra("Estoque"))

            Select Case Filtros.EstoqueOperador
                Case ConsumoTipoOperador.Igual
                    Sql.Append(" = ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("igual à").ToLower)
                    Str.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Sql.Append(" <= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("menor ou igual à").ToLower)
                    Str.Append(" ")
                Case ConsumoTipoOperador.MaiorIgual
                    Sql.Append(" >= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("maior ou igual à").ToLower)
                    Str.Append(" ")
            End Select

            Sql.Append(oConsultas.ValorSQL(Filtros.Estoque.ToString))
            Str.Append(Galnelia.Comum.AcertaSeparador(Filtros.Estoque))
            Str.Append(". ")
        End If

        If Filtros.Preco > Double.MinValue Then
            Sql.Append(" and p.valor_venda")
            Str.Append(minhaSESSAO.TraduzPalavra("Preço"))

            Select Case Filtros.PrecoOperador
                Case ConsumoTipoOperador.Igual
                    Sql.Append(" = ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("igual à").ToLower)
                    Str.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Sql.Append(" <= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("menor ou igual à").ToLower)
                    Str.Append(" ")
                Case ConsumoTipoOperador.MaiorIgual
                    Sql.Append(" >= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("maior ou igual à").ToLower)
                    Str.Append(" ")
            End Select

            Sql.Append(oConsultas.ValorSQL(Filtros.Preco.ToString))
            Str.Append(Galnelia.Comum.AcertaSeparador(Filtros.Preco))
            Str.Append(". ")
        End If

        If Filtros.ProdutoID > 0 Then
            Sql.Append(" and p.id = ")
            Sql.Append(Filtros.ProdutoID.ToString)

            Str.Append(minhaSESSAO.TraduzPalavra("Produto", True))
            Str.Append(":")
            Str.Append(Filtros.ProdutoNome)
            Str.Append(". ")
        End If

        If Filtros.TipoProdutoID > 0 Then
            Sql.Append(" and t.id = ")
            Sql.Append(Filtros.TipoProdutoID.ToString)

            Str.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", True))
            Str.Append(":")
            Str.Append(Filtros.TipoProdutoNome)
            Str.Append(". ")
        End If

        ' Products whose available stock is strictly below their minimum are the only ones kept
        ' when this flag is set.
        If Filtros.SomenteProdutosParaReposicao Then
            Sql.Append(" and p.qt_disponivel < p.qt_minimo")

            Str.Append(minhaSESSAO.TraduzPalavra("Somente produtos para reposição"))
            Str.Append(". ")
        End If

        ' The ordering has no tiebreaker here, since each product already appears only once.
        Select Case Filtros.Ordenacao
            Case ConsumoTipoOrdem.Codigo

                Sql.Append(" order by p.codigo")
            Case ConsumoTipoOrdem.Descricao

                Sql.Append(" order by p.descricao")
        End Select

        DT = oConsultas.RetornaTabela(Sql.ToString)

        imgLogo = oEmpresa.RetornaLogo(1)

        ' Retono dos dados
        DtRelConsumoEstoque.DT = DT
        DtRelConsumoEstoque.Subtitulo = Str.ToString
        DtRelConsumoEstoque.Logo = imgLogo
    End Function

    ''' <summary>
    ''' Lists the movements tied to a person within a date range and optional time window, created
    ''' by one user, with the absolute quantity and a line total.
    ''' </summary>
    Public Function DtRelConsumoRelacaoConsumo(ByVal DataIni As Date, ByVal DataFim As Date, ByVal HoraIni As String, ByVal HoraFim As String, ByVal UsuarioID As Integer) As stuRELATORIO

        Dim oConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim DT As DataTable
        Dim Sql As New System.Text.StringBuilder
        Dim oEmpresa As New Empresas(minhaSESSAO, False, False)
        Dim imgLogo As System.Drawing.Image
        Dim Str As New StringBuilder

        Sql.Append("select c.data, c.hora, c.quantidade, c.valor_unitario, ")
        Sql.Append("p.codigo, p.descricao, t.descricao as tipo ")
        Sql.Append("from produtos_estoque c, produtos p, produtos_tipos t ")
        ' The pessoa_id check keeps only movements linked to a person, leaving out stock entries
        ' and adjustments made without one.
        Sql.Append("where p.tipo_produto_id = t.id and c.produto_id = p.id and c.pessoa_id is not null")
        Sql.Append(" and c.data >= ")
        Sql.Append(oConsultas.DataSQL(DataIni))
        Sql.Append(" and c.data <= ")
        Sql.Append(oConsultas.DataSQL(DataFim))

        Str.Append(minhaSESSAO.TraduzPalavra("De"))
        Str.Append(" ")
        Str.Append(DataIni.ToString("dd/MM/yyyy"))
        Str.Append(" ")
        Str.Append(minhaSESSAO.TraduzPalavra("até").ToLower)
        Str.Append(" ")
        Str.Append(DataFim.ToString("dd/MM/yyyy"))
        Str.Append(". ")

        ' Acerta filtro Dia, Inicio e Fim
        If IsDate(HoraIni) And IsDate(HoraFim) Then
            ' Reached only when both HoraIni and HoraFim pass IsDate; if either is blank or
            ' unparsable, the time window is dropped and only the date range applies. The times go
            ' into the SQL as quoted text compared against c.hora.
            Sql.Append(" and c.hora >= '")
            Sql.Append(HoraIni)
            Sql.Append("'")
            Sql.Append(" and c.hora <= '")
            Sql.Append(HoraFim)
            Sql.Append("'")

            Str.Append(minhaSESSAO.TraduzPalavra("Das"))
            Str.Append(" ")
            Str.Append(HoraIni)
            Str.Append(" ")
            Str.Append(minhaSESSAO.TraduzPalavra("às").ToLower)
            Str.Append(" ")
            Str.Append(HoraFim)
            Str.Append(". ")
        End If

        ' Unlike the other filters, the user condition is added unconditionally, so a UsuarioID of
        ' 0 matches only movements whose criacao_usu_id is 0.
        Sql.Append(" and c.criacao_usu_id = ")
        Sql.Append(UsuarioID.ToString)

        Str.Append(minhaSESSAO.TraduzPalavra("Usuário") & ": ")
        ' The user's name for the subtitle is read through Usuarios.RetornaNome rather than passed
        ' in by the caller.
        Str.Append(New Galnelia.Comum.Usuarios(minhaSESSAO).RetornaNome(UsuarioID))
        Str.Append(". ")

        ' The columns are unqualified here; data and hora resolve to the movement table's columns,
        ' giving chronological order.
        Sql.Append(" order by data, hora")

        DT = oConsultas.RetornaTabela(Sql.ToString)

        'adicionada coluna total
        DT.Columns.Add("total", GetType(Double))

        ' The column is made writable because the loop below overwrites its values, and writing to
        ' a read-only column would throw.
        DT.Columns("quantidade").ReadOnly = False

        Dim itemRow As DataRow
        For Each itemRow In DT.Rows
            ' Movements are signed, so Abs turns a consumption into a positive amount; a movement
            ' of -3 at a unit price of 2.50 becomes quantity 3 with a total of 7.5.
            itemRow("quantidade") = System.Math.Abs(CDbl(itemRow("quantidade")))
            ' The total uses the value just made absolute, so it is never negative as long as the
            ' unit price is not.
            itemRow("total") = CDbl(itemRow("quantidade")) * CDbl(itemRow("valor_unitario"))
        Next

        imgLogo = oEmpresa.RetornaLogo(1)

        ' Retono dos dados
        DtRelConsumoRelacaoConsumo.DT = DT
        DtRelConsumoRelacaoConsumo.Subtitulo = Str.ToString
        DtRelConsumoRelacaoConsumo.Logo = imgLogo
    End Function

    ''' <summary>
    ''' Returns code, description, type and sale price for the products that pass the same stock,
    ''' price, product, type and restock filters as the stock report.
    ''' </summary>
    Public Function DtRelConsumoListaPrecos(ByVal Filtros As stuFILTROS_CONSUMO) As stuRELATORIO

        Dim oConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim DT As DataTable
        Dim Sql As New System.Text.StringBuilder
        Dim oEmpresa As New Empresas(minhaSESSAO, False, False)
        Dim imgLogo As System.Drawing.Image
        Dim Str As New StringBuilder

        ' Only p.valor_venda is selected from the price data, yet the stock filter below can still
        ' restrict rows by available quantity.
        Sql.Append("select p.codigo, p.descricao, t.descricao as tipo, p.valor_venda ")
        Sql.Append("from produtos p, produtos_tipos t ")
        Sql.Append("where p.tipo_produto_id = t.id")

        If Filtros.Estoque > Double.MinValue Then
            Sql.Append(" and p.qt_disponivel")
            Str.Append(minhaSESSAO.TraduzPalavra("Estoque"))

            Select Case Filtros.EstoqueOperador
                Case ConsumoTipoOperador.Igual
                    Sql.Append(" = ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("igual à").ToLower)
                    Str.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Sql.Append(" <= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("menor ou igual à").ToLower)
                    Str.Append(" ")

                Case ConsumoTipoOperador.MaiorIgual
                    Sql.Append(" >= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("maior ou igual à").ToLower)
                    Str.Append(" ")
            End Select

            Sql.Append(oConsultas.ValorSQL(Filtros.Estoque.ToString))
            Str.Append(Galnelia.Comum.AcertaSeparador(Filtros.Estoque))
            Str.Append(". ")
        End If

        If Filtros.Preco > Double.MinValue Then

            Sql.Append(" and p.valor_venda")
            Str.Append(minhaSESSAO.TraduzPalavra("Preço"))

            Select Case Filtros.PrecoOperador
                Case ConsumoTipoOperador.Igual
                    Sql.Append(" = ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("igual à").ToLower)
                    Str.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    Sql.Append(" <= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("menor ou igual à").ToLower)
                    Str.Append(" ")

                Case ConsumoTipoOperador.MaiorIgual
                    Sql.Append(" >= ")

                    Str.Append(" ")
                    Str.Append(minhaSESSAO.TraduzPalavra("maior ou igual à").ToLower)
                    Str.Append(" ")
            End Select

            Sql.Append(oConsultas.ValorSQL(Filtros.Preco.ToString))
            Str.Append(Galnelia.Comum.AcertaSeparador(Filtros.Preco))
            Str.Append(". ")
        End If

        If Filtros.ProdutoID > 0 Then
            Sql.Append(" and p.id = ")
            Sql.Append(Filtros.ProdutoID.ToString)

            Str.Append(minhaSESSAO.TraduzPalavra("Produto"))
            Str.Append(": ")
            Str.Append(Filtros.ProdutoNome)
            Str.Append(". ")
        End If

        If Filtros.TipoProdutoID > 0 Then
            Sql.Append(" and t.id = ")
            Sql.Append(Filtros.TipoProdutoID.ToString)

            Str.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto"))
            Str.Append(": ")
            Str.Append(Filtros.TipoProdutoNome)
            Str.Append(". ")
        End If

        If Filtros.SomenteProdutosParaReposicao Then
            Sql.Append(" and p.qt_disponivel < p.qt_minimo")

            Str.Append(minhaSESSAO.TraduzPalavra("Somente produtos para reposição"))
            Str.Append(". ")
        End If

        ' As in the stock report, the ordering follows the chosen column alone, because each
        ' product is one row.
        Select Case Filtros.Ordenacao
            Case ConsumoTipoOrdem.Codigo

                Sql.Append(" order by p.codigo")
            Case ConsumoTipoOrdem.Descricao

                Sql.Append(" order by p.descricao")
        End Select

        DT = oConsultas.RetornaTabela(Sql.ToString)

        imgLogo = oEmpresa.RetornaLogo(1)

        ' Retono dos dados
        DtRelConsumoListaPrecos.DT = DT
        DtRelConsumoListaPrecos.Subtitulo = Str.ToString
        DtRelConsumoListaPrecos.Logo = imgLogo
    End Function

    ''' <summary>
    ''' Lists cheques used to pay receivables, optionally filtered by due or payment date, person,
    ''' bank, cheque number and the date the cheque is good for.
    ''' </summary>
    Public Function DtRelCheques(ByVal VencimentoOuPagamento As Byte, ByVal DataIniVencOuPag As Date,
                                 ByVal DataFimVencOuPag As Date, ByVal PessoaID As Integer,
                                 ByVal BancoID As Integer, ByVal NCheque As String,
                                 ByVal BomParaIni As Date, ByVal BomParaFim As Date) As stuRELATORIO
        'VAR
        Dim oEmpresa As Empresas
        ' The result is built in a local structure and handed back as the function's value at the
        ' end.
        Dim VDT As New stuRELATORIO
        ' In VB, Dim with several names As New gives each name its own new instance, so the query
        ' and the filter text are separate builders.
        Dim Sql, sqlFiltros As New Text.StringBuilder
        Dim Str As New Text.StringBuilder
        Dim oConsultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        'INICIO
        oEmpresa = New Empresas(minhaSESSAO, False, False)

        With Sql
            ' Because all the joins are inner, only cheques linked to a receivable payment that
            ' has a person and a bank are listed, and a cheque used in several payments appears
            ' once per payment.
            .Append("SELECT ch.n_cheque, ch.titular, ban.descricao as banco, ch.agencia, ch.n_conta_corrente, ch.valor, ch.praca, ")
            .Append("ch.bom_para, ch.motivo_devolucao, crp.id as id_conta, p.nome as pessoa_conta, cr.vencimento as vencimento_conta, ")
            .Append("cr.valor as valor_conta ")
            .Append("FROM cheques ch ")
            .Append("INNER JOIN bancos ban ON ban.id = ch.banco_id ")
            .Append("INNER JOIN contas_receber_pagtos crp ON crp.cheque_id = ch.id ")
            .Append("INNER JOIN contas_receber cr ON cr.id = crp.conta_receber_id ")
            .Append("INNER JOIN pessoas p ON p.id = cr.pessoa_id ")

            ' Nothing for a Date is its default value, so the range applies only when both bounds
            ' were set; with just one set, the date filter is skipped.
            If DataIniVencOuPag <> Nothing AndAlso DataFimVencOuPag <> Nothing Then

                sqlFiltros.Append(" AND ")

                ' A value of 0 filters by the receivable's due date; any other value filters by
                ' the payment date.
                If VencimentoOuPagamento = 0 Then

                    sqlFiltros.Append(" cr.vencimento ")
                    Str.Append(minhaSESSAO.TraduzPalavra("Vencimento entre"))
                Else

                    sqlFiltros.Append(" crp.pagto_data ")
                    Str.Append(minhaSESSAO.TraduzPalavra("Pagamento entre"))
                End If

                ' BETWEEN includes both bounds, matching the inclusive ranges of the consumption
                ' reports.
                sqlFiltros.Append(" BETWEEN ")
                sqlFiltros.Append(oConsultas.DataSQL(DataIniVencOuPag))
                sqlFiltros.Append(" AND ")
                sqlFiltros.Append(oConsultas.DataSQL(DataFimVencOuPag))

                Str.Append(": ")
                ' ToShortDateString follows the current culture, unlike the fixed dd/MM/yyyy
                ' format of the consumption reports.
                Str.Append(DataIniVencOuPag.ToShortDateString)
                Str.Append(" ")
                Str.Append(minhaSESSAO.TraduzPalavra("e"))
                Str.Append(" ")
                Str.Append(DataFimVencOuPag.ToShortDateString)
                Str.Append(". ")
            End If

            If PessoaID > 0 Then
                ' The person's name for the subtitle is read from the database by id, not passed
                ' in by the caller.
                Dim oPessoas As New Pessoas(minhaSESSAO)

                sqlFiltros.Append(" AND p.id = ")
                sqlFiltros.Append(PessoaID)

                Str.Append(minhaSESSAO.TraduzPalavra("Pessoa"))
                Str.Append(": ")
                Str.Append(oPessoas.RetornaNome(PessoaID))
                Str.Append(". ")
            End If

            If BancoID > 0 Then
                ' The bank's description for the subtitle comes from Bancos.RetornaDescricao using
                ' the same id as the filter.
                Dim oBancos As New Galnelia.Comum.Bancos(minhaSESSAO)

                sqlFiltros.Append(" AND ban.id = ")
                sqlFiltros.Append(BancoID)

                Str.Append(minhaSESSAO.TraduzPalavra("Banco"))
                Str.Append(": ")
                Str.Append(oBancos.RetornaDescricao(BancoID))
                Str.Append(". ")
            End If

            If Not String.IsNullOrEmpty(NCheque) Then

                sqlFiltros.Append(" AND ch.n_cheque = '")
                ' Doubling each single quote keeps a quote typed in the number inside the SQL
                ' literal, while the subtitle shows the number as typed.
                sqlFiltros.Append(NCheque.Replace("'", "''"))
                sqlFiltros.Append("'")

                Str.Append(minhaSESSAO.TraduzPalavra("N° cheque"))
                Str.Append(": ")
                Str.Append(NCheque)
                Str.Append(". ")
            End If

            ' Both bom_para bounds must be set for this filter, in the same way as the due or
            ' payment range.
            If BomParaIni <> Nothing AndAlso BomParaFim <> Nothing Then

                sqlFiltros.Append(" AND ch.bom_para BETWEEN ")
                sqlFiltros.Append(oConsultas.DataSQL(BomParaIni))
                sqlFiltros.Append(" AND ")
                sqlFiltros.Append(oConsultas.DataSQL(BomParaFim))

                Str.Append(minhaSESSAO.TraduzPalavra("Bom para entre"))
                Str.Append(": ")
                Str.Append(BomParaIni.ToShortDateString)
                Str.Append(" ")
                Str.Append(minhaSESSAO.TraduzPalavra("e"))
                Str.Append(" ")
                Str.Append(BomParaFim.ToShortDateString)
                ' This is the last possible clause, so it ends with a period and no trailing
                ' space.
                Str.Append(".")
            End If

            ' Every filter starts with " AND " (5 characters), and Substring(5) removes the first
            ' one so the clause begins with a condition. With no filter set, no WHERE is added.
            If sqlFiltros.Length > 0 Then .Append(" WHERE " & sqlFiltros.ToString.Substring(5))
        End With

        ' The query text is final here, with or without a WHERE clause, depending on whether any
        ' filter was added.
        VDT.DT = oConsultas.RetornaTabela(Sql.ToString)

        ' Seleciona o logo
        VDT.Logo = oEmpresa.RetornaLogo(1)
        ' The subtitle is empty when no filter is set, because only the filters add text to it.
        VDT.Subtitulo = Str.ToString

        ' Assigning VDT to the function name sets the value returned to the caller.
        DtRelCheques = VDT
    End Function

End Class
