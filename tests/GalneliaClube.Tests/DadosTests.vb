Imports System.IO
Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>The data layer: IDBConnection, Consultas and conexao_db.ini.</summary>
Public Class DadosTests

    ''' <summary>
    ''' The new row's id is taken as the highest id in niveis, so this relies on the insert being
    ''' the latest one in that table.
    ''' </summary>
    Private Function IncluiNivel(ByVal bd As IDBConnection, ByVal Descricao As String) As Integer
        bd.Inicia_Insert("niveis")
        bd.Insere_Campo("descricao", Descricao)
        Assert.Equal(1, bd.Atualiza())
        Return CInt(Valor("select max(id) from niveis"))
    End Function

    <Fact>
    Public Sub InsereAlteraExcluiComAspaEmParametro()
        Dim bd As IDBConnection = Banco()
        ' The description holds an apostrophe, so the insert must pass it as a value and not as
        ' SQL text.
        Dim descricao As String = Unico("Nível d'água")

        bd.Inicia_Insert("niveis")
        bd.Insere_Campo("descricao", descricao)
        bd.Insere_Campo("usar_rota", True, TiposCampos.Logico)
        bd.Insere_Campo("tempo_maximo", DBNull.Value, TiposCampos.Inteiro)
        bd.Insere_Campo("criacao_data", Now, TiposCampos.Data)
        Assert.Equal(1, bd.Atualiza())

        ' The literal SQL here doubles each apostrophe itself, unlike the Insere_Campo calls.
        Dim linha As DataRow = bd.RetornaTabela("select * from niveis where descricao = '" & descricao.Replace("'", "''") & "'").Rows(0)
        Assert.True(CBool(linha("usar_rota")))
        Assert.True(IsDBNull(linha("tempo_maximo")))

        bd.Inicia_Update("niveis")
        ' The update adds one more apostrophe, so the stored value now ends in a quote.
        bd.Insere_Campo("descricao", descricao & "'")
        bd.Insere_Where("id", linha("id"), TiposCampos.Inteiro)
        Assert.Equal(1, bd.Atualiza())
        Assert.True(bd.TemRegistros("select id from niveis where descricao = '" & (descricao & "'").Replace("'", "''") & "'"))

        bd.Inicia_Delete("niveis")
        ' The first delete has no type or operator and removes the row; the second repeats it with
        ' an explicit integer type and "=", and finds nothing, so 0 rows are affected.
        bd.Insere_Where("id", linha("id"))
        Assert.Equal(1, bd.Atualiza())
        bd.Inicia_Delete("niveis")
        bd.Insere_Where("id", linha("id"), TiposCampos.Inteiro, "=")
        Assert.Equal(0, bd.Atualiza())
    End Sub

    <Fact>
    Public Sub ConsultaDevolveLinhasELimitaDepoisDoOrderBy()
        Dim prefixo As String = Unico("Limite")
        Dim bd As IDBConnection = Banco()
        Dim ids As New List(Of Integer)
        ' The three rows are inserted in order, so ids(2) is the last and highest.
        For i = 1 To 3
            ids.Add(IncluiNivel(bd, prefixo & " " & i))
        Next

        Dim consultas As New Consultas(NovaSessao())
        Dim sql As String = "select id, descricao from niveis where descricao like '" & prefixo & "%' order by id desc"
        Assert.Equal(3, consultas.RetornaTabela(sql).Rows.Count)
        ' Asking for 1 row with order by id desc returns the third row, which shows that the limit
        ' is applied after the sort.
        Dim ultimo As DataTable = consultas.RetornaTabela(sql, 1, False)
        Assert.Equal(1, ultimo.Rows.Count)
        Assert.Equal(ids(2), CInt(ultimo.Rows(0)("id")))
        Assert.Equal(prefixo & " 3", ultimo.Rows(0)("descricao"))

        Executa("delete from niveis where descricao like '" & prefixo & "%'")
        ' Once the rows are deleted, the same query reports no rows.
        Assert.False(consultas.TemRegistros(sql))
    End Sub

    <Fact>
    Public Sub DataSQLComHoraEBooleanSQLNoWhereENoRowFilter()
        Dim nome As String = Unico("Pessoa data")
        ' The row is stamped 2001-02-03 at 10:00.
        Executa("insert into pessoas (nome, sem_digital, criacao_data) values ('" & nome & "', true, '2001-02-03 10:00:00')")
        Dim consultas As New Consultas(NovaSessao())
        ' The lower bound is midnight of that day; the upper bound is appended below so that the
        ' same query can be tried with two limits.
        Dim sql As String = "select id, sem_digital from pessoas where nome = '" & nome & "' and sem_digital = " & consultas.BooleanSQL(True) &
                            " and criacao_data >= " & consultas.DataSQL(#2/3/2001#) & " and criacao_data <= "

        ' An upper bound of 23:59:59 covers 10:00, so one row is found.
        Dim dt As DataTable = consultas.RetornaTabela(sql & consultas.DataSQL(Date.Parse("2001-02-03 23:59:59")))
        Assert.Equal(1, dt.Rows.Count)
        ' An upper bound of 09:59:59 is before 10:00, so none is found, which shows that DataSQL
        ' keeps the time of day.
        Assert.Equal(0, consultas.RetornaTabela(sql & consultas.DataSQL(#2/3/2001 9:59:59 AM#)).Rows.Count)

        ' The same BooleanSQL text also works as a DataView RowFilter value: False matches nothing
        ' and True matches the row.
        dt.DefaultView.RowFilter = "sem_digital = " & consultas.BooleanSQL(False)
        Assert.Equal(0, dt.DefaultView.Count)
        dt.DefaultView.RowFilter = "sem_digital = " & consultas.BooleanSQL(True)
        Assert.Equal(1, dt.DefaultView.Count)

        Executa("delete from pessoas where nome = '" & nome & "'")
    End Sub

    <Fact>
    Public Sub AntiSQLInjectionRecusaPalavrasECaracteres()
        Dim consultas As New Consultas(NovaSessao())
        ' Words that only contain "from" or "delet" inside them are not refused.
        Assert.False(consultas.TestaAntiSQLInjection("Fromage Deletado"))
        ' A semicolon followed by drop table is refused, as is a quote with an or and a -- comment
        ' in AntiSQLIn.
        Assert.True(consultas.TestaAntiSQLInjection("x; drop table pessoas"))
        Assert.True(Banco().AntiSQLIn("a' or 1=1 --"))
    End Sub

    <Fact>
    Public Sub ArquivoIniDaConexao()
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".ini")
        ' The file starts with a ; comment line and then a [BANCO] section, which CarregaArquivo
        ' reads into a structure.
        File.WriteAllLines(arquivo, {"; teste", "[BANCO]", "Tipo=postgresql", "Servidor=127.0.0.1", "Banco=" & NomeBanco, "Usuario=clube", "Senha=clube"})

        Dim sessao As New Sessao
        Dim conexao As New ConexaoBancoDeDados(sessao)
        Dim config As ConexaoBancoDeDados.stuCONFIG_BANCO = conexao.CarregaArquivo(arquivo)
        ' The file can be deleted at once because the settings are already held in config.
        File.Delete(arquivo)

        Assert.Equal(TiposBancoDeDados.PostgreSQL, config.TipoBancoDados)
        sessao.TipoBancoDeDados = config.TipoBancoDados
        sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(config, False)
        ' Reading classification 1 back shows that the connection string built from the file
        ' reaches this test's database.
        Assert.Equal("Visitante", New Consultas(sessao).RetornaTabela("select descricao from classificacoes where id = 1").Rows(0)(0))
    End Sub
End Class
