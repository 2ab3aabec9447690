''' <summary>The devices of one access level and the schedule on each (niveis_itens), for the level combos of the person record and of the special settings.</summary>
Public Class frmMINI_NIVEL
    Inherits frmMINI

    Public Sub New()
        Me.Name = "frmMINI_NIVEL"
    End Sub

    Public Sub Carrega_nivel(ByVal NivelID As Integer)
        Dim descricao As String = New Comum.Consultas(DLLSessao).RetornaTabela("select descricao from niveis where id = " & NivelID.ToString, 0, False).Rows(0)(0).ToString
        Mostra(DLLSessao.TraduzPalavra("Nível de Acesso") & ": " & descricao,
               "select e.descricao as ""Equipamento"", h.nome as ""Horário"" from niveis_itens ni" &
               " join equipamentos e on e.id = ni.equipamento_id left join horarios h on h.id = ni.horario_id" &
               " where ni.nivel_id = " & NivelID.ToString & " order by e.descricao")
    End Sub
End Class
