''' <summary>The functions an equipment's keys mark on a record (table equipamentos_funcoes).</summary>
Public Class EquipamentosFuncoes
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>The id of the function with that code, 0 when there is none.</summary>
    Public Function RetornaID(ByVal Codigo As String) As Integer
        Return CInt(If(Valor(minhaSESSAO, "select id from equipamentos_funcoes where codigo = @p0 order by id", CInt(Codigo)), 0))
    End Function
End Class
