''' <summary>
''' The people with a provisional number, by the start or the end of its validity, or only the
''' expired ones (Relatorios.DtRelNumerosProvisorios).
''' </summary>
Public Class frmREL_NUMEROS_PROVISORIOS

    Private Sub frmREL_NUMEROS_PROVISORIOS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheClassificacoes(cboCLASSIFICACAO)
        cboTIPO_VALIDADE.SelectedIndex = 0
        cboORDEM.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The expired ones are listed whatever the period.
        Dim inicio, fim As Date
        If Not chkSOMENTE_VENCIDOS.Checked Then
            If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub
            inicio = CDate(mskDATA_INI.Text)
            fim = CDate(mskDATA_FIM.Text)
        End If

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelNumerosProvisorios(cboTIPO_VALIDADE.SelectedIndex, inicio, fim, chkSOMENTE_VENCIDOS.Checked, txtN_PROVISORIO.Text.Trim,
                                                                         Valor(cboCLASSIFICACAO), cboCLASSIFICACAO.Text, cboORDEM.SelectedIndex)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
