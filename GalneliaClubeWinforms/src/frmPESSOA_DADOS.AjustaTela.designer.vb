Partial Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    Friend WithEvents cboADD_OUTRO_NIVEL As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnADD_OUTRO_NIVEL_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents lnkBLOQUEIOS_EXTRAS As System.Windows.Forms.LinkLabel
    Friend WithEvents lblN_FOLHA As System.Windows.Forms.Label
    Friend WithEvents txtFOLHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lnkSERVICOS As System.Windows.Forms.LinkLabel
    Friend WithEvents chkNAO_UTILIZAR_TECLADO As System.Windows.Forms.CheckBox
End Class
