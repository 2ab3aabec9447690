Imports Galnelia.DBA

''' <summary>
''' Queries and writes shared by the register classes (people, companies, filters, ...). Values
''' are sent as parameters: in a query they are @p0, @p1... in the order given.
''' </summary>
Friend Module modCadastros

    Friend Function Consulta(ByVal SessaoAtual As Sessao, ByVal SQL As String, ByVal ParamArray Valores() As Object) As DataTable
        Dim bd As IDBConnection = Cria_Database(SessaoAtual)
        bd.PreparaSelectComando(SQL, 0)
        For i = 0 To Valores.Length - 1
            bd.Insere_Parametro("@p" & i, Valores(i), TipoCampo(Valores(i)).Value)
        Next
        Return bd.RetornaSelectComando()
    End Function

    ''' <summary>The first column of the first row; Nothing when there is no row or it is NULL.</summary>
    Friend Function Valor(ByVal SessaoAtual As Sessao, ByVal SQL As String, ByVal ParamArray Valores() As Object) As Object
        Using dt As DataTable = Consulta(SessaoAtual, SQL, Valores)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
            Return dt.Rows(0)(0)
        End Using
    End Function

    ''' <summary>"" when the query returns no row, else the ids of its first column as "(1,4,7)", ready for an SQL "in".</summary>
    Friend Function ListaIds(ByVal SessaoAtual As Sessao, ByVal SQL As String, ByVal ParamArray Valores() As Object) As String
        Using dt As DataTable = Consulta(SessaoAtual, SQL, Valores)
            If dt.Rows.Count = 0 Then Return ""
            Return "(" & String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)) & ")"
        End Using
    End Function

    Friend Function DescricaoPorID(ByVal SessaoAtual As Sessao, ByVal Tabela As String, ByVal ID As Integer, Optional ByVal Campo As String = "descricao") As String
        Return If(Valor(SessaoAtual, "select " & Campo & " from " & Tabela & " where id = @p0", ID), "").ToString
    End Function

    ''' <summary>The id of the row with that exact text, or 0.</summary>
    Friend Function IDPorDescricao(ByVal SessaoAtual As Sessao, ByVal Tabela As String, ByVal Texto As String, Optional ByVal Campo As String = "descricao") As Integer
        Return CInt(If(Valor(SessaoAtual, "select id from " & Tabela & " where " & Campo & " = @p0 order by id", If(Texto, "")), 0))
    End Function

    ''' <summary>Adds a row to one of the tables filtro1..filtro5.</summary>
    Friend Sub IncluiFiltro(ByVal SessaoAtual As Sessao, ByVal Tabela As String, ByVal Descricao As String, ByVal ProcessoLiberadoID As Integer, ByVal ProcessoNegadoID As Integer)
        Inclui(SessaoAtual, Tabela, "descricao", Descricao, "processo_liberado_id", IDOuNulo(ProcessoLiberadoID), "processo_negado_id", IDOuNulo(ProcessoNegadoID))
    End Sub

    ''' <summary>Reads a row of one of the tables filtro1..filtro5; False when there is none.</summary>
    Friend Function LocalizaFiltro(ByVal SessaoAtual As Sessao, ByVal Tabela As String, ByVal ID As Integer, ByRef Descricao As String, ByRef ProcessoLiberadoID As Integer, ByRef ProcessoNegadoID As Integer) As Boolean
        Using dt As DataTable = Consulta(SessaoAtual, "select * from " & Tabela & " where id = @p0", ID)
            If dt.Rows.Count = 0 Then Return False
            Descricao = LeTexto(dt.Rows(0), "descricao")
            ProcessoLiberadoID = LeInteiro(dt.Rows(0), "processo_liberado_id")
            ProcessoNegadoID = LeInteiro(dt.Rows(0), "processo_negado_id")
        End Using
        Return True
    End Function

    ''' <summary>Inserts one row; CamposValores holds column, value, column, value... Returns the rows written.</summary>
    Friend Function Inclui(ByVal SessaoAtual As Sessao, ByVal Tabela As String, ByVal ParamArray CamposValores() As Object) As Integer
        Dim bd As IDBConnection = Cria_Database(SessaoAtual)
        bd.Inicia_Insert(Tabela)
        For i = 0 To CamposValores.Length - 1 Step 2
            bd.Insere_Campo(CStr(CamposValores(i)), CamposValores(i + 1), TipoCampo(CamposValores(i + 1)))
        Next
        Return bd.Atualiza()
    End Function

    ''' <summary>Deletes the rows whose Campo equals Valor (every row when Campo is "").</summary>
    Friend Sub Exclui(ByVal SessaoAtual As Sessao, ByVal Tabela As String, Optional ByVal Campo As String = "", Optional ByVal Valor As Object = Nothing)
        Dim bd As IDBConnection = Cria_Database(SessaoAtual)
        bd.Inicia_Delete(Tabela)
        If Campo <> "" Then bd.Insere_Where(Campo, Valor, TipoCampo(Valor))
        bd.Atualiza()
    End Sub

    ''' <summary>Sets one column of the row with that id; returns the rows written.</summary>
    Friend Function AtualizaCampo(ByVal SessaoAtual As Sessao, ByVal Tabela As String, ByVal ID As Integer, ByVal Campo As String, ByVal Valor As Object) As Integer
        Dim bd As IDBConnection = Cria_Database(SessaoAtual)
        bd.Inicia_Update(Tabela)
        bd.Insere_Campo(Campo, Valor, TipoCampo(Valor))
        bd.Insere_Where("id", ID, TiposCampos.Inteiro)
        Return bd.Atualiza()
    End Function

    ''' <summary>
    ''' The field type of a value; none for NULL (the database takes the column's type) and for
    ''' bytes (the provider sends them as binary).
    ''' </summary>
    Friend Function TipoCampo(ByVal Valor As Object) As TiposCampos?
        If TypeOf Valor Is Integer OrElse TypeOf Valor Is Short Then Return TiposCampos.Inteiro
        If TypeOf Valor Is Date Then Return TiposCampos.Data
        If TypeOf Valor Is Boolean Then Return TiposCampos.Logico
        If TypeOf Valor Is String Then Return TiposCampos.Texto
        Return Nothing
    End Function

    Friend Function TextoOuNulo(ByVal Texto As String) As Object
        Return If(String.IsNullOrEmpty(Texto), CObj(DBNull.Value), Texto)
    End Function

    ''' <summary>NULL for an unset date (Nothing, #12:00:00 AM#).</summary>
    Friend Function DataOuNulo(ByVal Data As Date) As Object
        Return If(Data = Nothing, CObj(DBNull.Value), Data)
    End Function

    ''' <summary>NULL for an id of 0 or less (not informed).</summary>
    Friend Function IDOuNulo(ByVal ID As Integer) As Object
        Return If(ID <= 0, CObj(DBNull.Value), ID)
    End Function

    ''' <summary>Nothing for NULL, else the text.</summary>
    Friend Function LeTexto(ByVal Linha As DataRow, ByVal Coluna As String) As String
        Return If(IsDBNull(Linha(Coluna)), Nothing, Linha(Coluna).ToString)
    End Function

    ''' <summary>Nothing (#12:00:00 AM#) for NULL.</summary>
    Friend Function LeData(ByVal Linha As DataRow, ByVal Coluna As String) As Date
        Return If(IsDBNull(Linha(Coluna)), Nothing, CDate(Linha(Coluna)))
    End Function

    Friend Function LeInteiro(ByVal Linha As DataRow, ByVal Coluna As String, Optional ByVal SeNulo As Integer = 0) As Integer
        Return If(IsDBNull(Linha(Coluna)), SeNulo, CInt(Linha(Coluna)))
    End Function

End Module
