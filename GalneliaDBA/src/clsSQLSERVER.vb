Imports System.Data.Common

''' <summary>
''' A SQL Server database (the external base read by ImportarBancos), through System.Data.SqlClient.
''' </summary>
Public Class clsSQLSERVER
    Inherits clsBANCO

    Public Sub New(ByVal StringConexao As String)
        MyBase.New(StringConexao)
    End Sub

    Protected Overrides ReadOnly Property Fabrica As DbProviderFactory
        Get
            Return System.Data.SqlClient.SqlClientFactory.Instance
        End Get
    End Property

    Public Overrides Function DataSQL(ByVal Data As Date) As String
        ' The yyyyMMdd form has no separators. SQL Server reads it the same under any language or
        ' date-format setting.
        Return FormataData(Data, "\'yyyyMMdd\'", "\'yyyyMMdd HH:mm:ss\'")
    End Function

    Public Overrides Function BooleanSQL(ByVal Valor As Boolean) As String
        ' Written as the number 1 or 0, not a word.
        Return If(Valor, "1", "0")
    End Function
End Class
