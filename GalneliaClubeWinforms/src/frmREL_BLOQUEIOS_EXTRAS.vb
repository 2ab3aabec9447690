''' <summary>
''' The extra blocks due, starting or ending in a period; the report fills the template itself
''' (Relatorios.DtRelBloqueiosExtras).
''' </summary>
Public Class frmREL_BLOQUEIOS_EXTRAS
    Inherits frmRELATORIO

    ''' <summary>
    ''' The position of the choice is passed as the date type: 0 for the due date, 1 for the start
    ''' date and 2 for the end date, in the order listed here.
    ''' </summary>
    Friend cboTIPO_DATA As secCOMBOBOX = Escolha(130, "Vencimento", "Data inicial", "Data final")

    Public Sub New()
        Linha("Data", cboTIPO_DATA)
        Periodo()
        Classificacao()
        Pessoa()
        Turma()
        Monta("Relatório - Bloqueios Extras")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Nothing is built unless the period check passes, and only then are the two date boxes
        ' read with CDate.
        If Not ConsistePeriodo() Then Exit Sub

        ' DtRelBloqueiosExtras fills this report object instead of returning a table. The Using
        ' block disposes of it once Exibe returns.
        Using nRelatorio As New Stimulsoft.Report.StiReport
            Call New Clube.Relatorios(DLLSessao).DtRelBloqueiosExtras(cboTIPO_DATA.SelectedIndex, CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text),
                                                                      cboCLASSIFICACAO.Text, Valor(cboCLASSIFICACAO), cboPESSOA.Text, Valor(cboPESSOA),
                                                                      nRelatorio, Valor(cboTURMA))
            Exibe(nRelatorio, Me.Text, Nothing)
        End Using
    End Sub

End Class
