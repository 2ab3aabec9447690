''' <summary>
''' The classifications the people had in a period, by the start or the end of each
''' (Relatorios.DtRelHistoricoClassificacao).
''' </summary>
Public Class frmREL_HISTORICO_CLASSIF
    Inherits frmRELATORIO

    Friend cboTIPO_DATA As secCOMBOBOX = Escolha(130, "Início", "Fim")

    Public Sub New()
        Linha("Data", cboTIPO_DATA)
        Periodo()
        Pessoa()
        Classificacao()
        Monta("Relatório - Histórico de Classificações")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo() Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelHistoricoClassificacao(cboTIPO_DATA.SelectedIndex, CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text),
                                                                             ValorOuNada(cboPESSOA), cboPESSOA.Text, Valor(cboCLASSIFICACAO), cboCLASSIFICACAO.Text)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
