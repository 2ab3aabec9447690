Imports System.Data.Common

''' <summary>
''' The program's own database on PostgreSQL, through Npgsql.
''' </summary>
Public Class clsPOSTGRESQL
    Inherits clsBANCO

    ''' <summary>
    ''' The connections take no part in an ambient transaction: under Mono, opening a NetTcp channel or service host
    ''' leaves on that thread a transaction scope that is never committed, which would swallow what is written after.
    ''' </summary>
    Public Sub New(ByVal StringConexao As String)
        MyBase.New(StringConexao & ";Enlist=false")
    End Sub

    Protected Overrides ReadOnly Property Fabrica As DbProviderFactory
        Get
            Return Npgsql.NpgsqlFactory.Instance
        End Get
    End Property

    Protected Overrides Function LimitaSQL(ByVal SQL As String, ByVal MaxRegistros As Integer) As String
        Return SQL.TrimEnd().TrimEnd(";"c) & " LIMIT " & MaxRegistros
    End Function

    ''' <summary>'yyyy-MM-dd', or 'yyyy-MM-dd HH:mm:ss' when the value has a time.</summary>
    Public Overrides Function DataSQL(ByVal Data As Date) As String
        Return FormataData(Data, "\'yyyy-MM-dd\'", "\'yyyy-MM-dd HH:mm:ss\'")
    End Function

    ''' <summary>true/false: valid in PostgreSQL and in a DataView.RowFilter alike.</summary>
    Public Overrides Function BooleanSQL(ByVal Valor As Boolean) As String
        Return If(Valor, "true", "false")
    End Function
End Class
