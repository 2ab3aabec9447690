''' <summary>Banks (bancos).</summary>
Public Class Bancos
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function RetornaDescricao(ByVal ID As Integer) As String
        Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select descricao from bancos where id = " & ID.ToString)
            If dt.Rows.Count = 0 Then Return ""
            Return dt.Rows(0)("descricao").ToString
        End Using
    End Function
End Class
