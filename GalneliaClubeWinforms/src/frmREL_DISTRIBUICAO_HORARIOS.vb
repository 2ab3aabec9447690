''' <summary>
''' The people of each schedule, of one or of all (Relatorios.DtRelDistribuicaoHorarios).
''' </summary>
Public Class frmREL_DISTRIBUICAO_HORARIOS
    Inherits frmRELATORIO

    Friend cboHORARIO As secCOMBOBOX = Tabela("horarios", "nome", "Todos")

    Public Sub New()
        Linha("Horário", cboHORARIO)
        Monta("Relatório - Distribuição de Horários")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim rel = New Clube.Relatorios(DLLSessao).DtRelDistribuicaoHorarios(Valor(cboHORARIO))
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
