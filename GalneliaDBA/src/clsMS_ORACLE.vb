Imports System.Data.Common
Imports System.Text.RegularExpressions

''' <summary>
''' An Oracle database through Microsoft's System.Data.OracleClient (ImportarBancos,
''' TiposBancoDeDados.Oracle).
''' </summary>
Public Class clsMS_ORACLE
    Inherits clsBANCO

    Public Sub New(ByVal StringConexao As String)
        MyBase.New(StringConexao)
    End Sub

    Protected Overrides ReadOnly Property Fabrica As DbProviderFactory
        Get
            Return System.Data.OracleClient.OracleClientFactory.Instance
        End Get
    End Property

    Protected Overrides Function Marcador(ByVal Nome As String) As String
        ' Atualiza's generated placeholders become ":p0", ":p1" and so on.
        Return ":" & Nome
    End Function

    Protected Overrides Function AjustaMarcadores(ByVal SQL As String) As String
        ' \w+ takes letters, digits and underscores, so "@data_ini" becomes ":data_ini".
        Return Regex.Replace(SQL, "@(\w+)", ":$1")
    End Function

    Public Overrides Function DataSQL(ByVal Data As Date) As String
        ' Always written with the time, unlike FormataData, so midnight shows as 00:00:00. HH24
        ' reads the 24-hour value.
        Return "to_date(" & Data.ToString("\'yyyy-MM-dd HH:mm:ss\'", Globalization.CultureInfo.InvariantCulture) & ", 'YYYY-MM-DD HH24:MI:SS')"
    End Function

    Public Overrides Function BooleanSQL(ByVal Valor As Boolean) As String
        Return If(Valor, "1", "0")
    End Function
End Class
