Imports System.Data.Common
Imports System.Globalization
Imports System.Text

''' <summary>
''' IDBConnection over one ADO.NET provider. A connection is opened for each command and closed
''' after it (the providers pool them). Subclasses name the provider and the literals of their
''' dialect.
''' </summary>
Public MustInherit Class clsBANCO
    Implements IDBConnection

    ''' <summary>
    ''' One pending value. For Insere_Campo and Insere_Where, Campo is the column name, and
    ''' NovoParametro renames only its own copy to p0, p1 and so on. For Insere_Parametro, Campo is
    ''' the parameter name. Operador is read only for WHERE entries. A Tipo of Nothing leaves DbType
    ''' unset.
    ''' </summary>
    Private Structure stuVALOR
        Dim Campo As String
        Dim Valor As Object
        Dim Tipo As TiposCampos?
        Dim Operador As String
    End Structure

    ''' <summary>
    ''' Each command builds a new connection from this string, so no connection outlives one call
    ''' except the one RetornaAdaptador hands out.
    ''' </summary>
    Private ReadOnly mStringConexao As String

    ''' <summary>
    ''' Set to "INSERT", "UPDATE" or "DELETE" by Inicia and reset to Nothing by Atualiza. Calling
    ''' any Inicia_ again discards the fields and conditions gathered so far.
    ''' </summary>
    Private mComando As String
    ''' <summary>
    ''' Pasted into the SQL text as given, not bound as a parameter.
    ''' </summary>
    Private mTabela As String
    ''' <summary>
    ''' Kept in the order added, which is also the order of the generated p0, p1… parameters.
    ''' </summary>
    Private ReadOnly mCampos As New List(Of stuVALOR)
    ''' <summary>
    ''' Joined only with AND and never used by INSERT.
    ''' </summary>
    Private ReadOnly mWhere As New List(Of stuVALOR)

    ''' <summary>
    ''' Set only by PreparaSelectComando and run by RetornaSelectComando with mParametros.
    ''' </summary>
    Private mSelect As String
    ''' <summary>
    ''' A value of 0 or less means no limit, because Executa tests for &gt; 0.
    ''' </summary>
    Private mSelectMaxRegistros As Integer
    ''' <summary>
    ''' Cleared only by PreparaSelectComando, so Insere_Parametro must follow it. A second
    ''' RetornaSelectComando reruns with the same parameters.
    ''' </summary>
    Private ReadOnly mParametros As New List(Of stuVALOR)

    Protected Sub New(ByVal StringConexao As String)
        mStringConexao = StringConexao
    End Sub

    ''' <summary>
    ''' Creates this provider's connections, data adapters and command builders.
    ''' </summary>
    Protected MustOverride ReadOnly Property Fabrica As DbProviderFactory

    ''' <summary>The placeholder of a parameter inside the SQL text.</summary>
    Protected Overridable Function Marcador(ByVal Nome As String) As String
        ' Used only for the names Atualiza generates, so the base gives "@p0".
        ' RetornaSelectComando's SQL goes through AjustaMarcadores instead.
        Return "@" & Nome
    End Function

    ''' <summary>Limits a SELECT to its first rows in the dialect; the reader stops there anyway.</summary>
    Protected Overridable Function LimitaSQL(ByVal SQL As String, ByVal MaxRegistros As Integer) As String
        ' Executa calls this only when MaxRegistros > 0. Without an override, only Fill(0,
        ' MaxRegistros) caps the rows.
        Return SQL
    End Function

    ''' <summary>Turns the @name placeholders the callers write into the dialect's own.</summary>
    Protected Overridable Function AjustaMarcadores(ByVal SQL As String) As String
        ' Applied only by RetornaSelectComando. RetornaTabela sends its SQL untouched.
        Return SQL
    End Function

    Public MustOverride Function DataSQL(ByVal Data As Date) As String Implements IDBConnection.DataSQL
    Public MustOverride Function BooleanSQL(ByVal Valor As Boolean) As String Implements IDBConnection.BooleanSQL

    Public Function ValorSQL(ByVal Valor As String) As String Implements IDBConnection.ValorSQL
        ' A value neither culture parses leaves the decimal at 0, so it gives "0".
        Return NumeroSQL(Valor)
    End Function

    Public Function AntiSQLIn(ByVal Texto As String) As Boolean Implements IDBConnection.AntiSQLIn
        ' True means the text holds a refused word or character.
        Return ContemSQLInvalido(Texto)
    End Function

    Public Function RetornaTabela(ByVal SQL As String, Optional ByVal MaxRegistros As Integer = 0) As DataTable Implements IDBConnection.RetornaTabela
        ' Runs with no parameters.
        Return Executa(SQL, MaxRegistros, New List(Of stuVALOR))
    End Function

    Public Function TemRegistros(ByVal SQL As String, Optional ByVal MaxRegistros As Integer = 0) As Boolean Implements IDBConnection.TemRegistros
        ' Asks for one row only, so clsPOSTGRESQL appends " LIMIT 1".
        Using dt As DataTable = RetornaTabela(SQL, 1)
            Return dt.Rows.Count > 0
        End Using
    End Function

    ''' <summary>
    ''' The order of calls is PreparaSelectComando, then any number of Insere_Parametro, then
    ''' RetornaSelectComando.
    ''' </summary>
    Public Sub PreparaSelectComando(ByVal SQL As String, ByVal MaxRegistros As Integer) Implements IDBConnection.PreparaSelectComando
        mSelect = SQL
        mSelectMaxRegistros = MaxRegistros
        mParametros.Clear()
    End Sub

    Public Sub Insere_Parametro(ByVal Nome As String, ByVal Valor As Object, ByVal Tipo As TiposCampos) Implements IDBConnection.Insere_Parametro
        ' Leading @ and : are trimmed, so "@id", ":id" and "id" all bind as "id". That name must
        ' match the placeholder left in the SQL after AjustaMarcadores.
        mParametros.Add(New stuVALOR With {.Campo = Nome.TrimStart("@"c, ":"c), .Valor = Valor, .Tipo = Tipo})
    End Sub

    Public Function RetornaSelectComando() As DataTable Implements IDBConnection.RetornaSelectComando
        Return Executa(AjustaMarcadores(mSelect), mSelectMaxRegistros, mParametros)
    End Function

    ''' <summary>
    ''' Inicia_Insert, Inicia_Update and Inicia_Delete must come before Insere_Campo or
    ''' Insere_Where. Inicia clears both lists.
    ''' </summary>
    Public Sub Inicia_Insert(ByVal Tabela As String) Implements IDBConnection.Inicia_Insert
        Inicia("INSERT", Tabela)
    End Sub

    Public Sub Inicia_Update(ByVal Tabela As String) Implements IDBConnection.Inicia_Update
        Inicia("UPDATE", Tabela)
    End Sub

    Public Sub Inicia_Delete(ByVal Tabela As String) Implements IDBConnection.Inicia_Delete
        Inicia("DELETE", Tabela)
    End Sub

    ''' <summary>
    ''' With Tipo omitted, or TiposCampos.Numero, no Select case matches in AdicionaParametros, so
    ''' the value goes with no DbType set.
    ''' </summary>
    Public Sub Insere_Campo(ByVal Campo As String, ByVal Valor As Object, Optional ByVal Tipo As TiposCampos? = Nothing) Implements IDBConnection.Insere_Campo
        mCampos.Add(New stuVALOR With {.Campo = Campo, .Valor = Valor, .Tipo = Tipo})
    End Sub

    Public Sub Insere_Where(ByVal Campo As String, ByVal Valor As Object, Optional ByVal Tipo As TiposCampos? = Nothing, Optional ByVal Operador As String = "=") Implements IDBConnection.Insere_Where
        mWhere.Add(New stuVALOR With {.Campo = Campo, .Valor = Valor, .Tipo = Tipo, .Operador = Operador})
    End Sub

    Public Function Atualiza() As Integer Implements IDBConnection.Atualiza
        Dim sql As New StringBuilder
        Dim parametros As New List(Of stuVALOR)

        Select Case mComando
            Case "INSERT"
                Dim nomes As New List(Of String)
                Dim valores As New List(Of String)
                For Each c In mCampos
                    nomes.Add(c.Campo)
                    valores.Add(Marcador(NovoParametro(parametros, c)))
                Next
                sql.Append("INSERT INTO " & mTabela & " (" & String.Join(", ", nomes) & ") VALUES (" & String.Join(", ", valores) & ")")
            Case "UPDATE"
                Dim sets As New List(Of String)
                For Each c In mCampos
                    sets.Add(c.Campo & " = " & Marcador(NovoParametro(parametros, c)))
                Next
                sql.Append("UPDATE " & mTabela & " SET " & String.Join(", ", sets))
            Case "DELETE"
                sql.Append("DELETE FROM " & mTabela)
            Case Else
                Throw New InvalidOperationException("Atualiza sem Inicia_Insert, Inicia_Update ou Inicia_Delete")
        End Select

        ' A DELETE with no Insere_Where has no WHERE clause and affects every row of mTabela.
        If mComando <> "INSERT" AndAlso mWhere.Count > 0 Then
            Dim condicoes As New List(Of String)
            For Each w In mWhere
                condicoes.Add(w.Campo & " " & w.Operador & " " & Marcador(NovoParametro(parametros, w)))
            Next
            sql.Append(" WHERE " & String.Join(" AND ", condicoes))
        End If

        ' Reset before running, so even a failed statement needs a new Inicia_ before the next
        ' Atualiza.
        mComando = Nothing

        ' The Using disposes the command and connection, even when the statement throws.
        Using cn As DbConnection = AbreConexao(), cmd As DbCommand = cn.CreateCommand()
            cmd.CommandText = sql.ToString
            AdicionaParametros(cmd, parametros)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>The provider's command builder makes the commands; a key column alone finds the row.</summary>
    Public Function RetornaAdaptador(ByVal SQL As String) As DbDataAdapter Implements IDBConnection.RetornaAdaptador
        ' Left closed and never disposed here, so it belongs to whoever holds the adapter. Fill
        ' and Update open and close a closed connection themselves.
        Dim cn As DbConnection = Fabrica.CreateConnection()
        cn.ConnectionString = mStringConexao
        Dim adaptador As DbDataAdapter = Fabrica.CreateDataAdapter()
        adaptador.SelectCommand = cn.CreateCommand()
        adaptador.SelectCommand.CommandText = SQL

        Dim construtor As DbCommandBuilder = Fabrica.CreateCommandBuilder()
        ' With OverwriteChanges, the generated UPDATE and DELETE match the row by its key alone.
        ' The SELECT must therefore return a primary key or unique column, or the builder cannot
        ' make them.
        construtor.ConflictOption = ConflictOption.OverwriteChanges
        ' Linking the builder to the adapter is all it needs to supply the insert, update and
        ' delete commands when Update runs.
        construtor.DataAdapter = adaptador
        Return adaptador
    End Function

    Private Sub Inicia(ByVal Comando As String, ByVal Tabela As String)
        mComando = Comando
        mTabela = Tabela
        mCampos.Clear()
        mWhere.Clear()
    End Sub

    Private Function NovoParametro(ByVal Lista As List(Of stuVALOR), ByVal Valor As stuVALOR) As String
        ' The name is "p" plus the current list count, giving p0, p1 and so on. Valor is a copy of
        ' the structure, so mCampos and mWhere keep their column names.
        Valor.Campo = "p" & Lista.Count
        Lista.Add(Valor)
        Return Valor.Campo
    End Function

    Private Function AbreConexao() As DbConnection
        Dim cn As DbConnection = Fabrica.CreateConnection()
        cn.ConnectionString = mStringConexao
        ' Returned open; the caller's Using closes it.
        cn.Open()
        Return cn
    End Function

    Private Function Executa(ByVal SQL As String, ByVal MaxRegistros As Integer, ByVal Parametros As List(Of stuVALOR)) As DataTable
        Using cn As DbConnection = AbreConexao(), cmd As DbCommand = cn.CreateCommand(), adaptador As DbDataAdapter = Fabrica.CreateDataAdapter()
            ' Example: with MaxRegistros 10, clsPOSTGRESQL appends " LIMIT 10" and Fill stops
            ' after 10 rows.
            cmd.CommandText = If(MaxRegistros > 0, LimitaSQL(SQL, MaxRegistros), SQL)
            AdicionaParametros(cmd, Parametros)
            adaptador.SelectCommand = cmd

            Dim dt As New DataTable
            If MaxRegistros > 0 Then
                ' Starts at row 0 and keeps at most MaxRegistros rows.
                adaptador.Fill(0, MaxRegistros, dt)
            Else
                adaptador.Fill(dt)
            End If
            ' The table stays usable after the connection, command and adapter are disposed.
            Return dt
        End Using
    End Function

    Private Sub AdicionaParametros(ByVal Comando As DbCommand, ByVal Parametros As List(Of stuVALOR))
        For Each v In Parametros
            Dim p As DbParameter = Comando.CreateParameter()
            p.ParameterName = v.Campo

            Dim valor As Object = v.Valor
            ' A Logico that is Nothing goes as False, while a LogicoAceitaNulo that is Nothing
            ' goes as NULL.
            If valor Is Nothing AndAlso v.Tipo.HasValue AndAlso v.Tipo.Value = TiposCampos.Logico Then valor = False
            ' Both Nothing and DBNull are sent as DBNull.Value, and the conversions below are
            ' skipped for them.
            Dim nulo As Boolean = valor Is Nothing OrElse TypeOf valor Is DBNull

            If v.Tipo.HasValue Then
                Select Case v.Tipo.Value
                    Case TiposCampos.Texto
                        p.DbType = DbType.String
                        If Not nulo Then valor = valor.ToString
                    Case TiposCampos.Data
                        p.DbType = DbType.DateTime
                        If Not nulo Then valor = CDate(valor)
                    Case TiposCampos.Inteiro
                        p.DbType = DbType.Int32
                        ' CInt rounds halves to even, so 2.5 gives 2 and 3.5 gives 4. Text that
                        ' will not convert throws InvalidCastException before the command runs.
                        If Not nulo Then valor = CInt(valor)
                    Case TiposCampos.Decimal
                        p.DbType = DbType.Decimal
                        If Not nulo Then valor = CDec(valor)
                    Case TiposCampos.Logico, TiposCampos.LogicoAceitaNulo
                        p.DbType = DbType.Boolean
                        If Not nulo Then valor = CBool(valor)
                End Select
            End If

            p.Value = If(nulo, DBNull.Value, valor)
            Comando.Parameters.Add(p)
        Next
    End Sub

    Protected Shared Function FormataData(ByVal Data As Date, ByVal SoData As String, ByVal DataHora As String) As String
        ' Only a time of exactly 00:00:00 takes SoData; one second past midnight takes DataHora.
        ' The invariant culture keeps the separators fixed.
        Return Data.ToString(If(Data.TimeOfDay = TimeSpan.Zero, SoData, DataHora), CultureInfo.InvariantCulture)
    End Function
End Class
