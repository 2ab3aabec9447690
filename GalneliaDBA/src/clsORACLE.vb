''' <summary>
''' The Oracle database of the Virtuous system (ImportarBancos, TiposBancoDeDados.VirtuousOracle).
''' Oracle's own client is not available, so it goes through the same provider as clsMS_ORACLE.
''' </summary>
Public Class clsORACLE
    Inherits clsMS_ORACLE

    Public Sub New(ByVal StringConexao As String)
        MyBase.New(StringConexao)
    End Sub
End Class
