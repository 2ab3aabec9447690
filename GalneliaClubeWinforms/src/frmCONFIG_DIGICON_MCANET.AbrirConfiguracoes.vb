' Loads one device's stored data and configuration, and lays out the configuration form.
' AbrirConfiguracoes fills _dadosEquipamento, which AjustarTela later reads for its Catraca flag,
' so it must run first for that checkbox to match the loaded device.
#Region " Imports "

Imports Galnelia.ControlsNet
Imports Galnelia.Comum

#End Region

Partial Public Class frmCONFIG_DIGICON_MCANET
    Inherits System.Windows.Forms.Form

#Region " Controles "

#End Region

#Region " Atributos "

#End Region

#Region " Métodos Públicos "

    Public Sub AbrirConfiguracoes(ByVal equipamentoId As Integer)

        Dim objEquipamentos As New Equipamentos(DLLSessao)
        objEquipamentos.LocalizarEquipamento(equipamentoId, _dadosEquipamento)

        ' The configuration is derived from the device data just located, so the lookup must come
        ' first.
        _configuracoesEquipamento = _digicon.RetornarConfig(_dadosEquipamento)

    End Sub

#End Region

#Region " Métodos "

    Private Sub AjustarTela()

        CentralizaObjeto(pnlCOMUNICANDO, Me)
        CentralizaObjeto(pnlOPCOES_CRIPTOGRAFIA, Me)
        CentralizaObjeto(pnlOPCOES_BIOMETRIA, Me)
        CentralizaObjeto(pnlOPCOES_PROXIMIDADE, Me)
        CentralizaObjeto(pnlACIONAR_SAIDAS, Me)
        CentralizaObjeto(pnlTEMPO_ACIONAMENTO, pnlACIONAR_SAIDAS)

        ' The keyboard, biometrics and encryption selectors all take the proximity selector's
        ' position.
        lblFUNCAO_TECLADO.Location = lblTIPO_PROXIMIDADE.Location
        cboFUNCAO_TECLADO.Location = cboTIPO_PROXIMIDADE.Location

        lblFUNCAO_BIOMETRIA.Location = lblTIPO_PROXIMIDADE.Location
        cboFUNCAO_BIOMETRIA.Location = cboTIPO_PROXIMIDADE.Location

        lblTIPO_CRIPTOGRAFIA.Location = lblTIPO_PROXIMIDADE.Location
        cboTIPO_CRIPTOGRAFIA.Location = cboTIPO_PROXIMIDADE.Location

        ' For example, "GERAL" becomes "Geral".
        tabGERAL.Text = tabGERAL.Text.Substring(0, 1).ToUpper + tabGERAL.Text.Substring(1).ToLower

        ' The backup range defaults to one month ago at midnight through the current date and
        ' time.
        mskDATA_BACKUP_INI.Text = DateTime.Now.AddMonths(-1).ToString("dd/MM/yyyy")
        mskHORA_BACKUP_INI.Text = "00:00"

        mskDATA_BACKUP_FIM.Text = DateTime.Now.ToString("dd/MM/yyyy")
        mskHORA_BACKUP_FIM.Text = DateTime.Now.ToString("HH:mm")

        chkCATRACA_INVERTIDA.Visible = _dadosEquipamento.Catraca

    End Sub

#End Region

End Class
