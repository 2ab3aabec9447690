Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Shared by all tests: a session on the test database (env CLUBE_TEST_DB, default clube_teste, on
''' 127.0.0.1, user clube, password clube), logged in as user 1, with CaminhoApp at the test
''' output folder.
''' </summary>
Public Module TestDb
    Public ReadOnly NomeBanco As String = If(Environment.GetEnvironmentVariable("CLUBE_TEST_DB"), "clube_teste")
    ''' <summary>Enlist=false, as the program's own connections (clsPOSTGRESQL).</summary>
    Public ReadOnly StringConexao As String = "Host=127.0.0.1;Database=" & NomeBanco & ";Username=clube;Password=clube;Enlist=false"

    Public Function NovaSessao() As Sessao
        Dim sessao As New Sessao With {
            .TipoBancoDeDados = TiposBancoDeDados.PostgreSQL,
            .ConexaoBancoDeDados = StringConexao,
            .CaminhoApp = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c) & IO.Path.DirectorySeparatorChar,
            .NomeSistema = "Testes"}
        Dim usuario As New Usuarios.stuUSUARIOS
        Call New Usuarios(sessao).LocalizarUsuario(1, usuario)
        sessao.DadosUsuario = usuario
        Return sessao
    End Function

    ''' <summary>A connection to the test database.</summary>
    Public Function Banco() As IDBConnection
        Return Cria_Database(NovaSessao())
    End Function

    ''' <summary>A text no other test run uses, for unique test data.</summary>
    Public Function Unico(ByVal Prefixo As String) As String
        Return Prefixo & " " & Guid.NewGuid.ToString("N").Substring(0, 12)
    End Function

    ''' <summary>Runs one SQL command (test setup and cleanup).</summary>
    Public Sub Executa(ByVal SQL As String)
        Using cn As New Npgsql.NpgsqlConnection(StringConexao), cmd As New Npgsql.NpgsqlCommand(SQL, cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The first column of the first row.</summary>
    Public Function Valor(ByVal SQL As String) As Object
        Using cn As New Npgsql.NpgsqlConnection(StringConexao), cmd As New Npgsql.NpgsqlCommand(SQL, cn)
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Module
