''' <summary>The marital states (table estado_civil).</summary>
Partial Public Class EstadosCivis
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirEstadoCivil(ByVal Dados As stuESTADOCIVIL) As ResultadoGravacaoEstCivil
        ' Blank or whitespace-only descriptions are rejected before anything is written, so the
        ' table never gets an empty entry.
        If String.IsNullOrWhiteSpace(Dados.Descricao) Then Return ResultadoGravacaoEstCivil.DescricaoVazia
        ' Whatever Inclui returns is not inspected; once the description passes, the result is
        ' always Sucesso.
        Inclui(minhaSESSAO, "estado_civil", "descricao", Dados.Descricao)
        Return ResultadoGravacaoEstCivil.Sucesso
    End Function

    Public Function RetornaDescricao(ByVal EstadoCivilID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "estado_civil", EstadoCivilID)
    End Function
End Class
