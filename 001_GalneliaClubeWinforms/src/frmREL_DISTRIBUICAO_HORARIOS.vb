''' <summary>
''' The people of each schedule, of one or of all (Relatorios.DtRelDistribuicaoHorarios).
''' </summary>
Public Class frmREL_DISTRIBUICAO_HORARIOS

    Private Sub frmREL_DISTRIBUICAO_HORARIOS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheCombo(cboHORARIO, "horarios", "nome", , "Todos")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim rel = New Clube.Relatorios(DLLSessao).DtRelDistribuicaoHorarios(Valor(cboHORARIO))
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
