Partial Class frmCONFIG_DIGICON_MCANET
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkEQUIPAMENTO_NAO_USA_DISPLAY As System.Windows.Forms.CheckBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents pnlOPCOES_BIOMETRIA As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents nudNIVEL_CONFERENCIA_BIOMETRICA As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents btnOPCOES_BIOMETRIA_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lblPorcento As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cboQUANTIDADEMAXIMA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblCATRACA_TEMPO_ACIONAMENTO As System.Windows.Forms.Label
    Friend WithEvents nudCATRACA_TEMPO_ACIONAMENTO As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLEITOR_URNA As System.Windows.Forms.CheckBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cboMODOCONTROLE As Galnelia.ControlsNet.secCOMBOBOX

    Friend WithEvents pnlOPCOES_PROXIMIDADE As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents cboOPCOES_PROXIMIDADE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR_OPCOES_PROX As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkCADASTRARBIOMETRIASONLINE As System.Windows.Forms.CheckBox
    Friend WithEvents chkCADASTROBIOMETRIAEXIGEMASTER As System.Windows.Forms.CheckBox
    Friend WithEvents txtMENSAGEMPADRAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cboTIPOMENSAGEM As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents pnlMENSAGENS_PADRAO As System.Windows.Forms.Panel
    Friend WithEvents lstACIONAMENTOS As System.Windows.Forms.ListBox
    Friend WithEvents Label225 As System.Windows.Forms.Label
    Friend WithEvents cboACIONAMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents pnlTIPO_ACIONAMENTO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents pnlCONFIG_ENTRADA_DIGITAL As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lnkOPCOES_ENTRADA_DIGITAL As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSAIDAS As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents cboEXECUTAR As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboACIONAR_QUANDO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lstENTRADAS_DIGITAIS As System.Windows.Forms.ListBox
    Friend WithEvents lblPROCESSOS As System.Windows.Forms.Label
    Friend WithEvents cboPROCESSOS As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents pnlACIONAR_SAIDAS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents dgvACIONAR_SAIDAS As System.Windows.Forms.DataGridView
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR_ACIONAR_SAIDAS As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents pnlTEMPO_ACIONAMENTO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents btnOK_TEMPO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnOK_ACIONAR_SAIDAS As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents nudTEMPO_ACIONAMENTO As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label34 As System.Windows.Forms.Label

End Class
