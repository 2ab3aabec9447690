''' <summary>Galnelia.Comum.Pessoas under the name GalneliaClube and the forms also use.</summary>
Public Class Pessoas
    Inherits Comum.Pessoas

    Sub New(ByRef SessaoAtual As Comum.Sessao)
        MyBase.New(SessaoAtual)
    End Sub
End Class
