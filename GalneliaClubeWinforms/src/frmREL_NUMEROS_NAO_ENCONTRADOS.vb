''' <summary>
''' The numbers the devices read that belong to no one, in a period and optionally of one number
''' (Relatorios.DtRelNaoEncontrados).
''' </summary>
Public Class frmREL_NUMEROS_NAO_ENCONTRADOS
    Inherits frmRELATORIO

    Friend txtNUMERO As secTEXT = Texto(150)

    Public Sub New()
        Periodo()
        Linha("Número", txtNUMERO)
        Monta("Relatório - Números Não Encontrados")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo() Then Exit Sub

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelNaoEncontrados(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), txtNUMERO.Text.Trim)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
