''' <summary>Galnelia.Comum.Empresas under the name GalneliaClube and the forms also use.</summary>
Public Class Empresas
    Inherits Comum.Empresas

    Sub New(ByRef SessaoAtual As Comum.Sessao, Optional ByVal Opcao1 As Boolean = False, Optional ByVal Opcao2 As Boolean = False)
        MyBase.New(SessaoAtual, Opcao1, Opcao2)
    End Sub
End Class
