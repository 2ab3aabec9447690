Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Helpers shared by the connection classes.
''' </summary>
Public Module ModuloDBA
    ''' <summary>
    ''' The words and characters the program refuses in text that is pasted into SQL: FROM, SELECT,
    ''' INSERT, DELETE, DROP (whole words, any case), ";", "'", "*" and "--".
    ''' </summary>
    Public Function ContemSQLInvalido(ByVal Texto As String) As Boolean
        If String.IsNullOrEmpty(Texto) Then Return False
        If Texto.Contains(";") OrElse Texto.Contains("'") OrElse Texto.Contains("*") OrElse Texto.Contains("--") Then Return True
        Return Regex.IsMatch(Texto, "\b(FROM|SELECT|INSERT|DELETE|DROP)\b", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>A number typed in the local format, written with a decimal point: "1,5" gives "1.5".</summary>
    Public Function NumeroSQL(ByVal Valor As String) As String
        Dim numero As Decimal
        If Not Decimal.TryParse(Valor, NumberStyles.Number, CultureInfo.CurrentCulture, numero) Then
            Decimal.TryParse(Valor, NumberStyles.Number, CultureInfo.InvariantCulture, numero)
        End If
        Return numero.ToString(CultureInfo.InvariantCulture)
    End Function
End Module
