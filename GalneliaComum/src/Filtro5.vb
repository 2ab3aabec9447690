''' <summary>The user-named grouping list 5 of people (table filtro5), with the processes it runs on access.</summary>
Partial Public Class Filtro5
    ''' <summary>
    ''' The session that every call to IncluiFiltro, LocalizaFiltro and DescricaoPorID in this class
    ''' goes through; the constructor sets it once.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirFiltro5(ByVal Dados As stuFILTRO5) As ResultadoGravacaoFiltro5
        ' No check runs here; Sucesso is returned whatever IncluiFiltro does with the description
        ' and the two process ids.
        IncluiFiltro(minhaSESSAO, "filtro5", Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
        Return ResultadoGravacaoFiltro5.Sucesso
    End Function

    Public Function LocalizarFiltro5(ByVal Filtro5ID As Integer, ByRef Dados As stuFILTRO5) As Boolean
        ' Dados comes in ByRef, so LocalizaFiltro can fill its three members in place; the Boolean
        ' it returns is passed straight through.
        Return LocalizaFiltro(minhaSESSAO, "filtro5", Filtro5ID, Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
    End Function

    Public Function RetornaDescricao(ByVal Filtro5ID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "filtro5", Filtro5ID)
    End Function
End Class
