''' <summary>The user-named grouping list 3 of people (table filtro3), with the processes it runs on access.</summary>
Partial Public Class Filtro3
    ''' <summary>
    ''' The session that every call to IncluiFiltro, LocalizaFiltro and DescricaoPorID in this class
    ''' goes through; the constructor sets it once.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirFiltro3(ByVal Dados As stuFILTRO3) As ResultadoGravacaoFiltro3
        ' No check runs here; Sucesso is returned whatever IncluiFiltro does with the description
        ' and the two process ids.
        IncluiFiltro(minhaSESSAO, "filtro3", Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
        Return ResultadoGravacaoFiltro3.Sucesso
    End Function

    Public Function LocalizarFiltro3(ByVal Filtro3ID As Integer, ByRef Dados As stuFILTRO3) As Boolean
        ' Dados comes in ByRef, so LocalizaFiltro can fill its three members in place; the Boolean
        ' it returns is passed straight through.
        Return LocalizaFiltro(minhaSESSAO, "filtro3", Filtro3ID, Dados.Descricao, Dados.ProcessoLiberadoID, Dados.ProcessoNegadoID)
    End Function

    Public Function RetornaDescricao(ByVal Filtro3ID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "filtro3", Filtro3ID)
    End Function
End Class
