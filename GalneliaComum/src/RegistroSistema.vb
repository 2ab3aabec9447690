''' <summary>
''' What a registration would grant: a monthly due date and limits on the people registered. A
''' registration is a key issued and checked by the maker, which this program cannot reach; none
''' exists here (Sessao.EhSistemaRegistrado), so there is no due date to warn of and no limit the
''' key sets.
''' </summary>
Public Class RegistroSistema
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>True with the due date when a registered copy's monthly registration is about to expire.</summary>
    Public Function MostrarAvisoRegistroMensalidade(ByRef DataVencimento As String) As Boolean
        DataVencimento = ""
        Return False
    End Function

    ''' <summary>True when the registration limits the people (or visitors) and the base has reached it; 0 = no limit.</summary>
    Public Function ConsultaLimitePessoas(ByRef LimiteGeral As Integer, ByRef LimiteVisitante As Integer, ByVal Visitante As Boolean) As Boolean
        LimiteGeral = 0
        LimiteVisitante = 0
        Return False
    End Function
End Class
