''' <summary>
''' The accesses the devices did not confirm, in a period, optionally of one person, some devices
''' and hours (Relatorios.DtRelInconformidades).
''' </summary>
Public Class frmREL_INCONFORMIDADES
    Inherits frmRELATORIO

    Public Sub New()
        Periodo()
        Horario()
        Pessoa()
        Equipamentos(94)
        Monta("Relatório - Inconformidades")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo() Then Exit Sub

        Dim equipamentos As List(Of String) = EquipamentosMarcados(clbEQUIPAMENTOS).ConvertAll(Function(id) id.ToString)
        Dim rel = New Clube.Relatorios(DLLSessao).DtRelInconformidades(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), ValorOuNada(cboPESSOA), cboPESSOA.Text,
                                                                      equipamentos, mskHORA_INI.Text, mskHORA_FIM.Text)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
