Imports System.Data
Imports Galnelia.ControlsNet.secFUNCOES
Imports Galnelia.Clube.VO
Imports Galnelia.Clube.MO
Imports Galnelia.Comum.ACESSO_DADOS


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the same assembly reach these controls, not just this form.
    ''' WithEvents lets methods bind to their events with Handles clauses. Assigning a different
    ''' control to one of these fields moves those handlers from the old instance to the new one,
    ''' and each field stays Nothing until something assigns it.
    ''' </summary>
    Friend WithEvents txtEMAIL_ORIGEM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtIP_SERVIDOR_ONLINE As Galnelia.ControlsNet.secTEXT
    ''' <summary>
    ''' chkIP_SERVIDOR_ONLINE is a plain CheckBox, so Checked is only True or False unless
    ''' ThreeState is turned on. CheckedChanged fires on every change, including changes made by
    ''' code while values are being loaded, not just on user clicks.
    ''' </summary>
    Friend WithEvents chkIP_SERVIDOR_ONLINE As System.Windows.Forms.CheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents chkDVR_CAPTURA_FOTOS As System.Windows.Forms.CheckBox
    Friend WithEvents pnlPADROES_CADASTROS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents chkPessoas_Padroes As System.Windows.Forms.CheckBox
    Friend WithEvents mskHORA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents mskHORA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnVALIDADE_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnVALIDADE_INICIO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnM_NIVEL As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnM_HORA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtOBS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents cboNIVEL As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents cboHORARIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents cboCLASSIF As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cboESTADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents chkMASTER As System.Windows.Forms.CheckBox
    Friend WithEvents chkN_DIGITAL As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' mc is a MonthCalendar, whose SelectionRange can span up to MaxSelectionCount days, seven by
    ''' default. SelectionStart gives the first picked date, while SelectionEnd can lie up to six
    ''' days later when that limit is left unchanged.
    ''' </summary>
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents pnlGER_TAREFAS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link area is clicked. Because these three fields are
    ''' WithEvents, a handler can bind to them through Handles without any AddHandler call.
    ''' </summary>
    Friend WithEvents lnkGER_AGENTE As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkREM_GER As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkINST_GER As System.Windows.Forms.LinkLabel
    Friend WithEvents chkHABILITAR_SUGESTAO As System.Windows.Forms.CheckBox
    Friend WithEvents btnMODELOS As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents txtSMS_SENHA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlPASTAS_SISTEMA As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents txtPASTA_DIGITAIS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txtPASTA_FOTOS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents chkMIFARE_MESA As System.Windows.Forms.CheckBox
    Friend WithEvents chkSALVAR_IMAGEM_BD As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsarMascaraNIdentificador As System.Windows.Forms.CheckBox
    Friend WithEvents txtFILTRO5_PLURAL As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtFILTRO5_SINGULAR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents pnlTELAS_PESSOAS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents pnlVIRDI As Galnelia.ControlsNet.secPANEL
    ''' <summary>
    ''' The VIRDI fields follow the same NumericUpDown range rule, so out-of-range stored values
    ''' throw on assignment.
    ''' </summary>
    Friend WithEvents nudVIRDI_MINIMO_CAPTURA As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' When a user types a number outside Minimum and Maximum, the control clamps it on validation
    ''' instead of throwing. For example, with a Maximum of 100, typing 150 leaves 100. Value is
    ''' Decimal, so converting it with CInt uses banker's rounding, turning 2.5 into 2 and 3.5 into
    ''' 4.
    ''' </summary>
    Friend WithEvents nudVIRDI_NIVEL_SEGURANCA_CADASTRO As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents chkDESATIVAR_FORMATO_CNPJ As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Visual Basic initializes Boolean fields to False, so each tem_ flag reads False until some
    ''' code sets it. Anything that depends on one of these flags behaves as if the device is absent
    ''' by default.
    ''' </summary>
    Private tem_henry7x8x As Boolean
    Private tem_ihm As Boolean
    Private tem_trix As Boolean
    Private tem_anviz As Boolean
    Private tem_virdi As Boolean
    ''' <summary>
    ''' objH7X is Nothing until an instance is assigned, so any member call through it before then
    ''' throws NullReferenceException.
    ''' </summary>
    Private objH7X As Galnelia.Comum.Henry7x
    ''' <summary>
    ''' dtConfigTelasClassif is Nothing until a DataTable is assigned to it. Reading its rows or
    ''' columns before that throws NullReferenceException, not an empty result.
    ''' </summary>
    Private dtConfigTelasClassif As DataTable
End Class
