''' <summary>Numbers written out in words. The receipt creates it and calls nothing on it.</summary>
Public Class NumeroExtenso
    Sub New(ByRef SessaoAtual As Sessao)
    End Sub
End Class
