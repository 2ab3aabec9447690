''' <summary>
''' One database: runs SELECTs into DataTables, gives the literals of its SQL dialect and builds
''' parameterised INSERT, UPDATE and DELETE commands (Inicia_*, Insere_Campo, Insere_Where,
''' Atualiza). Values put through Insere_* always travel as parameters.
''' </summary>
Public Interface IDBConnection
    ''' <summary>MaxRegistros above 0 keeps only that many rows, counted after the ORDER BY.</summary>
    Function RetornaTabela(ByVal SQL As String, Optional ByVal MaxRegistros As Integer = 0) As DataTable
    Function TemRegistros(ByVal SQL As String, Optional ByVal MaxRegistros As Integer = 0) As Boolean

    Function DataSQL(ByVal Data As Date) As String
    Function BooleanSQL(ByVal Valor As Boolean) As String
    Function ValorSQL(ByVal Valor As String) As String
    ''' <summary>True when the text holds a word or character that must not reach SQL.</summary>
    Function AntiSQLIn(ByVal Texto As String) As Boolean

    ''' <summary>A SELECT with @name placeholders, run by RetornaSelectComando.</summary>
    Sub PreparaSelectComando(ByVal SQL As String, ByVal MaxRegistros As Integer)
    Sub Insere_Parametro(ByVal Nome As String, ByVal Valor As Object, ByVal Tipo As TiposCampos)
    Function RetornaSelectComando() As DataTable

    Sub Inicia_Insert(ByVal Tabela As String)
    Sub Inicia_Update(ByVal Tabela As String)
    Sub Inicia_Delete(ByVal Tabela As String)
    ''' <summary>Without Tipo the value's own type is used. Nothing or DBNull.Value is NULL.</summary>
    Sub Insere_Campo(ByVal Campo As String, ByVal Valor As Object, Optional ByVal Tipo As TiposCampos? = Nothing)
    Sub Insere_Where(ByVal Campo As String, ByVal Valor As Object, Optional ByVal Tipo As TiposCampos? = Nothing, Optional ByVal Operador As String = "=")
    ''' <summary>Runs the command started by Inicia_* and returns the rows it affected.</summary>
    Function Atualiza() As Integer

    ''' <summary>
    ''' An adapter over a SELECT of one table with a key: Fill reads the rows, Update writes the rows
    ''' added, changed or deleted in the DataTable with parameterised commands.
    ''' </summary>
    Function RetornaAdaptador(ByVal SQL As String) As System.Data.Common.DbDataAdapter
End Interface
