''' <summary>
''' The accesses of a period counted per day and classification, or per hour of the day
''' (Relatorios.DtEstatisticaDiaClassif, DtEstatisticaMaiorMovimento).
''' </summary>
Public Class frmESTATISTICAS
    Inherits frmRELATORIO

    ''' <summary>
    ''' Item order matters: index 0 runs the per-day report in btnOK_Click, and any other index runs
    ''' the busiest-hours one.
    ''' </summary>
    Friend cboTIPO As secCOMBOBOX = Escolha(250, "Acessos por dia e classificação", "Horários de maior movimento")

    Public Sub New()
        ' Filter rows are added in display order, and Monta then builds the screen with its title.
        Linha("Relatório", cboTIPO)
        Periodo()
        Equipamento()
        Empresa()
        Classificacao()
        Filtros()
        Monta("Relatório - Estatísticas")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Stops on an invalid period before the CDate calls below, which would throw on a
        ' malformed date.
        If Not ConsistePeriodo() Then Exit Sub

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim rel As Clube.Relatorios.stuRELATORIO

        If cboTIPO.SelectedIndex = 0 Then
            rel = relatorio.DtEstatisticaDiaClassif(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboEQUIPAMENTO), Valor(cboEMPRESA), Valor(cboCLASSIFICACAO),
                                                    Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5))
        Else
            rel = relatorio.DtEstatisticaMaiorMovimento(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboEQUIPAMENTO), Valor(cboEMPRESA), Valor(cboCLASSIFICACAO),
                                                        Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5))
        End If

        ' The report title joins the window title and the chosen type, e.g. "Relatório -
        ' Estatísticas - Horários de maior movimento".
        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.DT, TextoPeriodo(), rel.Logo)
    End Sub

End Class
