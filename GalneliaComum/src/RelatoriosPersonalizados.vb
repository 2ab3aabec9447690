Imports System.Text.RegularExpressions
Imports Galnelia.DBA
Imports Stimulsoft.Report

''' <summary>
''' Custom reports (rel_personalizados): a name, a SELECT whose @Nome placeholders are the parameters the user fills
''' in when printing (kept in parametros as "Nome=Tipo;..."), and the report layout file.
''' </summary>
Partial Public Class RelatoriosPersonalizados
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function Localizar(ByVal ID As Integer, ByVal Dados As DadosRelatorioPersonalizado) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select id, nome, comando_sql, parametros, arquivo_mrt from rel_personalizados where id = @p0", ID)
            If dt.Rows.Count = 0 Then Return False

            Dados.ID = CInt(dt.Rows(0)("id"))
            Dados.Nome = dt.Rows(0)("nome").ToString
            Dados.ArquivoMrt = dt.Rows(0)("arquivo_mrt").ToString
            If Dados.DadosSql Is Nothing Then Dados.DadosSql = New DadosSql(minhaSESSAO)
            Dados.DadosSql.mComandoSql = dt.Rows(0)("comando_sql").ToString
            Dados.DadosSql.mParametros = New List(Of DadosSql.Coluna)
            For Each parametro As String In dt.Rows(0)("parametros").ToString.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim partes() As String = parametro.Split("="c)
                Dados.DadosSql.mParametros.Add(New DadosSql.Coluna With {.Nome = partes(0), .Tipo = CType(CInt(partes(1)), TiposCampos)})
            Next
            Return True
        End Using
    End Function

    Public Function Salvar(ByVal Dados As DadosRelatorioPersonalizado) As ResultadoGravacaoRelatorioPersonalizado
        Dim nome As String = Dados.Nome.Trim
        If nome = "" Then Return ResultadoGravacaoRelatorioPersonalizado._1_PREENCHA_NOME
        If ContemSQLInvalido(nome) Then Return ResultadoGravacaoRelatorioPersonalizado._2_NOME_INVALIDO

        If Valor(minhaSESSAO, "select id from rel_personalizados where lower(nome) = lower(@p0) and id <> @p1", nome, Dados.ID) IsNot Nothing Then Return ResultadoGravacaoRelatorioPersonalizado._3_NOME_EXISTENTE
        If Dados.DadosSql Is Nothing OrElse Dados.DadosSql.ComandoSql = "" Then Return ResultadoGravacaoRelatorioPersonalizado._4_PREENCHA_SQL
        If Dados.ArquivoMrt = "" Then Return ResultadoGravacaoRelatorioPersonalizado._5_PREENCHA_LAYOUT

        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        If Dados.ID = 0 Then
            bd.Inicia_Insert("rel_personalizados")
        Else
            bd.Inicia_Update("rel_personalizados")
            bd.Insere_Where("id", Dados.ID, TiposCampos.Inteiro)
        End If
        bd.Insere_Campo("nome", nome, TiposCampos.Texto)
        bd.Insere_Campo("comando_sql", Dados.DadosSql.ComandoSql, TiposCampos.Texto)
        bd.Insere_Campo("parametros", String.Join(";", Dados.DadosSql.Parametros.Select(Function(c) c.Nome & "=" & CInt(c.Tipo).ToString)), TiposCampos.Texto)
        bd.Insere_Campo("arquivo_mrt", Dados.ArquivoMrt, TiposCampos.Texto)
        If bd.Atualiza() = 0 Then Return ResultadoGravacaoRelatorioPersonalizado._6_REGISTRO_NAO_ENCONTRADO

        If Dados.ID = 0 Then Dados.ID = CInt(Valor(minhaSESSAO, "select max(id) from rel_personalizados where nome = @p0", nome))
        Return ResultadoGravacaoRelatorioPersonalizado._0_OK
    End Function

    Public Sub Excluir(ByVal ID As Integer)
        Exclui(minhaSESSAO, "rel_personalizados", "id", ID)
    End Sub

    ''' <summary>
    ''' Opens the report designer on the layout, with the columns of the SQL as the data source "FonteDeDados"
    ''' that frmREL_PERSONALIZADOS_IMPRIMIR fills, and saves it; a new report gets its file in
    ''' RelatoriosPersonalizados\ of the program folder. Returns the error, or "" when it went well.
    ''' </summary>
    Public Function EditarMrt(ByVal Dados As DadosRelatorioPersonalizado) As String
        If Dados.DadosSql Is Nothing OrElse Dados.DadosSql.ComandoSql = "" Then
            Return minhaSESSAO.TraduzPalavra("Preencha o", False, False) & " " & minhaSESSAO.TraduzPalavra("Comando SQL", False, False) & " " & minhaSESSAO.TraduzPalavra("corretamente", False, False)
        End If

        Try
            If Dados.ArquivoMrt = "" Then
                IO.Directory.CreateDirectory(minhaSESSAO.CaminhoApp & "RelatoriosPersonalizados")
                Dados.ArquivoMrt = minhaSESSAO.CaminhoApp & "RelatoriosPersonalizados\" & Guid.NewGuid.ToString("N") & ".mrt"
            End If

            Using relatorio As New StiReport
                If IO.File.Exists(Dados.ArquivoMrt) Then relatorio.Load(Dados.ArquivoMrt)
                relatorio.ReportName = Dados.Nome
                relatorio.RegData("FonteDeDados", Cria_Database(minhaSESSAO).RetornaTabela(Dados.DadosSql.SemParametros()))
                relatorio.Design()
                relatorio.Save(Dados.ArquivoMrt)
            End Using
            Return ""
        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
            Return minhaSESSAO.TraduzPalavra("Não foi possível editar o layout do relatório", False, False) & ": " & ex.Message
        End Try
    End Function

    ''' <summary>The SELECT of a custom report and its @Nome parameters, in the order they first appear.</summary>
    Public Class DadosSql
        Private minhaSESSAO As Sessao
        Friend mComandoSql As String = ""
        Friend mParametros As New List(Of Coluna)

        ''' <summary>A string literal (left as it is) or a parameter.</summary>
        Private Shared ReadOnly mLiteralOuParametro As New Regex("'[^']*'|@(\w+)")

        Public Sub New(ByRef SessaoAtual As Sessao)
            minhaSESSAO = SessaoAtual
        End Sub

        Public ReadOnly Property ComandoSql As String
            Get
                Return mComandoSql
            End Get
        End Property

        ''' <summary>A new list each time the command changes, so that a grid bound to it shows the new one.</summary>
        Public ReadOnly Property Parametros As List(Of Coluna)
            Get
                Return mParametros
            End Get
        End Property

        ''' <summary>
        ''' Takes the command when the database accepts it as a SELECT (run with every parameter NULL and no rows);
        ''' otherwise returns the error and keeps the previous command. A parameter already known keeps its type,
        ''' a new one starts as text.
        ''' </summary>
        Public Function InformarComandoSql(ByVal Comando As String) As String
            If Comando.Trim = "" Then Return minhaSESSAO.TraduzPalavra("Preencha o campo", False, False) & " " & minhaSESSAO.TraduzPalavra("Comando SQL", False, False) & " " & minhaSESSAO.TraduzPalavra("corretamente", False, False)

            Try
                Cria_Database(minhaSESSAO).RetornaTabela(SemParametros(Comando))
            Catch ex As Exception
                Return minhaSESSAO.TraduzPalavra("Comando SQL inválido", False, False) & ":" & vbNewLine & ex.Message
            End Try

            Dim nomes As New List(Of String)
            For Each m As Match In mLiteralOuParametro.Matches(Comando)
                If m.Groups(1).Success AndAlso Not nomes.Contains(m.Groups(1).Value) Then nomes.Add(m.Groups(1).Value)
            Next

            Dim anteriores As List(Of Coluna) = mParametros
            mParametros = New List(Of Coluna)
            For Each nome As String In nomes
                Dim anterior As Coluna = anteriores.Find(Function(c) c.Nome = nome)
                mParametros.Add(If(anterior, New Coluna With {.Nome = nome, .Tipo = TiposCampos.Texto}))
            Next
            mComandoSql = Comando
            Return ""
        End Function

        ''' <summary>The command as a SELECT of its columns with no rows: every parameter NULL.</summary>
        Friend Function SemParametros() As String
            Return SemParametros(mComandoSql)
        End Function

        Private Shared Function SemParametros(ByVal Comando As String) As String
            Dim semParam As String = mLiteralOuParametro.Replace(Comando.Trim.TrimEnd(";"c), Function(m) If(m.Groups(1).Success, "NULL", m.Value))
            Return "select * from (" & semParam & vbNewLine & ") consulta where 1 = 0"
        End Function

        Public Class Coluna
            Public Property Nome As String
            Public Property Tipo As TiposCampos
        End Class
    End Class
End Class
