Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos.Biometria
Imports Galnelia.Comum.Impressao

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCONFIG_PRIMMEACESSO
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control below is declared WithEvents, so any Handles clause in the other part of this
    ''' class binds to it by field name. Renaming or removing a field, or dropping WithEvents,
    ''' breaks those clauses at compile time. Assigning a new control to a field moves its handlers
    ''' to the new instance and detaches them from the old one.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend access lets any code in the same assembly read or change these controls directly, not
    ''' only this form.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    ''' <summary>
    ''' A TabPage cannot be hidden through its Visible property. It leaves the tab strip only when
    ''' removed from this control's TabPages collection, and a page field such as tabCOMUNICACAO
    ''' still holds the instance afterwards, so it can be added back. SelectedIndex is -1 while the
    ''' collection is empty.
    ''' </summary>
    Friend WithEvents tcCONFIGS As System.Windows.Forms.TabControl
    Friend WithEvents tabCOMUNICACAO As System.Windows.Forms.TabPage
    Friend WithEvents txtDNS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtGATEWAY As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtMASCARA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblPORTA_TCP As System.Windows.Forms.Label
    Friend WithEvents txtPORTA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnENVIAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnRECEBER As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents tabGERAL As System.Windows.Forms.TabPage
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, and setting it outside Minimum..Maximum throws
    ''' ArgumentOutOfRangeException, so a value from elsewhere has to be clamped before assignment.
    ''' Converting it with CInt uses banker's rounding: 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Friend WithEvents nudVOLUME As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMSG_DISPLAY As Galnelia.ControlsNet.secTEXT
    ''' <summary>
    ''' CheckBox.CheckedChanged fires when code sets Checked as well as on user clicks, so any
    ''' handler on it also runs while the form is being filled from code.
    ''' </summary>
    Friend WithEvents chkGER_INTELIGENTE As System.Windows.Forms.CheckBox
    Friend WithEvents cboLAYOUT_TECLADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMODELO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtMAC As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkCONEXAO_SEGURA As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtIP_CONEXAO_SEGURA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents tabBIOMETRIA As System.Windows.Forms.TabPage
    ''' <summary>
    ''' TrackBar.Value is an Integer that must stay between Minimum and Maximum, and setting it
    ''' outside that range throws ArgumentOutOfRangeException. Scroll fires only for user moves,
    ''' while ValueChanged also fires when code assigns Value.
    ''' </summary>
    Friend WithEvents trkBIO_SENSIBILIDADE As System.Windows.Forms.TrackBar
    Friend WithEvents lblBIO_SENSIBILIDADE As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblBIO_MIN_QUALIDADE As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents trkBIO_MIN_QUALIDADE As System.Windows.Forms.TrackBar
    Friend WithEvents lblBIO_QUALIDADE As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents trkBIO_QUALIDADE As System.Windows.Forms.TrackBar
    Friend WithEvents lblBIO_SEGURANCA As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each TrackBar keeps its own Minimum and Maximum, so a number that one accepts can still
    ''' throw when assigned to another.
    ''' </summary>
    Friend WithEvents trkBIO_SEGURANCA As System.Windows.Forms.TrackBar
    Friend WithEvents chkBIO_1N As System.Windows.Forms.CheckBox
    Friend WithEvents chkBIO_AUTO_ON As System.Windows.Forms.CheckBox
    Friend WithEvents btnBIO_PADRAO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    ''' <summary>
    ''' With AutoCheck left at its default, checking one RadioButton unchecks the others in the same
    ''' parent container. CheckedChanged then fires twice per switch, once on the button turning off
    ''' and once on the one turning on, so a handler shared by both must test Checked.
    ''' </summary>
    Friend WithEvents radBIO_INTERNO As System.Windows.Forms.RadioButton
    Friend WithEvents radBIO_EXTERNO As System.Windows.Forms.RadioButton
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents tabPERIFERICOS As System.Windows.Forms.TabPage
    Friend WithEvents cboTIPO_LEITORA1 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblLEITORA1 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents pnlCOMUNICANDO As Galnelia.ControlsNet.secPANEL
    ''' <summary>
    ''' ProgressBar.Value must lie between Minimum and Maximum (0 and 100 by default), otherwise
    ''' ArgumentOutOfRangeException is thrown. With the defaults, assigning 150 throws. In Marquee
    ''' style, Value has no visible effect.
    ''' </summary>
    Friend WithEvents prbCOMUNICANDO As System.Windows.Forms.ProgressBar
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cboMODULO_BIOMETRICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents pnlAVISO_PRIMEIRA_VEZ As Galnelia.ControlsNet.secPANEL
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnFECHAR_AVISO_PRIMEIRA_VEZ As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkARMAZENAMENTO_CICLICO As System.Windows.Forms.CheckBox
    Friend WithEvents tabACESSO As System.Windows.Forms.TabPage
    Friend WithEvents chkHABILITAR_PASS As System.Windows.Forms.CheckBox
    Friend WithEvents chkDIRECAO_PASS As System.Windows.Forms.CheckBox
    Friend WithEvents nudTEMPO_PASS As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents nudLATENCIA As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents nudTIMEOUT_ONLINE As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents chkREPORTA_OFFLINE As System.Windows.Forms.CheckBox
    Friend WithEvents cboTIPO_GRAVACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cboMODO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtCHAVE_CRIPTOGRAFIA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkCRIPTOGRAFIA As System.Windows.Forms.CheckBox
    Friend WithEvents cboSENTIDO_BIOMETRICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboSENTIDO2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboTIPO_LEITORA2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO1 As Galnelia.ControlsNet.secCOMBOBOX
    ''' <summary>
    ''' A nested TabControl keeps its own SelectedIndex, separate from tcCONFIGS, so switching the
    ''' outer tabs leaves the inner selection where it was.
    ''' </summary>
    Friend WithEvents tbcSENSORES As System.Windows.Forms.TabControl
    Friend WithEvents tbpSENSOR1 As System.Windows.Forms.TabPage
    Friend WithEvents cboSENSOR1 As Galnelia.ControlsNet.secCOMBOBOX
    ''' <summary>
    ''' CheckedListBox.ItemCheck fires before the item's state changes, so inside that handler
    ''' CheckedItems and CheckedIndices still show the old state and the new one is in e.NewValue.
    ''' With CheckOnClick at its default of False, the first click only selects an item and a second
    ''' click toggles it.
    ''' </summary>
    Friend WithEvents clstSENSOR1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents tbpSENSOR2 As System.Windows.Forms.TabPage
    Friend WithEvents cboSENSOR2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents clstSENSOR2 As System.Windows.Forms.CheckedListBox
    Friend WithEvents tbcRELE As System.Windows.Forms.TabControl
    Friend WithEvents tbpRELE1 As System.Windows.Forms.TabPage
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents nudTEMPOR1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboRELE1 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents tbpRELE2 As System.Windows.Forms.TabPage
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents nudTEMPOR2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboRELE2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents tbpRELE3 As System.Windows.Forms.TabPage
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents nudTEMPOR3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboRELE3 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkCONTROLAR_VALIDADE As System.Windows.Forms.CheckBox
    Friend WithEvents chkCONTROLAR_HORARIOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkMASTER As System.Windows.Forms.CheckBox
    Friend WithEvents cboGERENCIAMENTO_ACESSO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO_TECLADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboTIPO_TECLADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblTECLADO As System.Windows.Forms.Label
    Friend WithEvents chkCADASTRO_AUTOMATICO As System.Windows.Forms.CheckBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents chkLEITORAS_DIGITAIS As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkBEEP_TECLADO As System.Windows.Forms.CheckBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtSENHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkDHCP As System.Windows.Forms.CheckBox
    Friend WithEvents chkMENU As System.Windows.Forms.CheckBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cboTAMPER As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR_OP As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents tabSTATUS As System.Windows.Forms.TabPage
    Friend WithEvents tabMENSAGENS As System.Windows.Forms.TabPage
    Friend WithEvents btnRECEBER_STATUS As Galnelia.ControlsNet.secBOTAO
    ''' <summary>
    ''' When a DataTable such as dtStatus is set as DataSource and AutoGenerateColumns is True (the
    ''' default), the grid builds one column per table column. Rows added to or removed from the
    ''' bound table then appear in the grid through the binding, without resetting DataSource.
    ''' </summary>
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents btnMSG_ENVIAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnMSG_RECEBER As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbpENTRADA As System.Windows.Forms.TabPage
    Friend WithEvents txtMEN_ENT_L2 As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtMEN_ENT_L1 As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cboMEN_ENT_L2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents cboMEN_ENT_L1 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents tbpSAIDA As System.Windows.Forms.TabPage
    Friend WithEvents txtMEN_SAI_L2 As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtMEN_SAI_L1 As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cboMEN_SAI_L2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents cboMEN_SAI_L1 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents tabINDICE As System.Windows.Forms.TabPage
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtULTIMOINDICE As Galnelia.ControlsNet.secTEXT
    ''' <summary>
    ''' If ThreeState is on, the Indeterminate state still reads as Checked = True, so code that
    ''' needs to tell the three states apart must read CheckState instead.
    ''' </summary>
    Friend WithEvents chkDESATIVAR_ICMP As System.Windows.Forms.CheckBox
    Friend WithEvents lblTIMEOUTON As System.Windows.Forms.Label
    Friend WithEvents tabCATRACA As System.Windows.Forms.TabPage
    Friend WithEvents chkCatracaInvertida As System.Windows.Forms.CheckBox
    Friend WithEvents nudTempoAcionamentoCatraca As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents cboLiberacaoCatraca As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents chkBIOMETRIA_ONLINE As System.Windows.Forms.CheckBox
    Friend WithEvents chkIGNORAR_AMBOS_LADOS_VISITANTES As System.Windows.Forms.CheckBox
    Friend WithEvents cboTipoPlacaCatraca As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents txtIPSERVIDOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cboMODOTCP As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label62 As System.Windows.Forms.Label
    ''' <summary>
    ''' A click on the link area arrives through LinkClicked, not Click, and LinkVisited is not set
    ''' automatically after the click.
    ''' </summary>
    Friend WithEvents lnkOBTERIPLOCAL As System.Windows.Forms.LinkLabel
    Friend WithEvents cboSENTIDO_LEITOR_EXTERNO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboLEITOR_EXTERNO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblLEITORA_4 As System.Windows.Forms.Label

    ''' <summary>
    ''' This field is not initialised in this declaration. It holds only its type's default until
    ''' other code in the class assigns it.
    ''' </summary>
    Private dadosEquipamento As Equipamentos.stuEQUIPAMENTO
    ''' <summary>
    ''' A Boolean field starts as False, so the form counts as unchanged until some code sets this
    ''' to True.
    ''' </summary>
    Private alterou_dados As Boolean
    ''' <summary>
    ''' This starts as Nothing. It must be created, and its columns added, before rows are added or
    ''' it is used as a data source.
    ''' </summary>
    Private dtStatus As DataTable

End Class
