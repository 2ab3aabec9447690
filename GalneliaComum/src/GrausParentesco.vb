''' <summary>The degrees of kinship of dependants (table grau_parentesco).</summary>
Public Class GrausParentesco
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function RetornaDescricao(ByVal GrauParentescoID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "grau_parentesco", GrauParentescoID)
    End Function

    ''' <summary>The id of the degree with that description, or 0 (e.g. for "(Em Branco)").</summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        Return IDPorDescricao(minhaSESSAO, "grau_parentesco", Descricao)
    End Function
End Class
