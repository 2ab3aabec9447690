''' <summary>Galnelia.Comum.Acessos under the name GalneliaClube and the forms also use.</summary>
Public Class Acessos
    Inherits Comum.Acessos

    Sub New(ByRef SessaoAtual As Comum.Sessao, Optional ByVal Opcao As Boolean = False)
        MyBase.New(SessaoAtual, Opcao)
    End Sub
End Class
