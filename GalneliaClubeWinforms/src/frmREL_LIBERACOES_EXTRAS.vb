''' <summary>
''' The extra releases starting or ending in a period (or all of them when it is left blank)
''' (Relatorios.DtRelLiberacoesExtras).
''' </summary>
Public Class frmREL_LIBERACOES_EXTRAS
    Inherits frmRELATORIO

    Friend cboTIPO_DATA As secCOMBOBOX = Escolha(130, "Data inicial", "Data final")

    Public Sub New()
        Linha("Data", cboTIPO_DATA)
        Periodo()
        Classificacao()
        Pessoa()
        Turma()
        Monta("Relatório - Liberações Extras")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim inicio, fim As Date
        If Not LePeriodoOpcional(inicio, fim) Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelLiberacoesExtras(inicio, fim, cboTIPO_DATA.SelectedIndex, Valor(cboCLASSIFICACAO), Valor(cboPESSOA), Valor(cboTURMA))
        MostraRelatorio(Me.Text, rel.DT, If(inicio = Nothing, "", TextoPeriodo()), rel.Logo)
    End Sub

End Class
