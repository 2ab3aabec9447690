''' <summary>The classifications of people (table classificacoes; id 1 is "Visitante").</summary>
Partial Public Class Classificacoes
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirClassificacao(ByVal Dados As stuCLASSIF) As ResultadoGravacaoClassif
        Inclui(minhaSESSAO, "classificacoes", "descricao", Dados.Descricao)
        Return ResultadoGravacaoClassif.Sucesso
    End Function

    Public Function AlterarClassificacao(ByVal ClassificacaoID As Integer, ByVal Dados As stuCLASSIF) As ResultadoGravacaoClassif
        AtualizaCampo(minhaSESSAO, "classificacoes", ClassificacaoID, "descricao", Dados.Descricao)
        Return ResultadoGravacaoClassif.Sucesso
    End Function

    Public Function RetornaDescricao(ByVal ClassificacaoID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "classificacoes", ClassificacaoID)
    End Function

    ''' <summary>The id of the classification with that description, or 0.</summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        Return IDPorDescricao(minhaSESSAO, "classificacoes", Descricao)
    End Function

    ''' <summary>True when people of the classification must be linked to a service (classificacoes.exigir_servicos).</summary>
    Public Function VerificarExigirServicos(ByVal ClassificacaoID As Integer) As Boolean
        Return CBool(If(Valor(minhaSESSAO, "select exigir_servicos from classificacoes where id = @p0", ClassificacaoID), False))
    End Function
End Class
