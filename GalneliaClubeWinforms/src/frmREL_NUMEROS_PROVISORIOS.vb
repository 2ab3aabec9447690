''' <summary>
''' The people with a provisional number, by the start or the end of its validity, or only the
''' expired ones (Relatorios.DtRelNumerosProvisorios).
''' </summary>
Public Class frmREL_NUMEROS_PROVISORIOS
    Inherits frmRELATORIO

    Friend cboTIPO_VALIDADE As secCOMBOBOX = Escolha(130, "Inicial", "Final")
    Friend chkSOMENTE_VENCIDOS As CheckBox = Marca("Somente vencidos", 152)
    Friend txtN_PROVISORIO As secTEXT = Texto(150)
    Friend cboORDEM As secCOMBOBOX = Escolha(130, "Nome", "Nº Provisório")

    Public Sub New()
        Linha("Validade", cboTIPO_VALIDADE)
        Periodo()
        Linha("", chkSOMENTE_VENCIDOS)
        Linha("Nº Provisório", txtN_PROVISORIO)
        Classificacao()
        Linha("Ordem", cboORDEM)
        Monta("Relatório - Números Provisórios")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The expired ones are listed whatever the period.
        Dim inicio, fim As Date
        If Not chkSOMENTE_VENCIDOS.Checked Then
            If Not ConsistePeriodo() Then Exit Sub
            inicio = CDate(mskDATA_INI.Text)
            fim = CDate(mskDATA_FIM.Text)
        End If

        Dim rel = New Clube.Relatorios(DLLSessao).DtRelNumerosProvisorios(cboTIPO_VALIDADE.SelectedIndex, inicio, fim, chkSOMENTE_VENCIDOS.Checked, txtN_PROVISORIO.Text.Trim,
                                                                         Valor(cboCLASSIFICACAO), cboCLASSIFICACAO.Text, cboORDEM.SelectedIndex)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
