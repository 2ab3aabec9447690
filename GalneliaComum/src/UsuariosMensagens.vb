''' <summary>Messages users leave each other (table usuarios_mensagens).</summary>
Public Class UsuariosMensagens
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>The messages to the user that he has not read.</summary>
    Public Function QuantidadeMensagensPendentes(ByVal UsuarioID As Integer) As Integer
        Return CInt(Valor(minhaSESSAO, "select count(*) from usuarios_mensagens where destino_id = @p0 and lido = false", UsuarioID))
    End Function
End Class
