''' <summary>The windows of a schedule (table horarios_itens) and the devices each applies to.</summary>
Partial Public Class HorariosItens
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>The devices the item is limited to, as "(1,2)"; "" when it covers all.</summary>
    Public Function RetornaLigacoesEquipamentos(ByVal HorarioItemID As Integer) As String
        Return Ligacoes(HorarioItemID, False)
    End Function

    ''' <summary>The devices its minimum interval applies to, as "(1,2)"; "" when all.</summary>
    Public Function RetornaLigacoesEquipamentosTempoMinimo(ByVal HorarioItemID As Integer) As String
        Return Ligacoes(HorarioItemID, True)
    End Function

    Private Function Ligacoes(ByVal HorarioItemID As Integer, ByVal TempoMinimo As Boolean) As String
        Return ListaIds(minhaSESSAO, "select equipamento_id from horarios_itens_equipamentos where horario_item_id = @p0 and tempo_minimo = @p1 order by 1", HorarioItemID, TempoMinimo)
    End Function
End Class
