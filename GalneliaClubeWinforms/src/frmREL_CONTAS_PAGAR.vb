''' <summary>
''' The payables expected or due in a period (Relatorios.DtContasPagar).
''' </summary>
Public Class frmREL_CONTAS_PAGAR
    Inherits frmRELATORIO

    ''' <summary>
    ''' The position is sent as the date type: 0 for the expected date, 1 for the due date.
    ''' </summary>
    Friend cboTIPO_DATA As secCOMBOBOX = Escolha(130, "Previsão", "Vencimento")
    ''' <summary>
    ''' Status, order and the two check boxes go to DtContasPagar as raw indexes and flags, so the
    ''' item order of each list is what the report receives.
    ''' </summary>
    Friend cboSTATUS As secCOMBOBOX = Escolha(130, "Todas", "Quitadas", "A quitar")
    Friend cboORDEM As secCOMBOBOX = Escolha(130, "Previsão", "Vencimento", "Credor", "Valor previsto", "Valor pago")
    Friend chkDECRESCENTE As CheckBox = Marca("Decrescente", 112)
    Friend chkAGRUPADO As CheckBox = Marca("Agrupado por credor", 176)

    Public Sub New()
        Linha("Data", cboTIPO_DATA)
        Periodo()
        Empresa()
        Pessoa()
        Linha("Status", cboSTATUS)
        Linha("Ordem", cboORDEM, chkDECRESCENTE)
        Linha("", chkAGRUPADO)
        Monta("Relatório - Contas a Pagar")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo() Then Exit Sub

        ' The company and the person come through Valor. The order index, for example 3 for the
        ' expected value, is paired with chkDECRESCENTE to set its direction.
        Dim rel = New Clube.Relatorios(DLLSessao).DtContasPagar(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboEMPRESA), Valor(cboPESSOA), cboTIPO_DATA.SelectedIndex,
                                                               cboSTATUS.SelectedIndex, cboORDEM.SelectedIndex, chkAGRUPADO.Checked, chkDECRESCENTE.Checked)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
