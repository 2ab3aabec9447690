''' <summary>The user-named grouping list 4 of people (table filtro4), with the processes it runs on access.</summary>
Partial Public Class Filtro4
    ''' <summary>
    ''' The session that every call to IncluiFiltro, LocalizaFiltro and DescricaoPorID in this class
    ''' goes through; the constructor sets it once.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirFiltro4(ByVal Dados As stuFILTRO4) As ResultadoGravacaoFiltro4
        ' No check runs here; Sucesso is returned whatever IncluiFiltro does with the description
        ' and the two process ids.
        IncluiFiltro(minhaSESSAO, "filtro4", Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
        Return ResultadoGravacaoFiltro4.Sucesso
    End Function

    Public Function LocalizarFiltro4(ByVal Filtro4ID As Integer, ByRef Dados As stuFILTRO4) As Boolean
        ' Dados comes in ByRef, so LocalizaFiltro can fill its three members in place; the Boolean
        ' it returns is passed straight through.
        Return LocalizaFiltro(minhaSESSAO, "filtro4", Filtro4ID, Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
    End Function

    Public Function RetornaDescricao(ByVal Filtro4ID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "filtro4", Filtro4ID)
    End Function
End Class
