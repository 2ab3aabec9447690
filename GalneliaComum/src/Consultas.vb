Imports Galnelia.DBA

''' <summary>
''' Queries on the session's database (modPUBLICO.Cria_Database), made when first used.
''' </summary>
Public Class Consultas
    Private minhaSESSAO As Sessao
    Private mBanco As IDBConnection

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Private ReadOnly Property Banco As IDBConnection
        Get
            If mBanco Is Nothing Then mBanco = Cria_Database(minhaSESSAO)
            Return mBanco
        End Get
    End Property

    ''' <summary>
    ''' MaxRegistros above 0 keeps the first rows after the ORDER BY. The third argument, True at
    ''' a single caller, changes nothing in the result.
    ''' </summary>
    Public Function RetornaTabela(ByVal SQL As String, Optional ByVal MaxRegistros As Integer = 0, Optional ByVal Opcao As Boolean = False) As DataTable
        Return Banco.RetornaTabela(SQL, MaxRegistros)
    End Function

    Public Function TemRegistros(ByVal SQL As String, Optional ByVal MaxRegistros As Integer = 0) As Boolean
        Return Banco.TemRegistros(SQL, MaxRegistros)
    End Function

    ''' <summary>A date literal; a value with a time keeps it ('yyyy-MM-dd HH:mm:ss').</summary>
    Public Function DataSQL(ByVal Data As Date) As String
        Return Banco.DataSQL(Data)
    End Function

    ''' <summary>A Boolean literal that also reads in a DataView.RowFilter.</summary>
    Public Function BooleanSQL(ByVal Valor As Boolean) As String
        Return Banco.BooleanSQL(Valor)
    End Function

    Public Function ValorSQL(ByVal Valor As String) As String
        Return Banco.ValorSQL(Valor)
    End Function

    ''' <summary>True when the text holds what modPRINCIPAL.MsgCaracteresInvalidos lists.</summary>
    Public Function TestaAntiSQLInjection(ByVal Texto As String) As Boolean
        Return ContemSQLInvalido(Texto)
    End Function

    Public Sub PreparaSelectComando(ByVal SQL As String, ByVal MaxRegistros As Integer)
        Banco.PreparaSelectComando(SQL, MaxRegistros)
    End Sub

    Public Sub Insere_Parametro(ByVal Nome As String, ByVal Valor As Object, ByVal Tipo As TiposCampos)
        Banco.Insere_Parametro(Nome, Valor, Tipo)
    End Sub

    Public Function RetornaSelectComando() As DataTable
        Return Banco.RetornaSelectComando()
    End Function
End Class
