''' <summary>The times of one schedule (horarios_itens), for the schedule combos of the person record and of the special settings.</summary>
Public Class frmMINI_HOR
    Inherits frmMINI

    Public Sub New()
        Me.Name = "frmMINI_HOR"
    End Sub

    Public Sub Carrega_horario(ByVal HorarioID As Integer)
        Dim nome As String = New Comum.Consultas(DLLSessao).RetornaTabela("select nome from horarios where id = " & HorarioID.ToString, 0, False).Rows(0)(0).ToString
        Mostra(DLLSessao.TraduzPalavra("Horário") & ": " & nome,
               "select inicio as ""Início"", fim as ""Fim"", domingo as ""Dom"", segunda as ""Seg"", terca as ""Ter"", quarta as ""Qua""," &
               " quinta as ""Qui"", sexta as ""Sex"", sabado as ""Sáb"" from horarios_itens where horario_id = " & HorarioID.ToString & " order by ciclo, inicio")
    End Sub
End Class
