''' <summary>Bank and cash accounts (contas_correntes; 1 is the cash desk).</summary>
Public Class ContasCorrentes
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function RetornaDescricao(ByVal ID As Integer) As String
        Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select descricao from contas_correntes where id = " & ID.ToString)
            If dt.Rows.Count = 0 Then Return ""
            Return dt.Rows(0)("descricao").ToString
        End Using
    End Function

    ''' <summary>The balance the account started with (0 when not set).</summary>
    Public Function RetornaSaldoInicial(ByVal ID As Integer) As Double
        Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select saldo_inicial from contas_correntes where id = " & ID.ToString)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("saldo_inicial")) Then Return 0
            Return CDbl(dt.Rows(0)("saldo_inicial"))
        End Using
    End Function
End Class
