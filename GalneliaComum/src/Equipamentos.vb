''' <summary>The access-control equipments (table equipamentos).</summary>
Partial Public Class Equipamentos
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub
End Class
