''' <summary>A SQL Server Compact base past its people limit (modPUBLICO.UltrapassaLimitePessoasSQLCE).</summary>
Public Class frmAVISO_LIMITE_PESSOAS
    Inherits frmAVISO

    Public Sub New()
        MyBase.New("Limite de Pessoas", "O banco de dados SQL Server Compact chegou ao limite de pessoas. Para incluir mais pessoas, passe a usar outro banco de dados.")
    End Sub
End Class
