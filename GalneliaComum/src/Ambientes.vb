''' <summary>The areas whose occupancy the devices count (table ambientes).</summary>
Public Class Ambientes
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Sub SalvaQuantidadeAtual(ByVal AmbienteID As Integer, ByVal Quantidade As Integer)
        AtualizaCampo(minhaSESSAO, "ambientes", AmbienteID, "quantidade_atual", Quantidade)
    End Sub
End Class
