Imports Galnelia.DBA

''' <summary>Messages users leave each other (table usuarios_mensagens).</summary>
Public Class UsuariosMensagens
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>The messages to the user that he has not read.</summary>
    Public Function QuantidadeMensagensPendentes(ByVal UsuarioID As Integer) As Integer
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.PreparaSelectComando("select count(*) from usuarios_mensagens where destino_id = @usuario and lido = false", 0)
        bd.Insere_Parametro("@usuario", UsuarioID, TiposCampos.Inteiro)
        Using dt As DataTable = bd.RetornaSelectComando()
            Return CInt(dt.Rows(0)(0))
        End Using
    End Function
End Class
