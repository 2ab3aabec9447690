''' <summary>The user-named grouping list 2 of people (table filtro2), with the processes it runs on access.</summary>
Partial Public Class Filtro2
    ''' <summary>
    ''' The session that every call to IncluiFiltro, LocalizaFiltro and DescricaoPorID in this class
    ''' goes through; the constructor sets it once.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirFiltro2(ByVal Dados As stuFILTRO2) As ResultadoGravacaoFiltro2
        ' No check runs here; Sucesso is returned whatever IncluiFiltro does with the description
        ' and the two process ids.
        IncluiFiltro(minhaSESSAO, "filtro2", Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
        Return ResultadoGravacaoFiltro2.Sucesso
    End Function

    Public Function LocalizarFiltro2(ByVal Filtro2ID As Integer, ByRef Dados As stuFILTRO2) As Boolean
        ' Dados comes in ByRef, so LocalizaFiltro can fill its three members in place; the Boolean
        ' it returns is passed straight through.
        Return LocalizaFiltro(minhaSESSAO, "filtro2", Filtro2ID, Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
    End Function

    Public Function RetornaDescricao(ByVal Filtro2ID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "filtro2", Filtro2ID)
    End Function
End Class
