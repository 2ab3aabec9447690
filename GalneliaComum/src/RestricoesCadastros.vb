''' <summary>
''' What a user may not do on the register screens (table usuarios_restricoes_cadastros: a screen
''' and an action; the person screen of one classification has tela Pessoas and its id).
''' </summary>
Partial Public Class RestricoesCadastros
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>True when the action on the screen is barred to the user.</summary>
    Public Function VerificaRestricaoCadastro(ByVal UsuarioID As Integer, ByVal Tela As TiposTelasCadastro, ByVal Acao As TiposAcao) As Boolean
        Return Restrito(UsuarioID, Tela, 0, Acao)
    End Function

    ''' <summary>True when the action on the person screen of that classification is barred to the user.</summary>
    Public Function VerificaRestricaoCadastro(ByVal UsuarioID As Integer, ByVal ClassificacaoID As Integer, ByVal Acao As TiposAcao) As Boolean
        Return Restrito(UsuarioID, TiposTelasCadastro.Pessoas, ClassificacaoID, Acao)
    End Function

    Private Function Restrito(ByVal UsuarioID As Integer, ByVal Tela As TiposTelasCadastro, ByVal ClassificacaoID As Integer, ByVal Acao As TiposAcao) As Boolean
        Return Valor(minhaSESSAO, "select usuario_id from usuarios_restricoes_cadastros where usuario_id = @p0 and tela = @p1 and classificacao_id = @p2 and acao = @p3",
                     UsuarioID, CInt(Tela), ClassificacaoID, CInt(Acao)) IsNot Nothing
    End Function
End Class
