''' <summary>The classes people join (tables turmas and pessoas_turmas).</summary>
Partial Public Class Turmas
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>The device ids of turmas.equipamentos ("1,4,7").</summary>
    Public Function EquipsStringToLista(ByVal Equipamentos As String) As List(Of Integer)
        Dim lista As New List(Of Integer)
        Dim id As Integer
        For Each item As String In If(Equipamentos, "").Split(","c)
            If Integer.TryParse(item.Trim, id) Then lista.Add(id)
        Next
        Return lista
    End Function

    Public Sub ExcluirPessoasTurmas(ByVal PessoaID As Integer)
        Exclui(minhaSESSAO, "pessoas_turmas", "pessoa_id", PessoaID)
    End Sub

    Public Sub IncluirPessoaTurma(ByVal PessoaID As Integer, ByVal TurmaID As Integer)
        Inclui(minhaSESSAO, "pessoas_turmas", "pessoa_id", PessoaID, "turma_id", TurmaID)
    End Sub

    ''' <summary>The person's classes as "(3,7)"; "" when none.</summary>
    Public Function RetornaTurmasPessoa(ByVal PessoaID As Integer) As String
        Return ListaIds(minhaSESSAO, "select turma_id from pessoas_turmas where pessoa_id = @p0 order by 1", PessoaID)
    End Function

    ''' <summary>True while the class has room for the person: fewer other members than quantidade_max (none set = no limit).</summary>
    Public Function VerificaLimiteTurma(ByVal TurmaID As Integer, ByVal PessoaID As Integer) As Boolean
        Dim maximo As Integer = CInt(If(Valor(minhaSESSAO, "select quantidade_max from turmas where id = @p0", TurmaID), 0))
        If maximo <= 0 Then Return True
        Return CInt(Valor(minhaSESSAO, "select count(*) from pessoas_turmas where turma_id = @p0 and pessoa_id <> @p1", TurmaID, PessoaID)) < maximo
    End Function

    ''' <summary>
    ''' True when the class asks no service (turmas.servico_id) or the person, or the holder of
    ''' whom the person is a dependant, is linked to it.
    ''' </summary>
    Public Function VerificaServicoTurma(ByVal TurmaID As Integer, ByVal PessoaID As Integer) As Boolean
        Dim servico As Object = Valor(minhaSESSAO, "select servico_id from turmas where id = @p0", TurmaID)
        If servico Is Nothing Then Return True
        Return Valor(minhaSESSAO, "select pessoa_id from pessoas_servicos where servico_id = @p0 and (pessoa_id = @p1 or pessoa_id in (select pessoa_id from pessoas_dependentes where dependente_id = @p1))", CInt(servico), PessoaID) IsNot Nothing
    End Function
End Class
