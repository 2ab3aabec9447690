''' <summary>Banks (bancos).</summary>
Public Class Bancos
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        ' Every query of this class runs on the session stored here.
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function RetornaDescricao(ByVal ID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "bancos", ID)
    End Function
End Class
