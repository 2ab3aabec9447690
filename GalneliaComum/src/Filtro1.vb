''' <summary>The user-named grouping list 1 of people (table filtro1), with the processes it runs on access.</summary>
Partial Public Class Filtro1
    ''' <summary>
    ''' The session that every call to IncluiFiltro, LocalizaFiltro and DescricaoPorID in this class
    ''' goes through; the constructor sets it once.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirFiltro1(ByVal Dados As stuFILTRO1) As ResultadoGravacaoFiltro1
        ' No check runs here; Sucesso is returned whatever IncluiFiltro does with the description
        ' and the two process ids.
        IncluiFiltro(minhaSESSAO, "filtro1", Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
        Return ResultadoGravacaoFiltro1.Sucesso
    End Function

    Public Function LocalizarFiltro1(ByVal Filtro1ID As Integer, ByRef Dados As stuFILTRO1) As Boolean
        ' Dados comes in ByRef, so LocalizaFiltro can fill its three members in place; the Boolean
        ' it returns is passed straight through.
        Return LocalizaFiltro(minhaSESSAO, "filtro1", Filtro1ID, Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
    End Function

    Public Function RetornaDescricao(ByVal Filtro1ID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "filtro1", Filtro1ID)
    End Function
End Class
