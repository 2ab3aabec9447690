''' <summary>Bank and cash accounts (contas_correntes; 1 is the cash desk).</summary>
Public Class ContasCorrentes
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function RetornaDescricao(ByVal ID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "contas_correntes", ID)
    End Function

    ''' <summary>The balance the account started with (0 when not set).</summary>
    Public Function RetornaSaldoInicial(ByVal ID As Integer) As Double
        Return CDbl(If(Valor(minhaSESSAO, "select saldo_inicial from contas_correntes where id = @p0", ID), 0))
    End Function
End Class
