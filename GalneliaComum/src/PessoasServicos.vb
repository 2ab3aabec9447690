''' <summary>The services people are linked to (table pessoas_servicos).</summary>
Public Class PessoasServicos
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Unlinks every service of the person.</summary>
    Public Sub ExcluirPessoaServico(ByVal PessoaID As Integer)
        Exclui(minhaSESSAO, "pessoas_servicos", "pessoa_id", PessoaID)
    End Sub
End Class
