Imports System.Data.Common

''' <summary>
''' A Microsoft Access file through System.Data.OleDb (ImportarBancos). Parameters are
''' positional: they bind in the order they are added.
''' </summary>
Public Class clsACCESS
    Inherits clsBANCO

    Public Sub New(ByVal StringConexao As String)
        MyBase.New(StringConexao)
    End Sub

    Protected Overrides ReadOnly Property Fabrica As DbProviderFactory
        Get
            Return System.Data.OleDb.OleDbFactory.Instance
        End Get
    End Property

    Protected Overrides Function Marcador(ByVal Nome As String) As String
        Return "?"
    End Function

    Public Overrides Function DataSQL(ByVal Data As Date) As String
        Return FormataData(Data, "\#yyyy-MM-dd\#", "\#yyyy-MM-dd HH:mm:ss\#")
    End Function

    Public Overrides Function BooleanSQL(ByVal Valor As Boolean) As String
        Return If(Valor, "True", "False")
    End Function
End Class
