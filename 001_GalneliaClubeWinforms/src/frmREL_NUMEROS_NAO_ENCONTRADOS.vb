''' <summary>
''' The numbers the devices read that belong to no one, in a period and optionally of one number
''' (Relatorios.DtRelNaoEncontrados).
''' </summary>
Public Class frmREL_NUMEROS_NAO_ENCONTRADOS

    Private Sub frmREL_NUMEROS_NAO_ENCONTRADOS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo(mskDATA_INI, mskDATA_FIM) Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelNaoEncontrados(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), txtNUMERO.Text.Trim)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
