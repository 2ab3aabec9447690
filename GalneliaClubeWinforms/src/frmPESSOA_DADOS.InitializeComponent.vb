Partial Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    ' The layout of the person record: the panels the code shows and hides, at the places it gives them.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSTATUS = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.lblN_IDENTIFICADOR = New System.Windows.Forms.Label
        Me.txtMATRICULA = New Galnelia.ControlsNet.secTEXT
        Me.lnkUSAR_SUGESTAO = New System.Windows.Forms.LinkLabel
        Me.lblN_FOLHA = New System.Windows.Forms.Label
        Me.txtFOLHA = New Galnelia.ControlsNet.secTEXT
        Me.pnlMIFARE = New Galnelia.ControlsNet.secPANEL
        Me.Label68 = New System.Windows.Forms.Label
        Me.lnkLER_MIFARE = New System.Windows.Forms.LinkLabel
        Me.lnkGRAVAR_MIFARE = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT
        Me.Label13 = New System.Windows.Forms.Label
        Me.cboCLASSIF = New Galnelia.ControlsNet.secCOMBOBOX
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboESTADO = New Galnelia.ControlsNet.secCOMBOBOX
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboHORARIO = New Galnelia.ControlsNet.secCOMBOBOX
        Me.btnM_HORA = New Galnelia.ControlsNet.secFLATBOTAO
        Me.lnkFUNCOES_HORARIOS = New System.Windows.Forms.LinkLabel
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboNIVEL = New Galnelia.ControlsNet.secCOMBOBOX
        Me.btnM_NIVEL = New Galnelia.ControlsNet.secFLATBOTAO
        Me.btnOUTROS_NIVEIS = New Galnelia.ControlsNet.secFLATBOTAO
        Me.Label8 = New System.Windows.Forms.Label
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED
        Me.btnVALIDADE_INICIO = New Galnelia.ControlsNet.secFLATBOTAO
        Me.Label9 = New System.Windows.Forms.Label
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED
        Me.btnVALIDADE_FIM = New Galnelia.ControlsNet.secFLATBOTAO
        Me.Label10 = New System.Windows.Forms.Label
        Me.mskHORA_INI = New Galnelia.ControlsNet.secMASKED
        Me.Label44 = New System.Windows.Forms.Label
        Me.mskHORA_FIM = New Galnelia.ControlsNet.secMASKED
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtOBS = New Galnelia.ControlsNet.secTEXT
        Me.chkN_DIGITAL = New System.Windows.Forms.CheckBox
        Me.chkMASTER = New System.Windows.Forms.CheckBox
        Me.chkNAO_UTILIZAR_TECLADO = New System.Windows.Forms.CheckBox
        Me.pnlUSUARIOS = New System.Windows.Forms.Panel
        Me.Label52 = New System.Windows.Forms.Label
        Me.txtINCLUIDO = New Galnelia.ControlsNet.secTEXT
        Me.Label54 = New System.Windows.Forms.Label
        Me.txtALTERADO = New Galnelia.ControlsNet.secTEXT
        Me.Label12 = New System.Windows.Forms.Label
        Me.cboFOTOS = New Galnelia.ControlsNet.secCOMBOBOX
        Me.imgFOTO = New System.Windows.Forms.PictureBox
        Me.btnALTERAR = New Galnelia.ControlsNet.secBOTAO
        Me.btnLIMPAR = New Galnelia.ControlsNet.secBOTAO
        Me.btnPERGUNTAS = New Galnelia.ControlsNet.secBOTAO
        Me.pnlHENRY7X = New System.Windows.Forms.Panel
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.chk7XRELE1 = New System.Windows.Forms.CheckBox
        Me.chk7XRELE2 = New System.Windows.Forms.CheckBox
        Me.chk7XRELE3 = New System.Windows.Forms.CheckBox
        Me.Panel1 = New Galnelia.ControlsNet.secPANEL
        Me.Label48 = New System.Windows.Forms.Label
        Me.lnkADICIONAIS = New System.Windows.Forms.LinkLabel
        Me.lnkPROVISORIO = New System.Windows.Forms.LinkLabel
        Me.lnkDEPENDENTES = New System.Windows.Forms.LinkLabel
        Me.lnkVEICULOS = New System.Windows.Forms.LinkLabel
        Me.lnkDIGITAIS = New System.Windows.Forms.LinkLabel
        Me.Label49 = New System.Windows.Forms.Label
        Me.lnkLIB_EXTRAS = New System.Windows.Forms.LinkLabel
        Me.lnkBLOQUEIOS_EXTRAS = New System.Windows.Forms.LinkLabel
        Me.lnkPROCESSOS = New System.Windows.Forms.LinkLabel
        Me.Label50 = New System.Windows.Forms.Label
        Me.lnkSERVICOS = New System.Windows.Forms.LinkLabel
        Me.lnkTURMAS = New System.Windows.Forms.LinkLabel
        Me.lnkVER_CONTAS = New System.Windows.Forms.LinkLabel
        Me.Label51 = New System.Windows.Forms.Label
        Me.lnkREL_FICHA_INSCRICAO = New System.Windows.Forms.LinkLabel
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO
        Me.mc = New System.Windows.Forms.MonthCalendar
        Me.pnlADICIONAIS = New Galnelia.ControlsNet.secPANEL
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.mskNASCIMENTO = New Galnelia.ControlsNet.secMASKED
        Me.btnNASCIMENTO = New Galnelia.ControlsNet.secFLATBOTAO
        Me.lblIDADE = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.cboSEXO = New Galnelia.ControlsNet.secCOMBOBOX
        Me.Label17 = New System.Windows.Forms.Label
        Me.cboESTADO_CIVIL = New Galnelia.ControlsNet.secCOMBOBOX
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtNACIONALIDADE = New Galnelia.ControlsNet.secTEXT
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtNATURALIDADE = New Galnelia.ControlsNet.secTEXT
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtPAI = New Galnelia.ControlsNet.secTEXT
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtMAE = New Galnelia.ControlsNet.secTEXT
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtRG = New Galnelia.ControlsNet.secTEXT
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtCPF = New Galnelia.ControlsNet.secTEXT
        Me.Label25 = New System.Windows.Forms.Label
        Me.mskEXPEDICAO = New Galnelia.ControlsNet.secMASKED
        Me.btnEXPEDICAO = New Galnelia.ControlsNet.secFLATBOTAO
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtSSP = New Galnelia.ControlsNet.secTEXT
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtENDERECO = New Galnelia.ControlsNet.secTEXT
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtBAIRRO = New Galnelia.ControlsNet.secTEXT
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtCIDADE = New Galnelia.ControlsNet.secTEXT
        Me.lblCEP = New System.Windows.Forms.Label
        Me.mskCEP = New Galnelia.ControlsNet.secMASKED
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtESTADO = New Galnelia.ControlsNet.secTEXT
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtTELEFONE = New Galnelia.ControlsNet.secTEXT
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtCELULAR = New Galnelia.ControlsNet.secTEXT
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtEMAIL = New Galnelia.ControlsNet.secTEXT
        Me.Label6 = New System.Windows.Forms.Label
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtCARGO = New Galnelia.ControlsNet.secTEXT
        Me.Label36 = New System.Windows.Forms.Label
        Me.txtNOME_EMPRESA = New Galnelia.ControlsNet.secTEXT
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtEMPRESA_FONE = New Galnelia.ControlsNet.secTEXT
        Me.Label38 = New System.Windows.Forms.Label
        Me.txtEMPRESA_RAMAL = New Galnelia.ControlsNet.secTEXT
        Me.lblFILTRO1 = New System.Windows.Forms.Label
        Me.cboFILTRO1 = New Galnelia.ControlsNet.secCOMBOBOX
        Me.lblFILTRO2 = New System.Windows.Forms.Label
        Me.cboFILTRO2 = New Galnelia.ControlsNet.secCOMBOBOX
        Me.lblFILTRO3 = New System.Windows.Forms.Label
        Me.cboFILTRO3 = New Galnelia.ControlsNet.secCOMBOBOX
        Me.lblFILTRO4 = New System.Windows.Forms.Label
        Me.cboFILTRO4 = New Galnelia.ControlsNet.secCOMBOBOX
        Me.lblFILTRO5 = New System.Windows.Forms.Label
        Me.cboFILTRO5 = New Galnelia.ControlsNet.secCOMBOBOX
        Me.lnkCOBRANCA = New System.Windows.Forms.LinkLabel
        Me.lnkCONSUMO = New System.Windows.Forms.LinkLabel
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlCOBRANCA = New Galnelia.ControlsNet.secPANEL
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkGERAR_AUTO_COBRANCA = New System.Windows.Forms.CheckBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.cboCONTA_BOLETO = New Galnelia.ControlsNet.secCOMBOBOX
        Me.chkUSAR_ENDERECO_COBRANCA = New System.Windows.Forms.CheckBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.txtCOBRANCA_ENDERECO = New Galnelia.ControlsNet.secTEXT
        Me.Label40 = New System.Windows.Forms.Label
        Me.txtCOBRANCA_BAIRRO = New Galnelia.ControlsNet.secTEXT
        Me.Label41 = New System.Windows.Forms.Label
        Me.txtCOBRANCA_CIDADE = New Galnelia.ControlsNet.secTEXT
        Me.Label47 = New System.Windows.Forms.Label
        Me.txtCOBRANCA_ESTADO = New Galnelia.ControlsNet.secTEXT
        Me.lblCEP_DADOS_COBRANCA = New System.Windows.Forms.Label
        Me.txtCOBRANCA_CEP = New Galnelia.ControlsNet.secMASKED
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.cboBANCO = New Galnelia.ControlsNet.secCOMBOBOX
        Me.Label57 = New System.Windows.Forms.Label
        Me.txtAGENCIA = New Galnelia.ControlsNet.secTEXT
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtAGENCIA_DIGITO = New Galnelia.ControlsNet.secTEXT
        Me.Label71 = New System.Windows.Forms.Label
        Me.txtN_CONTA_CORRENTE = New Galnelia.ControlsNet.secTEXT
        Me.Label77 = New System.Windows.Forms.Label
        Me.txtCONTA_CORRENTE_DIGITO = New Galnelia.ControlsNet.secTEXT
        Me.btnFECHAR_COBRANCA = New Galnelia.ControlsNet.secBOTAO
        Me.pnlCONSUMO = New Galnelia.ControlsNet.secPANEL
        Me.Label72 = New System.Windows.Forms.Label
        Me.chkEXIGIR_SENHA_CONSUMO = New System.Windows.Forms.CheckBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.txtSENHA_CONSUMO = New Galnelia.ControlsNet.secTEXT
        Me.Label70 = New System.Windows.Forms.Label
        Me.txtREPETIR_SENHA_CONSUMO = New Galnelia.ControlsNet.secTEXT
        Me.cmdCC_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlPROVISORIO = New Galnelia.ControlsNet.secPANEL
        Me.lblPROVISORIO_TITULO = New System.Windows.Forms.Label
        Me.lblPROVISORIO = New System.Windows.Forms.Label
        Me.txtPROVISORIO = New Galnelia.ControlsNet.secTEXT
        Me.Label45 = New System.Windows.Forms.Label
        Me.mskPROVISORIO_INICIO = New Galnelia.ControlsNet.secMASKED
        Me.btnPROVISORIO_INICIO = New Galnelia.ControlsNet.secFLATBOTAO
        Me.Label46 = New System.Windows.Forms.Label
        Me.mskPROVISORIO_FIM = New Galnelia.ControlsNet.secMASKED
        Me.btnPROVISORIO_FIM = New Galnelia.ControlsNet.secFLATBOTAO
        Me.btnPROV_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlOPT_FOTO = New Galnelia.ControlsNet.secPANEL
        Me.Label55 = New System.Windows.Forms.Label
        Me.optFOTO_WEBCAM = New System.Windows.Forms.RadioButton
        Me.optFOTO_ARQUIVO = New System.Windows.Forms.RadioButton
        Me.cmdFOTO_OK = New Galnelia.ControlsNet.secBOTAO
        Me.cmdFOTO_CANCELAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlFUNCOES_HORARIOS = New Galnelia.ControlsNet.secPANEL
        Me.Label53 = New System.Windows.Forms.Label
        Me.dgvFUNCOES_HORARIOS = New System.Windows.Forms.DataGridView
        Me.btnFUNCOES_HORARIOS_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlDEPENDENTES = New Galnelia.ControlsNet.secPANEL
        Me.Label56 = New System.Windows.Forms.Label
        Me.dgvDEPENDENTES = New System.Windows.Forms.DataGridView
        Me.btnDEPENDENTES_INCLUIR = New Galnelia.ControlsNet.secBOTAO
        Me.btnDEPENDENTES_EXCLUIR = New Galnelia.ControlsNet.secBOTAO
        Me.btnDEPENDENTES_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlDEPENDENTES_ACAO = New Galnelia.ControlsNet.secPANEL
        Me.Label60 = New System.Windows.Forms.Label
        Me.optDEPENDENTE_EXISTENTE = New System.Windows.Forms.RadioButton
        Me.optDEPENDENTE_INCLUIR = New System.Windows.Forms.RadioButton
        Me.btnOK_DEPENDENTES_ACAO = New Galnelia.ControlsNet.secBOTAO
        Me.btnDEPENDENTE_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlPROCESSO = New Galnelia.ControlsNet.secPANEL
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.cboPROC_LIBERADO = New Galnelia.ControlsNet.secCOMBOBOX
        Me.Label67 = New System.Windows.Forms.Label
        Me.cboPROC_NEGADO = New Galnelia.ControlsNet.secCOMBOBOX
        Me.cmdPROC_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlOUTROS_NIVEIS = New Galnelia.ControlsNet.secPANEL
        Me.Label73 = New System.Windows.Forms.Label
        Me.chkOUTROS_NIVEIS = New System.Windows.Forms.CheckBox
        Me.lstOUTROS_NIVEIS = New System.Windows.Forms.ListBox
        Me.btnADICIONAR_NIVEL = New Galnelia.ControlsNet.secFLATBOTAO
        Me.btnREMOVER_NIVEL = New Galnelia.ControlsNet.secFLATBOTAO
        Me.btnOUTROS_NIVEIS_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlADD_OUTRO_NIVEL = New Galnelia.ControlsNet.secPANEL
        Me.Label76 = New System.Windows.Forms.Label
        Me.cboADD_OUTRO_NIVEL = New Galnelia.ControlsNet.secCOMBOBOX
        Me.btnADD_OUTRO_NIVEL_OK = New Galnelia.ControlsNet.secBOTAO
        Me.btnADD_OUTRO_NIVEL_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlTURMA = New Galnelia.ControlsNet.secPANEL
        Me.Label59 = New System.Windows.Forms.Label
        Me.lstTURMA = New System.Windows.Forms.ListBox
        Me.btnADD_TURMA = New Galnelia.ControlsNet.secFLATBOTAO
        Me.btnREM_TURMA = New Galnelia.ControlsNet.secFLATBOTAO
        Me.btnTURMA_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.pnlTURMA_ADD = New Galnelia.ControlsNet.secPANEL
        Me.Label58 = New System.Windows.Forms.Label
        Me.cboTURMA = New Galnelia.ControlsNet.secCOMBOBOX
        Me.Label61 = New System.Windows.Forms.Label
        Me.lblTURMA_QTD_ATUAL = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.lblTURMA_QTD_MAXIMA = New System.Windows.Forms.Label
        Me.btnADD_TURMA_OK = New Galnelia.ControlsNet.secBOTAO
        Me.btnADD_TURMA_FECHAR = New Galnelia.ControlsNet.secBOTAO
        Me.ToolTipPessoas = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMIFARE.SuspendLayout()
        Me.pnlUSUARIOS.SuspendLayout()
        CType(Me.imgFOTO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHENRY7X.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlADICIONAIS.SuspendLayout()
        Me.pnlCOBRANCA.SuspendLayout()
        Me.pnlCONSUMO.SuspendLayout()
        Me.pnlPROVISORIO.SuspendLayout()
        Me.pnlOPT_FOTO.SuspendLayout()
        Me.pnlFUNCOES_HORARIOS.SuspendLayout()
        CType(Me.dgvFUNCOES_HORARIOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDEPENDENTES.SuspendLayout()
        CType(Me.dgvDEPENDENTES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDEPENDENTES_ACAO.SuspendLayout()
        Me.pnlPROCESSO.SuspendLayout()
        Me.pnlOUTROS_NIVEIS.SuspendLayout()
        Me.pnlADD_OUTRO_NIVEL.SuspendLayout()
        Me.pnlTURMA.SuspendLayout()
        Me.pnlTURMA_ADD.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(40, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Pessoas |"
        '
        'lblSTATUS
        '
        Me.lblSTATUS.AutoSize = True
        Me.lblSTATUS.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblSTATUS.Location = New System.Drawing.Point(120, 11)
        Me.lblSTATUS.Name = "lblSTATUS"
        Me.lblSTATUS.TabIndex = 2
        Me.lblSTATUS.Text = "Incluir"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label42.Location = New System.Drawing.Point(12, 39)
        Me.Label42.Name = "Label42"
        Me.Label42.TabIndex = 3
        Me.Label42.Text = "Identificação"
        '
        'lblN_IDENTIFICADOR
        '
        Me.lblN_IDENTIFICADOR.AutoSize = True
        Me.lblN_IDENTIFICADOR.Location = New System.Drawing.Point(12, 66)
        Me.lblN_IDENTIFICADOR.Name = "lblN_IDENTIFICADOR"
        Me.lblN_IDENTIFICADOR.TabIndex = 4
        Me.lblN_IDENTIFICADOR.Text = "Nº Identificador"
        '
        'txtMATRICULA
        '
        Me.txtMATRICULA.Location = New System.Drawing.Point(125, 63)
        Me.txtMATRICULA.Name = "txtMATRICULA"
        Me.txtMATRICULA.Size = New System.Drawing.Size(110, 21)
        Me.txtMATRICULA.TabIndex = 5
        '
        'lnkUSAR_SUGESTAO
        '
        Me.lnkUSAR_SUGESTAO.AutoSize = True
        Me.lnkUSAR_SUGESTAO.Location = New System.Drawing.Point(242, 66)
        Me.lnkUSAR_SUGESTAO.Name = "lnkUSAR_SUGESTAO"
        Me.lnkUSAR_SUGESTAO.TabIndex = 6
        Me.lnkUSAR_SUGESTAO.Text = "Novo Nº Identificador"
        '
        'lblN_FOLHA
        '
        Me.lblN_FOLHA.AutoSize = True
        Me.lblN_FOLHA.Location = New System.Drawing.Point(12, 93)
        Me.lblN_FOLHA.Name = "lblN_FOLHA"
        Me.lblN_FOLHA.TabIndex = 7
        Me.lblN_FOLHA.Text = "Nº Folha"
        '
        'txtFOLHA
        '
        Me.txtFOLHA.Location = New System.Drawing.Point(125, 90)
        Me.txtFOLHA.Name = "txtFOLHA"
        Me.txtFOLHA.Size = New System.Drawing.Size(110, 21)
        Me.txtFOLHA.TabIndex = 8
        '
        'pnlMIFARE
        '
        Me.pnlMIFARE.Controls.Add(Me.Label68)
        Me.pnlMIFARE.Controls.Add(Me.lnkLER_MIFARE)
        Me.pnlMIFARE.Controls.Add(Me.lnkGRAVAR_MIFARE)
        Me.pnlMIFARE.Location = New System.Drawing.Point(242, 88)
        Me.pnlMIFARE.Name = "pnlMIFARE"
        Me.pnlMIFARE.Size = New System.Drawing.Size(190, 22)
        Me.pnlMIFARE.TabIndex = 9
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(0, 3)
        Me.Label68.Name = "Label68"
        Me.Label68.TabIndex = 0
        Me.Label68.Text = "Cartão:"
        '
        'lnkLER_MIFARE
        '
        Me.lnkLER_MIFARE.AutoSize = True
        Me.lnkLER_MIFARE.Location = New System.Drawing.Point(55, 3)
        Me.lnkLER_MIFARE.Name = "lnkLER_MIFARE"
        Me.lnkLER_MIFARE.TabIndex = 1
        Me.lnkLER_MIFARE.Text = "Ler"
        '
        'lnkGRAVAR_MIFARE
        '
        Me.lnkGRAVAR_MIFARE.AutoSize = True
        Me.lnkGRAVAR_MIFARE.Location = New System.Drawing.Point(90, 3)
        Me.lnkGRAVAR_MIFARE.Name = "lnkGRAVAR_MIFARE"
        Me.lnkGRAVAR_MIFARE.TabIndex = 2
        Me.lnkGRAVAR_MIFARE.Text = "Gravar"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Nome"
        '
        'txtNOME
        '
        Me.txtNOME.Location = New System.Drawing.Point(125, 117)
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(310, 21)
        Me.txtNOME.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 147)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Classificação"
        '
        'cboCLASSIF
        '
        Me.cboCLASSIF.Location = New System.Drawing.Point(125, 144)
        Me.cboCLASSIF.Name = "cboCLASSIF"
        Me.cboCLASSIF.Size = New System.Drawing.Size(220, 21)
        Me.cboCLASSIF.TabIndex = 13
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label43.Location = New System.Drawing.Point(12, 174)
        Me.Label43.Name = "Label43"
        Me.Label43.TabIndex = 14
        Me.Label43.Text = "Controle de acesso"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 201)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Estado"
        '
        'cboESTADO
        '
        Me.cboESTADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboESTADO.Location = New System.Drawing.Point(125, 198)
        Me.cboESTADO.Name = "cboESTADO"
        Me.cboESTADO.Size = New System.Drawing.Size(120, 21)
        Me.cboESTADO.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 228)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Horário"
        '
        'cboHORARIO
        '
        Me.cboHORARIO.Location = New System.Drawing.Point(125, 225)
        Me.cboHORARIO.Name = "cboHORARIO"
        Me.cboHORARIO.Size = New System.Drawing.Size(220, 21)
        Me.cboHORARIO.TabIndex = 18
        '
        'btnM_HORA
        '
        Me.btnM_HORA.Location = New System.Drawing.Point(347, 224)
        Me.btnM_HORA.Name = "btnM_HORA"
        Me.btnM_HORA.Size = New System.Drawing.Size(23, 23)
        Me.btnM_HORA.TabIndex = 19
        Me.btnM_HORA.Text = "..."
        Me.ToolTipPessoas.SetToolTip(Me.btnM_HORA, "Ver horário")
        '
        'lnkFUNCOES_HORARIOS
        '
        Me.lnkFUNCOES_HORARIOS.AutoSize = True
        Me.lnkFUNCOES_HORARIOS.Location = New System.Drawing.Point(376, 228)
        Me.lnkFUNCOES_HORARIOS.Name = "lnkFUNCOES_HORARIOS"
        Me.lnkFUNCOES_HORARIOS.TabIndex = 20
        Me.lnkFUNCOES_HORARIOS.Text = "Por função"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 255)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Nível de acesso"
        '
        'cboNIVEL
        '
        Me.cboNIVEL.Location = New System.Drawing.Point(125, 252)
        Me.cboNIVEL.Name = "cboNIVEL"
        Me.cboNIVEL.Size = New System.Drawing.Size(220, 21)
        Me.cboNIVEL.TabIndex = 22
        '
        'btnM_NIVEL
        '
        Me.btnM_NIVEL.Location = New System.Drawing.Point(347, 251)
        Me.btnM_NIVEL.Name = "btnM_NIVEL"
        Me.btnM_NIVEL.Size = New System.Drawing.Size(23, 23)
        Me.btnM_NIVEL.TabIndex = 23
        Me.btnM_NIVEL.Text = "..."
        Me.ToolTipPessoas.SetToolTip(Me.btnM_NIVEL, "Ver nível de acesso")
        '
        'btnOUTROS_NIVEIS
        '
        Me.btnOUTROS_NIVEIS.Location = New System.Drawing.Point(374, 251)
        Me.btnOUTROS_NIVEIS.Name = "btnOUTROS_NIVEIS"
        Me.btnOUTROS_NIVEIS.Size = New System.Drawing.Size(62, 23)
        Me.btnOUTROS_NIVEIS.TabIndex = 24
        Me.btnOUTROS_NIVEIS.Text = "Outros"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 282)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Validade"
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.Location = New System.Drawing.Point(125, 279)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(80, 21)
        Me.mskDATA_INI.TabIndex = 26
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'btnVALIDADE_INICIO
        '
        Me.btnVALIDADE_INICIO.Location = New System.Drawing.Point(206, 278)
        Me.btnVALIDADE_INICIO.Name = "btnVALIDADE_INICIO"
        Me.btnVALIDADE_INICIO.Size = New System.Drawing.Size(23, 23)
        Me.btnVALIDADE_INICIO.TabIndex = 27
        Me.btnVALIDADE_INICIO.Text = "..."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(233, 282)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "até"
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.Location = New System.Drawing.Point(262, 279)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(80, 21)
        Me.mskDATA_FIM.TabIndex = 29
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'btnVALIDADE_FIM
        '
        Me.btnVALIDADE_FIM.Location = New System.Drawing.Point(343, 278)
        Me.btnVALIDADE_FIM.Name = "btnVALIDADE_FIM"
        Me.btnVALIDADE_FIM.Size = New System.Drawing.Size(23, 23)
        Me.btnVALIDADE_FIM.TabIndex = 30
        Me.btnVALIDADE_FIM.Text = "..."
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 309)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Hora"
        '
        'mskHORA_INI
        '
        Me.mskHORA_INI.Location = New System.Drawing.Point(125, 306)
        Me.mskHORA_INI.Mask = "##:##"
        Me.mskHORA_INI.Name = "mskHORA_INI"
        Me.mskHORA_INI.Size = New System.Drawing.Size(50, 21)
        Me.mskHORA_INI.TabIndex = 32
        Me.mskHORA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(181, 309)
        Me.Label44.Name = "Label44"
        Me.Label44.TabIndex = 33
        Me.Label44.Text = "até"
        '
        'mskHORA_FIM
        '
        Me.mskHORA_FIM.Location = New System.Drawing.Point(210, 306)
        Me.mskHORA_FIM.Mask = "##:##"
        Me.mskHORA_FIM.Name = "mskHORA_FIM"
        Me.mskHORA_FIM.Size = New System.Drawing.Size(50, 21)
        Me.mskHORA_FIM.TabIndex = 34
        Me.mskHORA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 336)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Obs"
        '
        'txtOBS
        '
        Me.txtOBS.Location = New System.Drawing.Point(125, 333)
        Me.txtOBS.Multiline = True
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(310, 44)
        Me.txtOBS.TabIndex = 36
        '
        'chkN_DIGITAL
        '
        Me.chkN_DIGITAL.AutoSize = True
        Me.chkN_DIGITAL.Location = New System.Drawing.Point(125, 383)
        Me.chkN_DIGITAL.Name = "chkN_DIGITAL"
        Me.chkN_DIGITAL.TabIndex = 37
        Me.chkN_DIGITAL.Text = "Sem digital"
        Me.chkN_DIGITAL.Visible = False
        '
        'chkMASTER
        '
        Me.chkMASTER.AutoSize = True
        Me.chkMASTER.Location = New System.Drawing.Point(228, 383)
        Me.chkMASTER.Name = "chkMASTER"
        Me.chkMASTER.TabIndex = 38
        Me.chkMASTER.Text = "Master"
        Me.chkMASTER.Visible = False
        '
        'chkNAO_UTILIZAR_TECLADO
        '
        Me.chkNAO_UTILIZAR_TECLADO.AutoSize = True
        Me.chkNAO_UTILIZAR_TECLADO.Location = New System.Drawing.Point(300, 383)
        Me.chkNAO_UTILIZAR_TECLADO.Name = "chkNAO_UTILIZAR_TECLADO"
        Me.chkNAO_UTILIZAR_TECLADO.TabIndex = 39
        Me.chkNAO_UTILIZAR_TECLADO.Text = "Não utilizar teclado"
        Me.chkNAO_UTILIZAR_TECLADO.Visible = False
        '
        'pnlUSUARIOS
        '
        Me.pnlUSUARIOS.Controls.Add(Me.Label52)
        Me.pnlUSUARIOS.Controls.Add(Me.txtINCLUIDO)
        Me.pnlUSUARIOS.Controls.Add(Me.Label54)
        Me.pnlUSUARIOS.Controls.Add(Me.txtALTERADO)
        Me.pnlUSUARIOS.Location = New System.Drawing.Point(12, 408)
        Me.pnlUSUARIOS.Name = "pnlUSUARIOS"
        Me.pnlUSUARIOS.Size = New System.Drawing.Size(410, 50)
        Me.pnlUSUARIOS.TabIndex = 40
        Me.pnlUSUARIOS.Visible = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(0, 3)
        Me.Label52.Name = "Label52"
        Me.Label52.TabIndex = 0
        Me.Label52.Text = "Incluído por"
        '
        'txtINCLUIDO
        '
        Me.txtINCLUIDO.Location = New System.Drawing.Point(113, 0)
        Me.txtINCLUIDO.Name = "txtINCLUIDO"
        Me.txtINCLUIDO.ReadOnly = True
        Me.txtINCLUIDO.Size = New System.Drawing.Size(297, 21)
        Me.txtINCLUIDO.TabIndex = 1
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(0, 30)
        Me.Label54.Name = "Label54"
        Me.Label54.TabIndex = 2
        Me.Label54.Text = "Alterado por"
        '
        'txtALTERADO
        '
        Me.txtALTERADO.Location = New System.Drawing.Point(113, 27)
        Me.txtALTERADO.Name = "txtALTERADO"
        Me.txtALTERADO.ReadOnly = True
        Me.txtALTERADO.Size = New System.Drawing.Size(297, 21)
        Me.txtALTERADO.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(462, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "Foto"
        '
        'cboFOTOS
        '
        Me.cboFOTOS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFOTOS.Location = New System.Drawing.Point(500, 36)
        Me.cboFOTOS.Name = "cboFOTOS"
        Me.cboFOTOS.Size = New System.Drawing.Size(122, 21)
        Me.cboFOTOS.TabIndex = 42
        '
        'imgFOTO
        '
        Me.imgFOTO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgFOTO.Location = New System.Drawing.Point(462, 63)
        Me.imgFOTO.Name = "imgFOTO"
        Me.imgFOTO.Size = New System.Drawing.Size(160, 200)
        Me.imgFOTO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgFOTO.TabIndex = 43
        Me.imgFOTO.TabStop = False
        '
        'btnALTERAR
        '
        Me.btnALTERAR.Location = New System.Drawing.Point(462, 269)
        Me.btnALTERAR.Name = "btnALTERAR"
        Me.btnALTERAR.Size = New System.Drawing.Size(78, 23)
        Me.btnALTERAR.TabIndex = 44
        Me.btnALTERAR.Text = "Alterar"
        '
        'btnLIMPAR
        '
        Me.btnLIMPAR.Location = New System.Drawing.Point(544, 269)
        Me.btnLIMPAR.Name = "btnLIMPAR"
        Me.btnLIMPAR.Size = New System.Drawing.Size(78, 23)
        Me.btnLIMPAR.TabIndex = 45
        Me.btnLIMPAR.Text = "Limpar"
        '
        'btnPERGUNTAS
        '
        Me.btnPERGUNTAS.Location = New System.Drawing.Point(462, 300)
        Me.btnPERGUNTAS.Name = "btnPERGUNTAS"
        Me.btnPERGUNTAS.Size = New System.Drawing.Size(160, 23)
        Me.btnPERGUNTAS.TabIndex = 46
        Me.btnPERGUNTAS.Text = "Perguntas adicionais"
        '
        'pnlHENRY7X
        '
        Me.pnlHENRY7X.Controls.Add(Me.Label62)
        Me.pnlHENRY7X.Controls.Add(Me.Label63)
        Me.pnlHENRY7X.Controls.Add(Me.chk7XRELE1)
        Me.pnlHENRY7X.Controls.Add(Me.chk7XRELE2)
        Me.pnlHENRY7X.Controls.Add(Me.chk7XRELE3)
        Me.pnlHENRY7X.Location = New System.Drawing.Point(428, 405)
        Me.pnlHENRY7X.Name = "pnlHENRY7X"
        Me.pnlHENRY7X.Size = New System.Drawing.Size(205, 46)
        Me.pnlHENRY7X.TabIndex = 47
        Me.pnlHENRY7X.Visible = False
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label62.Location = New System.Drawing.Point(3, 3)
        Me.Label62.Name = "Label62"
        Me.Label62.TabIndex = 0
        Me.Label62.Text = "Henry 7x"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(75, 3)
        Me.Label63.Name = "Label63"
        Me.Label63.TabIndex = 1
        Me.Label63.Text = "Relés acionados"
        '
        'chk7XRELE1
        '
        Me.chk7XRELE1.AutoSize = True
        Me.chk7XRELE1.Location = New System.Drawing.Point(6, 24)
        Me.chk7XRELE1.Name = "chk7XRELE1"
        Me.chk7XRELE1.TabIndex = 2
        Me.chk7XRELE1.Text = "Rele1"
        '
        'chk7XRELE2
        '
        Me.chk7XRELE2.AutoSize = True
        Me.chk7XRELE2.Location = New System.Drawing.Point(71, 24)
        Me.chk7XRELE2.Name = "chk7XRELE2"
        Me.chk7XRELE2.TabIndex = 3
        Me.chk7XRELE2.Text = "Rele2"
        '
        'chk7XRELE3
        '
        Me.chk7XRELE3.AutoSize = True
        Me.chk7XRELE3.Location = New System.Drawing.Point(136, 24)
        Me.chk7XRELE3.Name = "chk7XRELE3"
        Me.chk7XRELE3.TabIndex = 4
        Me.chk7XRELE3.Text = "Rele3"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label48)
        Me.Panel1.Controls.Add(Me.lnkADICIONAIS)
        Me.Panel1.Controls.Add(Me.lnkPROVISORIO)
        Me.Panel1.Controls.Add(Me.lnkDEPENDENTES)
        Me.Panel1.Controls.Add(Me.lnkVEICULOS)
        Me.Panel1.Controls.Add(Me.lnkDIGITAIS)
        Me.Panel1.Controls.Add(Me.Label49)
        Me.Panel1.Controls.Add(Me.lnkLIB_EXTRAS)
        Me.Panel1.Controls.Add(Me.lnkBLOQUEIOS_EXTRAS)
        Me.Panel1.Controls.Add(Me.lnkPROCESSOS)
        Me.Panel1.Controls.Add(Me.Label50)
        Me.Panel1.Controls.Add(Me.lnkSERVICOS)
        Me.Panel1.Controls.Add(Me.lnkTURMAS)
        Me.Panel1.Controls.Add(Me.lnkVER_CONTAS)
        Me.Panel1.Controls.Add(Me.Label51)
        Me.Panel1.Controls.Add(Me.lnkREL_FICHA_INSCRICAO)
        Me.Panel1.Location = New System.Drawing.Point(640, 36)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(150, 360)
        Me.Panel1.TabIndex = 48
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label48.Location = New System.Drawing.Point(0, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.TabIndex = 0
        Me.Label48.Text = "Cadastro"
        '
        'lnkADICIONAIS
        '
        Me.lnkADICIONAIS.AutoSize = True
        Me.lnkADICIONAIS.Location = New System.Drawing.Point(8, 21)
        Me.lnkADICIONAIS.Name = "lnkADICIONAIS"
        Me.lnkADICIONAIS.TabIndex = 1
        Me.lnkADICIONAIS.Text = "Dados adicionais"
        '
        'lnkPROVISORIO
        '
        Me.lnkPROVISORIO.AutoSize = True
        Me.lnkPROVISORIO.Location = New System.Drawing.Point(8, 42)
        Me.lnkPROVISORIO.Name = "lnkPROVISORIO"
        Me.lnkPROVISORIO.TabIndex = 2
        Me.lnkPROVISORIO.Text = "Nº Provisório"
        '
        'lnkDEPENDENTES
        '
        Me.lnkDEPENDENTES.AutoSize = True
        Me.lnkDEPENDENTES.Location = New System.Drawing.Point(8, 63)
        Me.lnkDEPENDENTES.Name = "lnkDEPENDENTES"
        Me.lnkDEPENDENTES.TabIndex = 3
        Me.lnkDEPENDENTES.Text = "Dependentes"
        '
        'lnkVEICULOS
        '
        Me.lnkVEICULOS.AutoSize = True
        Me.lnkVEICULOS.Location = New System.Drawing.Point(8, 84)
        Me.lnkVEICULOS.Name = "lnkVEICULOS"
        Me.lnkVEICULOS.TabIndex = 4
        Me.lnkVEICULOS.Text = "Veículos"
        '
        'lnkDIGITAIS
        '
        Me.lnkDIGITAIS.AutoSize = True
        Me.lnkDIGITAIS.Location = New System.Drawing.Point(8, 105)
        Me.lnkDIGITAIS.Name = "lnkDIGITAIS"
        Me.lnkDIGITAIS.TabIndex = 5
        Me.lnkDIGITAIS.Text = "Digitais"
        Me.lnkDIGITAIS.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label49.Location = New System.Drawing.Point(0, 132)
        Me.Label49.Name = "Label49"
        Me.Label49.TabIndex = 6
        Me.Label49.Text = "Liberações"
        '
        'lnkLIB_EXTRAS
        '
        Me.lnkLIB_EXTRAS.AutoSize = True
        Me.lnkLIB_EXTRAS.Location = New System.Drawing.Point(8, 153)
        Me.lnkLIB_EXTRAS.Name = "lnkLIB_EXTRAS"
        Me.lnkLIB_EXTRAS.TabIndex = 7
        Me.lnkLIB_EXTRAS.Text = "Liberações extras"
        '
        'lnkBLOQUEIOS_EXTRAS
        '
        Me.lnkBLOQUEIOS_EXTRAS.AutoSize = True
        Me.lnkBLOQUEIOS_EXTRAS.Location = New System.Drawing.Point(8, 174)
        Me.lnkBLOQUEIOS_EXTRAS.Name = "lnkBLOQUEIOS_EXTRAS"
        Me.lnkBLOQUEIOS_EXTRAS.TabIndex = 8
        Me.lnkBLOQUEIOS_EXTRAS.Text = "Bloqueios extras"
        '
        'lnkPROCESSOS
        '
        Me.lnkPROCESSOS.AutoSize = True
        Me.lnkPROCESSOS.Location = New System.Drawing.Point(8, 195)
        Me.lnkPROCESSOS.Name = "lnkPROCESSOS"
        Me.lnkPROCESSOS.TabIndex = 9
        Me.lnkPROCESSOS.Text = "Processos"
        Me.lnkPROCESSOS.Visible = False
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label50.Location = New System.Drawing.Point(0, 222)
        Me.Label50.Name = "Label50"
        Me.Label50.TabIndex = 10
        Me.Label50.Text = "Clube"
        '
        'lnkSERVICOS
        '
        Me.lnkSERVICOS.AutoSize = True
        Me.lnkSERVICOS.Location = New System.Drawing.Point(8, 243)
        Me.lnkSERVICOS.Name = "lnkSERVICOS"
        Me.lnkSERVICOS.TabIndex = 11
        Me.lnkSERVICOS.Text = "Serviços"
        '
        'lnkTURMAS
        '
        Me.lnkTURMAS.AutoSize = True
        Me.lnkTURMAS.Location = New System.Drawing.Point(8, 264)
        Me.lnkTURMAS.Name = "lnkTURMAS"
        Me.lnkTURMAS.TabIndex = 12
        Me.lnkTURMAS.Text = "Turmas"
        '
        'lnkVER_CONTAS
        '
        Me.lnkVER_CONTAS.AutoSize = True
        Me.lnkVER_CONTAS.Location = New System.Drawing.Point(8, 285)
        Me.lnkVER_CONTAS.Name = "lnkVER_CONTAS"
        Me.lnkVER_CONTAS.TabIndex = 13
        Me.lnkVER_CONTAS.Text = "Ver contas"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label51.Location = New System.Drawing.Point(0, 312)
        Me.Label51.Name = "Label51"
        Me.Label51.TabIndex = 14
        Me.Label51.Text = "Impressão"
        '
        'lnkREL_FICHA_INSCRICAO
        '
        Me.lnkREL_FICHA_INSCRICAO.AutoSize = True
        Me.lnkREL_FICHA_INSCRICAO.Location = New System.Drawing.Point(8, 333)
        Me.lnkREL_FICHA_INSCRICAO.Name = "lnkREL_FICHA_INSCRICAO"
        Me.lnkREL_FICHA_INSCRICAO.TabIndex = 15
        Me.lnkREL_FICHA_INSCRICAO.Text = "Ficha de inscrição"
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Location = New System.Drawing.Point(620, 485)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(80, 25)
        Me.btnCONCLUIR.TabIndex = 49
        Me.btnCONCLUIR.Text = "Concluir"
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Location = New System.Drawing.Point(706, 485)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(80, 25)
        Me.btnCANCELAR.TabIndex = 50
        Me.btnCANCELAR.Text = "Cancelar"
        '
        'mc
        '
        Me.mc.Location = New System.Drawing.Point(193, 302)
        Me.mc.Name = "mc"
        Me.mc.TabIndex = 51
        Me.mc.Visible = False
        '
        'pnlADICIONAIS
        '
        Me.pnlADICIONAIS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlADICIONAIS.Controls.Add(Me.pnlCOBRANCA)
        Me.pnlADICIONAIS.Controls.Add(Me.pnlCONSUMO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label14)
        Me.pnlADICIONAIS.Controls.Add(Me.Label15)
        Me.pnlADICIONAIS.Controls.Add(Me.mskNASCIMENTO)
        Me.pnlADICIONAIS.Controls.Add(Me.btnNASCIMENTO)
        Me.pnlADICIONAIS.Controls.Add(Me.lblIDADE)
        Me.pnlADICIONAIS.Controls.Add(Me.Label16)
        Me.pnlADICIONAIS.Controls.Add(Me.cboSEXO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label17)
        Me.pnlADICIONAIS.Controls.Add(Me.cboESTADO_CIVIL)
        Me.pnlADICIONAIS.Controls.Add(Me.Label18)
        Me.pnlADICIONAIS.Controls.Add(Me.txtNACIONALIDADE)
        Me.pnlADICIONAIS.Controls.Add(Me.Label19)
        Me.pnlADICIONAIS.Controls.Add(Me.txtNATURALIDADE)
        Me.pnlADICIONAIS.Controls.Add(Me.Label20)
        Me.pnlADICIONAIS.Controls.Add(Me.txtPAI)
        Me.pnlADICIONAIS.Controls.Add(Me.Label21)
        Me.pnlADICIONAIS.Controls.Add(Me.txtMAE)
        Me.pnlADICIONAIS.Controls.Add(Me.Label22)
        Me.pnlADICIONAIS.Controls.Add(Me.txtRG)
        Me.pnlADICIONAIS.Controls.Add(Me.Label24)
        Me.pnlADICIONAIS.Controls.Add(Me.txtCPF)
        Me.pnlADICIONAIS.Controls.Add(Me.Label25)
        Me.pnlADICIONAIS.Controls.Add(Me.mskEXPEDICAO)
        Me.pnlADICIONAIS.Controls.Add(Me.btnEXPEDICAO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label26)
        Me.pnlADICIONAIS.Controls.Add(Me.txtSSP)
        Me.pnlADICIONAIS.Controls.Add(Me.Label27)
        Me.pnlADICIONAIS.Controls.Add(Me.txtENDERECO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label28)
        Me.pnlADICIONAIS.Controls.Add(Me.txtBAIRRO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label29)
        Me.pnlADICIONAIS.Controls.Add(Me.txtCIDADE)
        Me.pnlADICIONAIS.Controls.Add(Me.lblCEP)
        Me.pnlADICIONAIS.Controls.Add(Me.mskCEP)
        Me.pnlADICIONAIS.Controls.Add(Me.Label30)
        Me.pnlADICIONAIS.Controls.Add(Me.txtESTADO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label32)
        Me.pnlADICIONAIS.Controls.Add(Me.txtTELEFONE)
        Me.pnlADICIONAIS.Controls.Add(Me.Label33)
        Me.pnlADICIONAIS.Controls.Add(Me.txtCELULAR)
        Me.pnlADICIONAIS.Controls.Add(Me.Label34)
        Me.pnlADICIONAIS.Controls.Add(Me.txtEMAIL)
        Me.pnlADICIONAIS.Controls.Add(Me.Label6)
        Me.pnlADICIONAIS.Controls.Add(Me.cboEMPRESA)
        Me.pnlADICIONAIS.Controls.Add(Me.Label35)
        Me.pnlADICIONAIS.Controls.Add(Me.txtCARGO)
        Me.pnlADICIONAIS.Controls.Add(Me.Label36)
        Me.pnlADICIONAIS.Controls.Add(Me.txtNOME_EMPRESA)
        Me.pnlADICIONAIS.Controls.Add(Me.Label37)
        Me.pnlADICIONAIS.Controls.Add(Me.txtEMPRESA_FONE)
        Me.pnlADICIONAIS.Controls.Add(Me.Label38)
        Me.pnlADICIONAIS.Controls.Add(Me.txtEMPRESA_RAMAL)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO1)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO1)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO2)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO2)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO3)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO3)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO4)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO4)
        Me.pnlADICIONAIS.Controls.Add(Me.lblFILTRO5)
        Me.pnlADICIONAIS.Controls.Add(Me.cboFILTRO5)
        Me.pnlADICIONAIS.Controls.Add(Me.lnkCOBRANCA)
        Me.pnlADICIONAIS.Controls.Add(Me.lnkCONSUMO)
        Me.pnlADICIONAIS.Controls.Add(Me.btnFECHAR)
        Me.pnlADICIONAIS.Location = New System.Drawing.Point(80, 20)
        Me.pnlADICIONAIS.Name = "pnlADICIONAIS"
        Me.pnlADICIONAIS.Size = New System.Drawing.Size(540, 465)
        Me.pnlADICIONAIS.TabIndex = 52
        Me.pnlADICIONAIS.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(8, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Dados adicionais"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(280, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Nascimento"
        '
        'mskNASCIMENTO
        '
        Me.mskNASCIMENTO.Location = New System.Drawing.Point(370, 9)
        Me.mskNASCIMENTO.Mask = "##/##/####"
        Me.mskNASCIMENTO.Name = "mskNASCIMENTO"
        Me.mskNASCIMENTO.Size = New System.Drawing.Size(80, 21)
        Me.mskNASCIMENTO.TabIndex = 2
        '
        'btnNASCIMENTO
        '
        Me.btnNASCIMENTO.Location = New System.Drawing.Point(451, 8)
        Me.btnNASCIMENTO.Name = "btnNASCIMENTO"
        Me.btnNASCIMENTO.Size = New System.Drawing.Size(23, 23)
        Me.btnNASCIMENTO.TabIndex = 3
        Me.btnNASCIMENTO.Text = "..."
        '
        'lblIDADE
        '
        Me.lblIDADE.AutoSize = True
        Me.lblIDADE.Location = New System.Drawing.Point(477, 12)
        Me.lblIDADE.Name = "lblIDADE"
        Me.lblIDADE.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 37)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "Sexo"
        '
        'cboSEXO
        '
        Me.cboSEXO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSEXO.Location = New System.Drawing.Point(120, 34)
        Me.cboSEXO.Name = "cboSEXO"
        Me.cboSEXO.Size = New System.Drawing.Size(150, 21)
        Me.cboSEXO.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(280, 37)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Estado civil"
        '
        'cboESTADO_CIVIL
        '
        Me.cboESTADO_CIVIL.Location = New System.Drawing.Point(370, 34)
        Me.cboESTADO_CIVIL.Name = "cboESTADO_CIVIL"
        Me.cboESTADO_CIVIL.Size = New System.Drawing.Size(155, 21)
        Me.cboESTADO_CIVIL.TabIndex = 8
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 62)
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "Nacionalidade"
        '
        'txtNACIONALIDADE
        '
        Me.txtNACIONALIDADE.Location = New System.Drawing.Point(120, 59)
        Me.txtNACIONALIDADE.Name = "txtNACIONALIDADE"
        Me.txtNACIONALIDADE.Size = New System.Drawing.Size(150, 21)
        Me.txtNACIONALIDADE.TabIndex = 10
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(280, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 11
        Me.Label19.Text = "Naturalidade"
        '
        'txtNATURALIDADE
        '
        Me.txtNATURALIDADE.Location = New System.Drawing.Point(370, 59)
        Me.txtNATURALIDADE.Name = "txtNATURALIDADE"
        Me.txtNATURALIDADE.Size = New System.Drawing.Size(155, 21)
        Me.txtNATURALIDADE.TabIndex = 12
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(8, 87)
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 13
        Me.Label20.Text = "Pai"
        '
        'txtPAI
        '
        Me.txtPAI.Location = New System.Drawing.Point(120, 84)
        Me.txtPAI.Name = "txtPAI"
        Me.txtPAI.Size = New System.Drawing.Size(405, 21)
        Me.txtPAI.TabIndex = 14
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 112)
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 15
        Me.Label21.Text = "Mãe"
        '
        'txtMAE
        '
        Me.txtMAE.Location = New System.Drawing.Point(120, 109)
        Me.txtMAE.Name = "txtMAE"
        Me.txtMAE.Size = New System.Drawing.Size(405, 21)
        Me.txtMAE.TabIndex = 16
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(8, 137)
        Me.Label22.Name = "Label22"
        Me.Label22.TabIndex = 17
        Me.Label22.Text = "RG"
        '
        'txtRG
        '
        Me.txtRG.Location = New System.Drawing.Point(120, 134)
        Me.txtRG.Name = "txtRG"
        Me.txtRG.Size = New System.Drawing.Size(150, 21)
        Me.txtRG.TabIndex = 18
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(280, 137)
        Me.Label24.Name = "Label24"
        Me.Label24.TabIndex = 19
        Me.Label24.Text = "CPF"
        '
        'txtCPF
        '
        Me.txtCPF.Location = New System.Drawing.Point(370, 134)
        Me.txtCPF.Name = "txtCPF"
        Me.txtCPF.Size = New System.Drawing.Size(155, 21)
        Me.txtCPF.TabIndex = 20
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(8, 162)
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 21
        Me.Label25.Text = "Expedição"
        '
        'mskEXPEDICAO
        '
        Me.mskEXPEDICAO.Location = New System.Drawing.Point(120, 159)
        Me.mskEXPEDICAO.Mask = "##/##/####"
        Me.mskEXPEDICAO.Name = "mskEXPEDICAO"
        Me.mskEXPEDICAO.Size = New System.Drawing.Size(80, 21)
        Me.mskEXPEDICAO.TabIndex = 22
        '
        'btnEXPEDICAO
        '
        Me.btnEXPEDICAO.Location = New System.Drawing.Point(201, 158)
        Me.btnEXPEDICAO.Name = "btnEXPEDICAO"
        Me.btnEXPEDICAO.Size = New System.Drawing.Size(23, 23)
        Me.btnEXPEDICAO.TabIndex = 23
        Me.btnEXPEDICAO.Text = "..."
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(280, 162)
        Me.Label26.Name = "Label26"
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "SSP"
        '
        'txtSSP
        '
        Me.txtSSP.Location = New System.Drawing.Point(370, 159)
        Me.txtSSP.Name = "txtSSP"
        Me.txtSSP.Size = New System.Drawing.Size(60, 21)
        Me.txtSSP.TabIndex = 25
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(8, 187)
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 26
        Me.Label27.Text = "Endereço"
        '
        'txtENDERECO
        '
        Me.txtENDERECO.Location = New System.Drawing.Point(120, 184)
        Me.txtENDERECO.Name = "txtENDERECO"
        Me.txtENDERECO.Size = New System.Drawing.Size(405, 21)
        Me.txtENDERECO.TabIndex = 27
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 212)
        Me.Label28.Name = "Label28"
        Me.Label28.TabIndex = 28
        Me.Label28.Text = "Bairro"
        '
        'txtBAIRRO
        '
        Me.txtBAIRRO.Location = New System.Drawing.Point(120, 209)
        Me.txtBAIRRO.Name = "txtBAIRRO"
        Me.txtBAIRRO.Size = New System.Drawing.Size(150, 21)
        Me.txtBAIRRO.TabIndex = 29
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(280, 212)
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 30
        Me.Label29.Text = "Cidade"
        '
        'txtCIDADE
        '
        Me.txtCIDADE.Location = New System.Drawing.Point(370, 209)
        Me.txtCIDADE.Name = "txtCIDADE"
        Me.txtCIDADE.Size = New System.Drawing.Size(155, 21)
        Me.txtCIDADE.TabIndex = 31
        '
        'lblCEP
        '
        Me.lblCEP.AutoSize = True
        Me.lblCEP.Location = New System.Drawing.Point(8, 237)
        Me.lblCEP.Name = "lblCEP"
        Me.lblCEP.TabIndex = 32
        Me.lblCEP.Text = "CEP"
        '
        'mskCEP
        '
        Me.mskCEP.Location = New System.Drawing.Point(120, 234)
        Me.mskCEP.Mask = "#####-###"
        Me.mskCEP.Name = "mskCEP"
        Me.mskCEP.Size = New System.Drawing.Size(80, 21)
        Me.mskCEP.TabIndex = 33
        Me.mskCEP.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(280, 237)
        Me.Label30.Name = "Label30"
        Me.Label30.TabIndex = 34
        Me.Label30.Text = "UF"
        '
        'txtESTADO
        '
        Me.txtESTADO.Location = New System.Drawing.Point(370, 234)
        Me.txtESTADO.Name = "txtESTADO"
        Me.txtESTADO.Size = New System.Drawing.Size(40, 21)
        Me.txtESTADO.TabIndex = 35
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(8, 262)
        Me.Label32.Name = "Label32"
        Me.Label32.TabIndex = 36
        Me.Label32.Text = "Telefone"
        '
        'txtTELEFONE
        '
        Me.txtTELEFONE.Location = New System.Drawing.Point(120, 259)
        Me.txtTELEFONE.Name = "txtTELEFONE"
        Me.txtTELEFONE.Size = New System.Drawing.Size(150, 21)
        Me.txtTELEFONE.TabIndex = 37
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(280, 262)
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 38
        Me.Label33.Text = "Celular"
        '
        'txtCELULAR
        '
        Me.txtCELULAR.Location = New System.Drawing.Point(370, 259)
        Me.txtCELULAR.Name = "txtCELULAR"
        Me.txtCELULAR.Size = New System.Drawing.Size(155, 21)
        Me.txtCELULAR.TabIndex = 39
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(8, 287)
        Me.Label34.Name = "Label34"
        Me.Label34.TabIndex = 40
        Me.Label34.Text = "E-mail"
        '
        'txtEMAIL
        '
        Me.txtEMAIL.Location = New System.Drawing.Point(120, 284)
        Me.txtEMAIL.Name = "txtEMAIL"
        Me.txtEMAIL.Size = New System.Drawing.Size(405, 21)
        Me.txtEMAIL.TabIndex = 41
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 312)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Empresa"
        '
        'cboEMPRESA
        '
        Me.cboEMPRESA.Location = New System.Drawing.Point(120, 309)
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(150, 21)
        Me.cboEMPRESA.TabIndex = 43
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(280, 312)
        Me.Label35.Name = "Label35"
        Me.Label35.TabIndex = 44
        Me.Label35.Text = "Cargo"
        '
        'txtCARGO
        '
        Me.txtCARGO.Location = New System.Drawing.Point(370, 309)
        Me.txtCARGO.Name = "txtCARGO"
        Me.txtCARGO.Size = New System.Drawing.Size(155, 21)
        Me.txtCARGO.TabIndex = 45
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(8, 337)
        Me.Label36.Name = "Label36"
        Me.Label36.TabIndex = 46
        Me.Label36.Text = "Nome da empresa"
        '
        'txtNOME_EMPRESA
        '
        Me.txtNOME_EMPRESA.Location = New System.Drawing.Point(120, 334)
        Me.txtNOME_EMPRESA.Name = "txtNOME_EMPRESA"
        Me.txtNOME_EMPRESA.Size = New System.Drawing.Size(150, 21)
        Me.txtNOME_EMPRESA.TabIndex = 47
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(280, 337)
        Me.Label37.Name = "Label37"
        Me.Label37.TabIndex = 48
        Me.Label37.Text = "Tel. empresa"
        '
        'txtEMPRESA_FONE
        '
        Me.txtEMPRESA_FONE.Location = New System.Drawing.Point(370, 334)
        Me.txtEMPRESA_FONE.Name = "txtEMPRESA_FONE"
        Me.txtEMPRESA_FONE.Size = New System.Drawing.Size(155, 21)
        Me.txtEMPRESA_FONE.TabIndex = 49
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(8, 362)
        Me.Label38.Name = "Label38"
        Me.Label38.TabIndex = 50
        Me.Label38.Text = "Ramal"
        '
        'txtEMPRESA_RAMAL
        '
        Me.txtEMPRESA_RAMAL.Location = New System.Drawing.Point(120, 359)
        Me.txtEMPRESA_RAMAL.Name = "txtEMPRESA_RAMAL"
        Me.txtEMPRESA_RAMAL.Size = New System.Drawing.Size(60, 21)
        Me.txtEMPRESA_RAMAL.TabIndex = 51
        '
        'lblFILTRO1
        '
        Me.lblFILTRO1.AutoSize = True
        Me.lblFILTRO1.Location = New System.Drawing.Point(280, 362)
        Me.lblFILTRO1.Name = "lblFILTRO1"
        Me.lblFILTRO1.TabIndex = 52
        Me.lblFILTRO1.Text = "Filtro"
        '
        'cboFILTRO1
        '
        Me.cboFILTRO1.Location = New System.Drawing.Point(370, 359)
        Me.cboFILTRO1.Name = "cboFILTRO1"
        Me.cboFILTRO1.Size = New System.Drawing.Size(155, 21)
        Me.cboFILTRO1.TabIndex = 53
        '
        'lblFILTRO2
        '
        Me.lblFILTRO2.AutoSize = True
        Me.lblFILTRO2.Location = New System.Drawing.Point(8, 387)
        Me.lblFILTRO2.Name = "lblFILTRO2"
        Me.lblFILTRO2.TabIndex = 54
        Me.lblFILTRO2.Text = "Filtro"
        '
        'cboFILTRO2
        '
        Me.cboFILTRO2.Location = New System.Drawing.Point(120, 384)
        Me.cboFILTRO2.Name = "cboFILTRO2"
        Me.cboFILTRO2.Size = New System.Drawing.Size(150, 21)
        Me.cboFILTRO2.TabIndex = 55
        '
        'lblFILTRO3
        '
        Me.lblFILTRO3.AutoSize = True
        Me.lblFILTRO3.Location = New System.Drawing.Point(280, 387)
        Me.lblFILTRO3.Name = "lblFILTRO3"
        Me.lblFILTRO3.TabIndex = 56
        Me.lblFILTRO3.Text = "Filtro"
        '
        'cboFILTRO3
        '
        Me.cboFILTRO3.Location = New System.Drawing.Point(370, 384)
        Me.cboFILTRO3.Name = "cboFILTRO3"
        Me.cboFILTRO3.Size = New System.Drawing.Size(155, 21)
        Me.cboFILTRO3.TabIndex = 57
        '
        'lblFILTRO4
        '
        Me.lblFILTRO4.AutoSize = True
        Me.lblFILTRO4.Location = New System.Drawing.Point(8, 412)
        Me.lblFILTRO4.Name = "lblFILTRO4"
        Me.lblFILTRO4.TabIndex = 58
        Me.lblFILTRO4.Text = "Filtro"
        '
        'cboFILTRO4
        '
        Me.cboFILTRO4.Location = New System.Drawing.Point(120, 409)
        Me.cboFILTRO4.Name = "cboFILTRO4"
        Me.cboFILTRO4.Size = New System.Drawing.Size(150, 21)
        Me.cboFILTRO4.TabIndex = 59
        '
        'lblFILTRO5
        '
        Me.lblFILTRO5.AutoSize = True
        Me.lblFILTRO5.Location = New System.Drawing.Point(280, 412)
        Me.lblFILTRO5.Name = "lblFILTRO5"
        Me.lblFILTRO5.TabIndex = 60
        Me.lblFILTRO5.Text = "Filtro"
        '
        'cboFILTRO5
        '
        Me.cboFILTRO5.Location = New System.Drawing.Point(370, 409)
        Me.cboFILTRO5.Name = "cboFILTRO5"
        Me.cboFILTRO5.Size = New System.Drawing.Size(155, 21)
        Me.cboFILTRO5.TabIndex = 61
        '
        'lnkCOBRANCA
        '
        Me.lnkCOBRANCA.AutoSize = True
        Me.lnkCOBRANCA.Location = New System.Drawing.Point(8, 437)
        Me.lnkCOBRANCA.Name = "lnkCOBRANCA"
        Me.lnkCOBRANCA.TabIndex = 62
        Me.lnkCOBRANCA.Text = "Cobrança"
        '
        'lnkCONSUMO
        '
        Me.lnkCONSUMO.AutoSize = True
        Me.lnkCONSUMO.Location = New System.Drawing.Point(90, 437)
        Me.lnkCONSUMO.Name = "lnkCONSUMO"
        Me.lnkCONSUMO.TabIndex = 63
        Me.lnkCONSUMO.Text = "Consumo"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(445, 432)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(80, 25)
        Me.btnFECHAR.TabIndex = 64
        Me.btnFECHAR.Text = "Fechar"
        '
        'pnlCOBRANCA
        '
        Me.pnlCOBRANCA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCOBRANCA.Controls.Add(Me.Label3)
        Me.pnlCOBRANCA.Controls.Add(Me.chkGERAR_AUTO_COBRANCA)
        Me.pnlCOBRANCA.Controls.Add(Me.Label31)
        Me.pnlCOBRANCA.Controls.Add(Me.cboCONTA_BOLETO)
        Me.pnlCOBRANCA.Controls.Add(Me.chkUSAR_ENDERECO_COBRANCA)
        Me.pnlCOBRANCA.Controls.Add(Me.Label39)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_ENDERECO)
        Me.pnlCOBRANCA.Controls.Add(Me.Label40)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_BAIRRO)
        Me.pnlCOBRANCA.Controls.Add(Me.Label41)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_CIDADE)
        Me.pnlCOBRANCA.Controls.Add(Me.Label47)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_ESTADO)
        Me.pnlCOBRANCA.Controls.Add(Me.lblCEP_DADOS_COBRANCA)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCOBRANCA_CEP)
        Me.pnlCOBRANCA.Controls.Add(Me.Label74)
        Me.pnlCOBRANCA.Controls.Add(Me.Label75)
        Me.pnlCOBRANCA.Controls.Add(Me.cboBANCO)
        Me.pnlCOBRANCA.Controls.Add(Me.Label57)
        Me.pnlCOBRANCA.Controls.Add(Me.txtAGENCIA)
        Me.pnlCOBRANCA.Controls.Add(Me.Label23)
        Me.pnlCOBRANCA.Controls.Add(Me.txtAGENCIA_DIGITO)
        Me.pnlCOBRANCA.Controls.Add(Me.Label71)
        Me.pnlCOBRANCA.Controls.Add(Me.txtN_CONTA_CORRENTE)
        Me.pnlCOBRANCA.Controls.Add(Me.Label77)
        Me.pnlCOBRANCA.Controls.Add(Me.txtCONTA_CORRENTE_DIGITO)
        Me.pnlCOBRANCA.Controls.Add(Me.btnFECHAR_COBRANCA)
        Me.pnlCOBRANCA.Location = New System.Drawing.Point(45, 60)
        Me.pnlCOBRANCA.Name = "pnlCOBRANCA"
        Me.pnlCOBRANCA.Size = New System.Drawing.Size(440, 330)
        Me.pnlCOBRANCA.TabIndex = 65
        Me.pnlCOBRANCA.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Cobrança"
        '
        'chkGERAR_AUTO_COBRANCA
        '
        Me.chkGERAR_AUTO_COBRANCA.AutoSize = True
        Me.chkGERAR_AUTO_COBRANCA.Location = New System.Drawing.Point(11, 30)
        Me.chkGERAR_AUTO_COBRANCA.Name = "chkGERAR_AUTO_COBRANCA"
        Me.chkGERAR_AUTO_COBRANCA.TabIndex = 1
        Me.chkGERAR_AUTO_COBRANCA.Text = "Gerar cobrança automaticamente"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(8, 59)
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "Conta"
        '
        'cboCONTA_BOLETO
        '
        Me.cboCONTA_BOLETO.Enabled = False
        Me.cboCONTA_BOLETO.Location = New System.Drawing.Point(120, 56)
        Me.cboCONTA_BOLETO.Name = "cboCONTA_BOLETO"
        Me.cboCONTA_BOLETO.Size = New System.Drawing.Size(300, 21)
        Me.cboCONTA_BOLETO.TabIndex = 3
        '
        'chkUSAR_ENDERECO_COBRANCA
        '
        Me.chkUSAR_ENDERECO_COBRANCA.AutoSize = True
        Me.chkUSAR_ENDERECO_COBRANCA.Location = New System.Drawing.Point(11, 84)
        Me.chkUSAR_ENDERECO_COBRANCA.Name = "chkUSAR_ENDERECO_COBRANCA"
        Me.chkUSAR_ENDERECO_COBRANCA.TabIndex = 4
        Me.chkUSAR_ENDERECO_COBRANCA.Text = "Usar endereço de cobrança"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(8, 113)
        Me.Label39.Name = "Label39"
        Me.Label39.TabIndex = 5
        Me.Label39.Text = "Endereço"
        '
        'txtCOBRANCA_ENDERECO
        '
        Me.txtCOBRANCA_ENDERECO.Enabled = False
        Me.txtCOBRANCA_ENDERECO.Location = New System.Drawing.Point(120, 110)
        Me.txtCOBRANCA_ENDERECO.Name = "txtCOBRANCA_ENDERECO"
        Me.txtCOBRANCA_ENDERECO.Size = New System.Drawing.Size(300, 21)
        Me.txtCOBRANCA_ENDERECO.TabIndex = 6
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(8, 140)
        Me.Label40.Name = "Label40"
        Me.Label40.TabIndex = 7
        Me.Label40.Text = "Bairro"
        '
        'txtCOBRANCA_BAIRRO
        '
        Me.txtCOBRANCA_BAIRRO.Enabled = False
        Me.txtCOBRANCA_BAIRRO.Location = New System.Drawing.Point(120, 137)
        Me.txtCOBRANCA_BAIRRO.Name = "txtCOBRANCA_BAIRRO"
        Me.txtCOBRANCA_BAIRRO.Size = New System.Drawing.Size(130, 21)
        Me.txtCOBRANCA_BAIRRO.TabIndex = 8
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(260, 140)
        Me.Label41.Name = "Label41"
        Me.Label41.TabIndex = 9
        Me.Label41.Text = "Cidade"
        '
        'txtCOBRANCA_CIDADE
        '
        Me.txtCOBRANCA_CIDADE.Enabled = False
        Me.txtCOBRANCA_CIDADE.Location = New System.Drawing.Point(310, 137)
        Me.txtCOBRANCA_CIDADE.Name = "txtCOBRANCA_CIDADE"
        Me.txtCOBRANCA_CIDADE.Size = New System.Drawing.Size(110, 21)
        Me.txtCOBRANCA_CIDADE.TabIndex = 10
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(8, 167)
        Me.Label47.Name = "Label47"
        Me.Label47.TabIndex = 11
        Me.Label47.Text = "UF"
        '
        'txtCOBRANCA_ESTADO
        '
        Me.txtCOBRANCA_ESTADO.Enabled = False
        Me.txtCOBRANCA_ESTADO.Location = New System.Drawing.Point(120, 164)
        Me.txtCOBRANCA_ESTADO.Name = "txtCOBRANCA_ESTADO"
        Me.txtCOBRANCA_ESTADO.Size = New System.Drawing.Size(40, 21)
        Me.txtCOBRANCA_ESTADO.TabIndex = 12
        '
        'lblCEP_DADOS_COBRANCA
        '
        Me.lblCEP_DADOS_COBRANCA.AutoSize = True
        Me.lblCEP_DADOS_COBRANCA.Location = New System.Drawing.Point(260, 167)
        Me.lblCEP_DADOS_COBRANCA.Name = "lblCEP_DADOS_COBRANCA"
        Me.lblCEP_DADOS_COBRANCA.TabIndex = 13
        Me.lblCEP_DADOS_COBRANCA.Text = "CEP"
        '
        'txtCOBRANCA_CEP
        '
        Me.txtCOBRANCA_CEP.Enabled = False
        Me.txtCOBRANCA_CEP.Location = New System.Drawing.Point(310, 164)
        Me.txtCOBRANCA_CEP.Mask = "#####-###"
        Me.txtCOBRANCA_CEP.Name = "txtCOBRANCA_CEP"
        Me.txtCOBRANCA_CEP.Size = New System.Drawing.Size(80, 21)
        Me.txtCOBRANCA_CEP.TabIndex = 14
        Me.txtCOBRANCA_CEP.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label74.Location = New System.Drawing.Point(8, 196)
        Me.Label74.Name = "Label74"
        Me.Label74.TabIndex = 15
        Me.Label74.Text = "Dados bancários"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(8, 223)
        Me.Label75.Name = "Label75"
        Me.Label75.TabIndex = 16
        Me.Label75.Text = "Banco"
        '
        'cboBANCO
        '
        Me.cboBANCO.Location = New System.Drawing.Point(120, 220)
        Me.cboBANCO.Name = "cboBANCO"
        Me.cboBANCO.Size = New System.Drawing.Size(300, 21)
        Me.cboBANCO.TabIndex = 17
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(8, 250)
        Me.Label57.Name = "Label57"
        Me.Label57.TabIndex = 18
        Me.Label57.Text = "Agência"
        '
        'txtAGENCIA
        '
        Me.txtAGENCIA.Location = New System.Drawing.Point(120, 247)
        Me.txtAGENCIA.Name = "txtAGENCIA"
        Me.txtAGENCIA.Size = New System.Drawing.Size(80, 21)
        Me.txtAGENCIA.TabIndex = 19
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(210, 250)
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 20
        Me.Label23.Text = "Dígito"
        '
        'txtAGENCIA_DIGITO
        '
        Me.txtAGENCIA_DIGITO.Location = New System.Drawing.Point(260, 247)
        Me.txtAGENCIA_DIGITO.Name = "txtAGENCIA_DIGITO"
        Me.txtAGENCIA_DIGITO.Size = New System.Drawing.Size(30, 21)
        Me.txtAGENCIA_DIGITO.TabIndex = 21
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(8, 277)
        Me.Label71.Name = "Label71"
        Me.Label71.TabIndex = 22
        Me.Label71.Text = "Conta corrente"
        '
        'txtN_CONTA_CORRENTE
        '
        Me.txtN_CONTA_CORRENTE.Location = New System.Drawing.Point(120, 274)
        Me.txtN_CONTA_CORRENTE.Name = "txtN_CONTA_CORRENTE"
        Me.txtN_CONTA_CORRENTE.Size = New System.Drawing.Size(80, 21)
        Me.txtN_CONTA_CORRENTE.TabIndex = 23
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(210, 277)
        Me.Label77.Name = "Label77"
        Me.Label77.TabIndex = 24
        Me.Label77.Text = "Dígito"
        '
        'txtCONTA_CORRENTE_DIGITO
        '
        Me.txtCONTA_CORRENTE_DIGITO.Location = New System.Drawing.Point(260, 274)
        Me.txtCONTA_CORRENTE_DIGITO.Name = "txtCONTA_CORRENTE_DIGITO"
        Me.txtCONTA_CORRENTE_DIGITO.Size = New System.Drawing.Size(30, 21)
        Me.txtCONTA_CORRENTE_DIGITO.TabIndex = 25
        '
        'btnFECHAR_COBRANCA
        '
        Me.btnFECHAR_COBRANCA.Location = New System.Drawing.Point(345, 297)
        Me.btnFECHAR_COBRANCA.Name = "btnFECHAR_COBRANCA"
        Me.btnFECHAR_COBRANCA.Size = New System.Drawing.Size(80, 25)
        Me.btnFECHAR_COBRANCA.TabIndex = 26
        Me.btnFECHAR_COBRANCA.Text = "Fechar"
        '
        'pnlCONSUMO
        '
        Me.pnlCONSUMO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCONSUMO.Controls.Add(Me.Label72)
        Me.pnlCONSUMO.Controls.Add(Me.chkEXIGIR_SENHA_CONSUMO)
        Me.pnlCONSUMO.Controls.Add(Me.Label69)
        Me.pnlCONSUMO.Controls.Add(Me.txtSENHA_CONSUMO)
        Me.pnlCONSUMO.Controls.Add(Me.Label70)
        Me.pnlCONSUMO.Controls.Add(Me.txtREPETIR_SENHA_CONSUMO)
        Me.pnlCONSUMO.Controls.Add(Me.cmdCC_FECHAR)
        Me.pnlCONSUMO.Location = New System.Drawing.Point(120, 160)
        Me.pnlCONSUMO.Name = "pnlCONSUMO"
        Me.pnlCONSUMO.Size = New System.Drawing.Size(300, 140)
        Me.pnlCONSUMO.TabIndex = 66
        Me.pnlCONSUMO.Visible = False
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label72.Location = New System.Drawing.Point(8, 8)
        Me.Label72.Name = "Label72"
        Me.Label72.TabIndex = 0
        Me.Label72.Text = "Consumo"
        '
        'chkEXIGIR_SENHA_CONSUMO
        '
        Me.chkEXIGIR_SENHA_CONSUMO.AutoSize = True
        Me.chkEXIGIR_SENHA_CONSUMO.Location = New System.Drawing.Point(11, 30)
        Me.chkEXIGIR_SENHA_CONSUMO.Name = "chkEXIGIR_SENHA_CONSUMO"
        Me.chkEXIGIR_SENHA_CONSUMO.TabIndex = 1
        Me.chkEXIGIR_SENHA_CONSUMO.Text = "Exigir senha no consumo"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(8, 59)
        Me.Label69.Name = "Label69"
        Me.Label69.TabIndex = 2
        Me.Label69.Text = "Senha"
        '
        'txtSENHA_CONSUMO
        '
        Me.txtSENHA_CONSUMO.Enabled = False
        Me.txtSENHA_CONSUMO.Location = New System.Drawing.Point(120, 56)
        Me.txtSENHA_CONSUMO.Name = "txtSENHA_CONSUMO"
        Me.txtSENHA_CONSUMO.Size = New System.Drawing.Size(120, 21)
        Me.txtSENHA_CONSUMO.TabIndex = 3
        Me.txtSENHA_CONSUMO.UseSystemPasswordChar = True
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(8, 86)
        Me.Label70.Name = "Label70"
        Me.Label70.TabIndex = 4
        Me.Label70.Text = "Repetir senha"
        '
        'txtREPETIR_SENHA_CONSUMO
        '
        Me.txtREPETIR_SENHA_CONSUMO.Enabled = False
        Me.txtREPETIR_SENHA_CONSUMO.Location = New System.Drawing.Point(120, 83)
        Me.txtREPETIR_SENHA_CONSUMO.Name = "txtREPETIR_SENHA_CONSUMO"
        Me.txtREPETIR_SENHA_CONSUMO.Size = New System.Drawing.Size(120, 21)
        Me.txtREPETIR_SENHA_CONSUMO.TabIndex = 5
        Me.txtREPETIR_SENHA_CONSUMO.UseSystemPasswordChar = True
        '
        'cmdCC_FECHAR
        '
        Me.cmdCC_FECHAR.Location = New System.Drawing.Point(205, 107)
        Me.cmdCC_FECHAR.Name = "cmdCC_FECHAR"
        Me.cmdCC_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.cmdCC_FECHAR.TabIndex = 6
        Me.cmdCC_FECHAR.Text = "Fechar"
        '
        'pnlPROVISORIO
        '
        Me.pnlPROVISORIO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPROVISORIO.Controls.Add(Me.lblPROVISORIO_TITULO)
        Me.pnlPROVISORIO.Controls.Add(Me.lblPROVISORIO)
        Me.pnlPROVISORIO.Controls.Add(Me.txtPROVISORIO)
        Me.pnlPROVISORIO.Controls.Add(Me.Label45)
        Me.pnlPROVISORIO.Controls.Add(Me.mskPROVISORIO_INICIO)
        Me.pnlPROVISORIO.Controls.Add(Me.btnPROVISORIO_INICIO)
        Me.pnlPROVISORIO.Controls.Add(Me.Label46)
        Me.pnlPROVISORIO.Controls.Add(Me.mskPROVISORIO_FIM)
        Me.pnlPROVISORIO.Controls.Add(Me.btnPROVISORIO_FIM)
        Me.pnlPROVISORIO.Controls.Add(Me.btnPROV_FECHAR)
        Me.pnlPROVISORIO.Location = New System.Drawing.Point(380, 120)
        Me.pnlPROVISORIO.Name = "pnlPROVISORIO"
        Me.pnlPROVISORIO.Size = New System.Drawing.Size(402, 125)
        Me.pnlPROVISORIO.TabIndex = 53
        Me.pnlPROVISORIO.Visible = False
        '
        'lblPROVISORIO_TITULO
        '
        Me.lblPROVISORIO_TITULO.AutoSize = True
        Me.lblPROVISORIO_TITULO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPROVISORIO_TITULO.Location = New System.Drawing.Point(8, 8)
        Me.lblPROVISORIO_TITULO.Name = "lblPROVISORIO_TITULO"
        Me.lblPROVISORIO_TITULO.TabIndex = 0
        Me.lblPROVISORIO_TITULO.Text = "Provisório"
        '
        'lblPROVISORIO
        '
        Me.lblPROVISORIO.AutoSize = True
        Me.lblPROVISORIO.Location = New System.Drawing.Point(8, 35)
        Me.lblPROVISORIO.Name = "lblPROVISORIO"
        Me.lblPROVISORIO.TabIndex = 1
        Me.lblPROVISORIO.Text = "Nº Provisório"
        '
        'txtPROVISORIO
        '
        Me.txtPROVISORIO.Location = New System.Drawing.Point(100, 32)
        Me.txtPROVISORIO.Name = "txtPROVISORIO"
        Me.txtPROVISORIO.Size = New System.Drawing.Size(130, 21)
        Me.txtPROVISORIO.TabIndex = 2
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(250, 35)
        Me.Label45.Name = "Label45"
        Me.Label45.TabIndex = 3
        Me.Label45.Text = "Início"
        '
        'mskPROVISORIO_INICIO
        '
        Me.mskPROVISORIO_INICIO.Location = New System.Drawing.Point(290, 32)
        Me.mskPROVISORIO_INICIO.Mask = "##/##/####"
        Me.mskPROVISORIO_INICIO.Name = "mskPROVISORIO_INICIO"
        Me.mskPROVISORIO_INICIO.Size = New System.Drawing.Size(80, 21)
        Me.mskPROVISORIO_INICIO.TabIndex = 4
        '
        'btnPROVISORIO_INICIO
        '
        Me.btnPROVISORIO_INICIO.Location = New System.Drawing.Point(371, 31)
        Me.btnPROVISORIO_INICIO.Name = "btnPROVISORIO_INICIO"
        Me.btnPROVISORIO_INICIO.Size = New System.Drawing.Size(23, 23)
        Me.btnPROVISORIO_INICIO.TabIndex = 5
        Me.btnPROVISORIO_INICIO.Text = "..."
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(250, 62)
        Me.Label46.Name = "Label46"
        Me.Label46.TabIndex = 6
        Me.Label46.Text = "Fim"
        '
        'mskPROVISORIO_FIM
        '
        Me.mskPROVISORIO_FIM.Location = New System.Drawing.Point(290, 59)
        Me.mskPROVISORIO_FIM.Mask = "##/##/####"
        Me.mskPROVISORIO_FIM.Name = "mskPROVISORIO_FIM"
        Me.mskPROVISORIO_FIM.Size = New System.Drawing.Size(80, 21)
        Me.mskPROVISORIO_FIM.TabIndex = 7
        '
        'btnPROVISORIO_FIM
        '
        Me.btnPROVISORIO_FIM.Location = New System.Drawing.Point(371, 58)
        Me.btnPROVISORIO_FIM.Name = "btnPROVISORIO_FIM"
        Me.btnPROVISORIO_FIM.Size = New System.Drawing.Size(23, 23)
        Me.btnPROVISORIO_FIM.TabIndex = 8
        Me.btnPROVISORIO_FIM.Text = "..."
        '
        'btnPROV_FECHAR
        '
        Me.btnPROV_FECHAR.Location = New System.Drawing.Point(314, 92)
        Me.btnPROV_FECHAR.Name = "btnPROV_FECHAR"
        Me.btnPROV_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.btnPROV_FECHAR.TabIndex = 9
        Me.btnPROV_FECHAR.Text = "Fechar"
        '
        'pnlOPT_FOTO
        '
        Me.pnlOPT_FOTO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOPT_FOTO.Controls.Add(Me.Label55)
        Me.pnlOPT_FOTO.Controls.Add(Me.optFOTO_WEBCAM)
        Me.pnlOPT_FOTO.Controls.Add(Me.optFOTO_ARQUIVO)
        Me.pnlOPT_FOTO.Controls.Add(Me.cmdFOTO_OK)
        Me.pnlOPT_FOTO.Controls.Add(Me.cmdFOTO_CANCELAR)
        Me.pnlOPT_FOTO.Location = New System.Drawing.Point(462, 104)
        Me.pnlOPT_FOTO.Name = "pnlOPT_FOTO"
        Me.pnlOPT_FOTO.Size = New System.Drawing.Size(160, 110)
        Me.pnlOPT_FOTO.TabIndex = 54
        Me.pnlOPT_FOTO.Visible = False
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label55.Location = New System.Drawing.Point(8, 8)
        Me.Label55.Name = "Label55"
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Obter foto de"
        '
        'optFOTO_WEBCAM
        '
        Me.optFOTO_WEBCAM.AutoSize = True
        Me.optFOTO_WEBCAM.Checked = True
        Me.optFOTO_WEBCAM.Location = New System.Drawing.Point(11, 30)
        Me.optFOTO_WEBCAM.Name = "optFOTO_WEBCAM"
        Me.optFOTO_WEBCAM.TabIndex = 1
        Me.optFOTO_WEBCAM.Text = "Câmera"
        '
        'optFOTO_ARQUIVO
        '
        Me.optFOTO_ARQUIVO.AutoSize = True
        Me.optFOTO_ARQUIVO.Location = New System.Drawing.Point(11, 52)
        Me.optFOTO_ARQUIVO.Name = "optFOTO_ARQUIVO"
        Me.optFOTO_ARQUIVO.TabIndex = 2
        Me.optFOTO_ARQUIVO.Text = "Arquivo"
        '
        'cmdFOTO_OK
        '
        Me.cmdFOTO_OK.Location = New System.Drawing.Point(8, 78)
        Me.cmdFOTO_OK.Name = "cmdFOTO_OK"
        Me.cmdFOTO_OK.Size = New System.Drawing.Size(70, 25)
        Me.cmdFOTO_OK.TabIndex = 3
        Me.cmdFOTO_OK.Text = "OK"
        '
        'cmdFOTO_CANCELAR
        '
        Me.cmdFOTO_CANCELAR.Location = New System.Drawing.Point(82, 78)
        Me.cmdFOTO_CANCELAR.Name = "cmdFOTO_CANCELAR"
        Me.cmdFOTO_CANCELAR.Size = New System.Drawing.Size(70, 25)
        Me.cmdFOTO_CANCELAR.TabIndex = 4
        Me.cmdFOTO_CANCELAR.Text = "Cancelar"
        '
        'pnlFUNCOES_HORARIOS
        '
        Me.pnlFUNCOES_HORARIOS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFUNCOES_HORARIOS.Controls.Add(Me.Label53)
        Me.pnlFUNCOES_HORARIOS.Controls.Add(Me.dgvFUNCOES_HORARIOS)
        Me.pnlFUNCOES_HORARIOS.Controls.Add(Me.btnFUNCOES_HORARIOS_FECHAR)
        Me.pnlFUNCOES_HORARIOS.Location = New System.Drawing.Point(125, 125)
        Me.pnlFUNCOES_HORARIOS.Name = "pnlFUNCOES_HORARIOS"
        Me.pnlFUNCOES_HORARIOS.Size = New System.Drawing.Size(616, 250)
        Me.pnlFUNCOES_HORARIOS.TabIndex = 55
        Me.pnlFUNCOES_HORARIOS.Visible = False
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label53.Location = New System.Drawing.Point(8, 8)
        Me.Label53.Name = "Label53"
        Me.Label53.TabIndex = 0
        Me.Label53.Text = "Horários por função"
        '
        'dgvFUNCOES_HORARIOS
        '
        Me.dgvFUNCOES_HORARIOS.AllowUserToAddRows = False
        Me.dgvFUNCOES_HORARIOS.Location = New System.Drawing.Point(8, 30)
        Me.dgvFUNCOES_HORARIOS.Name = "dgvFUNCOES_HORARIOS"
        Me.dgvFUNCOES_HORARIOS.RowHeadersVisible = False
        Me.dgvFUNCOES_HORARIOS.Size = New System.Drawing.Size(600, 180)
        Me.dgvFUNCOES_HORARIOS.TabIndex = 1
        '
        'btnFUNCOES_HORARIOS_FECHAR
        '
        Me.btnFUNCOES_HORARIOS_FECHAR.Location = New System.Drawing.Point(528, 217)
        Me.btnFUNCOES_HORARIOS_FECHAR.Name = "btnFUNCOES_HORARIOS_FECHAR"
        Me.btnFUNCOES_HORARIOS_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.btnFUNCOES_HORARIOS_FECHAR.TabIndex = 2
        Me.btnFUNCOES_HORARIOS_FECHAR.Text = "Fechar"
        '
        'pnlDEPENDENTES
        '
        Me.pnlDEPENDENTES.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDEPENDENTES.Controls.Add(Me.pnlDEPENDENTES_ACAO)
        Me.pnlDEPENDENTES.Controls.Add(Me.Label56)
        Me.pnlDEPENDENTES.Controls.Add(Me.dgvDEPENDENTES)
        Me.pnlDEPENDENTES.Controls.Add(Me.btnDEPENDENTES_INCLUIR)
        Me.pnlDEPENDENTES.Controls.Add(Me.btnDEPENDENTES_EXCLUIR)
        Me.pnlDEPENDENTES.Controls.Add(Me.btnDEPENDENTES_FECHAR)
        Me.pnlDEPENDENTES.Location = New System.Drawing.Point(92, 104)
        Me.pnlDEPENDENTES.Name = "pnlDEPENDENTES"
        Me.pnlDEPENDENTES.Size = New System.Drawing.Size(616, 275)
        Me.pnlDEPENDENTES.TabIndex = 56
        Me.pnlDEPENDENTES.Visible = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label56.Location = New System.Drawing.Point(8, 8)
        Me.Label56.Name = "Label56"
        Me.Label56.TabIndex = 0
        Me.Label56.Text = "Dependentes"
        '
        'dgvDEPENDENTES
        '
        Me.dgvDEPENDENTES.AllowUserToAddRows = False
        Me.dgvDEPENDENTES.Location = New System.Drawing.Point(8, 30)
        Me.dgvDEPENDENTES.Name = "dgvDEPENDENTES"
        Me.dgvDEPENDENTES.RowHeadersVisible = False
        Me.dgvDEPENDENTES.Size = New System.Drawing.Size(600, 200)
        Me.dgvDEPENDENTES.TabIndex = 1
        '
        'btnDEPENDENTES_INCLUIR
        '
        Me.btnDEPENDENTES_INCLUIR.Location = New System.Drawing.Point(8, 240)
        Me.btnDEPENDENTES_INCLUIR.Name = "btnDEPENDENTES_INCLUIR"
        Me.btnDEPENDENTES_INCLUIR.Size = New System.Drawing.Size(80, 25)
        Me.btnDEPENDENTES_INCLUIR.TabIndex = 2
        Me.btnDEPENDENTES_INCLUIR.Text = "Incluir"
        '
        'btnDEPENDENTES_EXCLUIR
        '
        Me.btnDEPENDENTES_EXCLUIR.Location = New System.Drawing.Point(94, 240)
        Me.btnDEPENDENTES_EXCLUIR.Name = "btnDEPENDENTES_EXCLUIR"
        Me.btnDEPENDENTES_EXCLUIR.Size = New System.Drawing.Size(80, 25)
        Me.btnDEPENDENTES_EXCLUIR.TabIndex = 3
        Me.btnDEPENDENTES_EXCLUIR.Text = "Excluir"
        '
        'btnDEPENDENTES_FECHAR
        '
        Me.btnDEPENDENTES_FECHAR.Location = New System.Drawing.Point(528, 240)
        Me.btnDEPENDENTES_FECHAR.Name = "btnDEPENDENTES_FECHAR"
        Me.btnDEPENDENTES_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.btnDEPENDENTES_FECHAR.TabIndex = 4
        Me.btnDEPENDENTES_FECHAR.Text = "Fechar"
        '
        'pnlDEPENDENTES_ACAO
        '
        Me.pnlDEPENDENTES_ACAO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDEPENDENTES_ACAO.Controls.Add(Me.Label60)
        Me.pnlDEPENDENTES_ACAO.Controls.Add(Me.optDEPENDENTE_EXISTENTE)
        Me.pnlDEPENDENTES_ACAO.Controls.Add(Me.optDEPENDENTE_INCLUIR)
        Me.pnlDEPENDENTES_ACAO.Controls.Add(Me.btnOK_DEPENDENTES_ACAO)
        Me.pnlDEPENDENTES_ACAO.Controls.Add(Me.btnDEPENDENTE_FECHAR)
        Me.pnlDEPENDENTES_ACAO.Location = New System.Drawing.Point(178, 77)
        Me.pnlDEPENDENTES_ACAO.Name = "pnlDEPENDENTES_ACAO"
        Me.pnlDEPENDENTES_ACAO.Size = New System.Drawing.Size(260, 120)
        Me.pnlDEPENDENTES_ACAO.TabIndex = 5
        Me.pnlDEPENDENTES_ACAO.Visible = False
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label60.Location = New System.Drawing.Point(8, 8)
        Me.Label60.Name = "Label60"
        Me.Label60.TabIndex = 0
        Me.Label60.Text = "Incluir dependente"
        '
        'optDEPENDENTE_EXISTENTE
        '
        Me.optDEPENDENTE_EXISTENTE.AutoSize = True
        Me.optDEPENDENTE_EXISTENTE.Location = New System.Drawing.Point(11, 30)
        Me.optDEPENDENTE_EXISTENTE.Name = "optDEPENDENTE_EXISTENTE"
        Me.optDEPENDENTE_EXISTENTE.TabIndex = 1
        Me.optDEPENDENTE_EXISTENTE.Text = "Pessoa já cadastrada"
        '
        'optDEPENDENTE_INCLUIR
        '
        Me.optDEPENDENTE_INCLUIR.AutoSize = True
        Me.optDEPENDENTE_INCLUIR.Checked = True
        Me.optDEPENDENTE_INCLUIR.Location = New System.Drawing.Point(11, 53)
        Me.optDEPENDENTE_INCLUIR.Name = "optDEPENDENTE_INCLUIR"
        Me.optDEPENDENTE_INCLUIR.TabIndex = 2
        Me.optDEPENDENTE_INCLUIR.Text = "Nova pessoa"
        '
        'btnOK_DEPENDENTES_ACAO
        '
        Me.btnOK_DEPENDENTES_ACAO.Location = New System.Drawing.Point(88, 85)
        Me.btnOK_DEPENDENTES_ACAO.Name = "btnOK_DEPENDENTES_ACAO"
        Me.btnOK_DEPENDENTES_ACAO.Size = New System.Drawing.Size(80, 25)
        Me.btnOK_DEPENDENTES_ACAO.TabIndex = 3
        Me.btnOK_DEPENDENTES_ACAO.Text = "OK"
        '
        'btnDEPENDENTE_FECHAR
        '
        Me.btnDEPENDENTE_FECHAR.Location = New System.Drawing.Point(172, 85)
        Me.btnDEPENDENTE_FECHAR.Name = "btnDEPENDENTE_FECHAR"
        Me.btnDEPENDENTE_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.btnDEPENDENTE_FECHAR.TabIndex = 4
        Me.btnDEPENDENTE_FECHAR.Text = "Fechar"
        '
        'pnlPROCESSO
        '
        Me.pnlPROCESSO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPROCESSO.Controls.Add(Me.Label65)
        Me.pnlPROCESSO.Controls.Add(Me.Label66)
        Me.pnlPROCESSO.Controls.Add(Me.cboPROC_LIBERADO)
        Me.pnlPROCESSO.Controls.Add(Me.Label67)
        Me.pnlPROCESSO.Controls.Add(Me.cboPROC_NEGADO)
        Me.pnlPROCESSO.Controls.Add(Me.cmdPROC_FECHAR)
        Me.pnlPROCESSO.Location = New System.Drawing.Point(250, 180)
        Me.pnlPROCESSO.Name = "pnlPROCESSO"
        Me.pnlPROCESSO.Size = New System.Drawing.Size(300, 125)
        Me.pnlPROCESSO.TabIndex = 57
        Me.pnlPROCESSO.Visible = False
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label65.Location = New System.Drawing.Point(8, 8)
        Me.Label65.Name = "Label65"
        Me.Label65.TabIndex = 0
        Me.Label65.Text = "Processos"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(8, 35)
        Me.Label66.Name = "Label66"
        Me.Label66.TabIndex = 1
        Me.Label66.Text = "Liberado"
        '
        'cboPROC_LIBERADO
        '
        Me.cboPROC_LIBERADO.Location = New System.Drawing.Point(90, 32)
        Me.cboPROC_LIBERADO.Name = "cboPROC_LIBERADO"
        Me.cboPROC_LIBERADO.Size = New System.Drawing.Size(200, 21)
        Me.cboPROC_LIBERADO.TabIndex = 2
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(8, 62)
        Me.Label67.Name = "Label67"
        Me.Label67.TabIndex = 3
        Me.Label67.Text = "Negado"
        '
        'cboPROC_NEGADO
        '
        Me.cboPROC_NEGADO.Location = New System.Drawing.Point(90, 59)
        Me.cboPROC_NEGADO.Name = "cboPROC_NEGADO"
        Me.cboPROC_NEGADO.Size = New System.Drawing.Size(200, 21)
        Me.cboPROC_NEGADO.TabIndex = 4
        '
        'cmdPROC_FECHAR
        '
        Me.cmdPROC_FECHAR.Location = New System.Drawing.Point(210, 92)
        Me.cmdPROC_FECHAR.Name = "cmdPROC_FECHAR"
        Me.cmdPROC_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.cmdPROC_FECHAR.TabIndex = 5
        Me.cmdPROC_FECHAR.Text = "Fechar"
        '
        'pnlOUTROS_NIVEIS
        '
        Me.pnlOUTROS_NIVEIS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOUTROS_NIVEIS.Controls.Add(Me.pnlADD_OUTRO_NIVEL)
        Me.pnlOUTROS_NIVEIS.Controls.Add(Me.Label73)
        Me.pnlOUTROS_NIVEIS.Controls.Add(Me.chkOUTROS_NIVEIS)
        Me.pnlOUTROS_NIVEIS.Controls.Add(Me.lstOUTROS_NIVEIS)
        Me.pnlOUTROS_NIVEIS.Controls.Add(Me.btnADICIONAR_NIVEL)
        Me.pnlOUTROS_NIVEIS.Controls.Add(Me.btnREMOVER_NIVEL)
        Me.pnlOUTROS_NIVEIS.Controls.Add(Me.btnOUTROS_NIVEIS_FECHAR)
        Me.pnlOUTROS_NIVEIS.Location = New System.Drawing.Point(240, 130)
        Me.pnlOUTROS_NIVEIS.Name = "pnlOUTROS_NIVEIS"
        Me.pnlOUTROS_NIVEIS.Size = New System.Drawing.Size(320, 228)
        Me.pnlOUTROS_NIVEIS.TabIndex = 58
        Me.pnlOUTROS_NIVEIS.Visible = False
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label73.Location = New System.Drawing.Point(8, 8)
        Me.Label73.Name = "Label73"
        Me.Label73.TabIndex = 0
        Me.Label73.Text = "Outros níveis de acesso"
        '
        'chkOUTROS_NIVEIS
        '
        Me.chkOUTROS_NIVEIS.AutoSize = True
        Me.chkOUTROS_NIVEIS.Location = New System.Drawing.Point(11, 30)
        Me.chkOUTROS_NIVEIS.Name = "chkOUTROS_NIVEIS"
        Me.chkOUTROS_NIVEIS.TabIndex = 1
        Me.chkOUTROS_NIVEIS.Text = "Usar outros níveis"
        '
        'lstOUTROS_NIVEIS
        '
        Me.lstOUTROS_NIVEIS.Enabled = False
        Me.lstOUTROS_NIVEIS.Location = New System.Drawing.Point(8, 54)
        Me.lstOUTROS_NIVEIS.Name = "lstOUTROS_NIVEIS"
        Me.lstOUTROS_NIVEIS.Size = New System.Drawing.Size(220, 134)
        Me.lstOUTROS_NIVEIS.TabIndex = 2
        '
        'btnADICIONAR_NIVEL
        '
        Me.btnADICIONAR_NIVEL.Enabled = False
        Me.btnADICIONAR_NIVEL.Location = New System.Drawing.Point(234, 54)
        Me.btnADICIONAR_NIVEL.Name = "btnADICIONAR_NIVEL"
        Me.btnADICIONAR_NIVEL.Size = New System.Drawing.Size(78, 23)
        Me.btnADICIONAR_NIVEL.TabIndex = 3
        Me.btnADICIONAR_NIVEL.Text = "Adicionar"
        '
        'btnREMOVER_NIVEL
        '
        Me.btnREMOVER_NIVEL.Enabled = False
        Me.btnREMOVER_NIVEL.Location = New System.Drawing.Point(234, 81)
        Me.btnREMOVER_NIVEL.Name = "btnREMOVER_NIVEL"
        Me.btnREMOVER_NIVEL.Size = New System.Drawing.Size(78, 23)
        Me.btnREMOVER_NIVEL.TabIndex = 4
        Me.btnREMOVER_NIVEL.Text = "Remover"
        '
        'btnOUTROS_NIVEIS_FECHAR
        '
        Me.btnOUTROS_NIVEIS_FECHAR.Location = New System.Drawing.Point(232, 195)
        Me.btnOUTROS_NIVEIS_FECHAR.Name = "btnOUTROS_NIVEIS_FECHAR"
        Me.btnOUTROS_NIVEIS_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.btnOUTROS_NIVEIS_FECHAR.TabIndex = 5
        Me.btnOUTROS_NIVEIS_FECHAR.Text = "Fechar"
        '
        'pnlADD_OUTRO_NIVEL
        '
        Me.pnlADD_OUTRO_NIVEL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlADD_OUTRO_NIVEL.Controls.Add(Me.Label76)
        Me.pnlADD_OUTRO_NIVEL.Controls.Add(Me.cboADD_OUTRO_NIVEL)
        Me.pnlADD_OUTRO_NIVEL.Controls.Add(Me.btnADD_OUTRO_NIVEL_OK)
        Me.pnlADD_OUTRO_NIVEL.Controls.Add(Me.btnADD_OUTRO_NIVEL_FECHAR)
        Me.pnlADD_OUTRO_NIVEL.Location = New System.Drawing.Point(30, 66)
        Me.pnlADD_OUTRO_NIVEL.Name = "pnlADD_OUTRO_NIVEL"
        Me.pnlADD_OUTRO_NIVEL.Size = New System.Drawing.Size(260, 95)
        Me.pnlADD_OUTRO_NIVEL.TabIndex = 6
        Me.pnlADD_OUTRO_NIVEL.Visible = False
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label76.Location = New System.Drawing.Point(8, 8)
        Me.Label76.Name = "Label76"
        Me.Label76.TabIndex = 0
        Me.Label76.Text = "Adicionar nível"
        '
        'cboADD_OUTRO_NIVEL
        '
        Me.cboADD_OUTRO_NIVEL.Location = New System.Drawing.Point(8, 30)
        Me.cboADD_OUTRO_NIVEL.Name = "cboADD_OUTRO_NIVEL"
        Me.cboADD_OUTRO_NIVEL.Size = New System.Drawing.Size(240, 21)
        Me.cboADD_OUTRO_NIVEL.TabIndex = 1
        '
        'btnADD_OUTRO_NIVEL_OK
        '
        Me.btnADD_OUTRO_NIVEL_OK.Location = New System.Drawing.Point(88, 60)
        Me.btnADD_OUTRO_NIVEL_OK.Name = "btnADD_OUTRO_NIVEL_OK"
        Me.btnADD_OUTRO_NIVEL_OK.Size = New System.Drawing.Size(80, 25)
        Me.btnADD_OUTRO_NIVEL_OK.TabIndex = 2
        Me.btnADD_OUTRO_NIVEL_OK.Text = "OK"
        '
        'btnADD_OUTRO_NIVEL_FECHAR
        '
        Me.btnADD_OUTRO_NIVEL_FECHAR.Location = New System.Drawing.Point(172, 60)
        Me.btnADD_OUTRO_NIVEL_FECHAR.Name = "btnADD_OUTRO_NIVEL_FECHAR"
        Me.btnADD_OUTRO_NIVEL_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.btnADD_OUTRO_NIVEL_FECHAR.TabIndex = 3
        Me.btnADD_OUTRO_NIVEL_FECHAR.Text = "Fechar"
        '
        'pnlTURMA
        '
        Me.pnlTURMA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTURMA.Controls.Add(Me.pnlTURMA_ADD)
        Me.pnlTURMA.Controls.Add(Me.Label59)
        Me.pnlTURMA.Controls.Add(Me.lstTURMA)
        Me.pnlTURMA.Controls.Add(Me.btnADD_TURMA)
        Me.pnlTURMA.Controls.Add(Me.btnREM_TURMA)
        Me.pnlTURMA.Controls.Add(Me.btnTURMA_FECHAR)
        Me.pnlTURMA.Location = New System.Drawing.Point(240, 130)
        Me.pnlTURMA.Name = "pnlTURMA"
        Me.pnlTURMA.Size = New System.Drawing.Size(320, 228)
        Me.pnlTURMA.TabIndex = 59
        Me.pnlTURMA.Visible = False
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label59.Location = New System.Drawing.Point(8, 8)
        Me.Label59.Name = "Label59"
        Me.Label59.TabIndex = 0
        Me.Label59.Text = "Turmas"
        '
        'lstTURMA
        '
        Me.lstTURMA.Location = New System.Drawing.Point(8, 30)
        Me.lstTURMA.Name = "lstTURMA"
        Me.lstTURMA.Size = New System.Drawing.Size(220, 160)
        Me.lstTURMA.TabIndex = 1
        '
        'btnADD_TURMA
        '
        Me.btnADD_TURMA.Location = New System.Drawing.Point(234, 30)
        Me.btnADD_TURMA.Name = "btnADD_TURMA"
        Me.btnADD_TURMA.Size = New System.Drawing.Size(78, 23)
        Me.btnADD_TURMA.TabIndex = 2
        Me.btnADD_TURMA.Text = "Adicionar"
        '
        'btnREM_TURMA
        '
        Me.btnREM_TURMA.Location = New System.Drawing.Point(234, 57)
        Me.btnREM_TURMA.Name = "btnREM_TURMA"
        Me.btnREM_TURMA.Size = New System.Drawing.Size(78, 23)
        Me.btnREM_TURMA.TabIndex = 3
        Me.btnREM_TURMA.Text = "Remover"
        '
        'btnTURMA_FECHAR
        '
        Me.btnTURMA_FECHAR.Location = New System.Drawing.Point(232, 195)
        Me.btnTURMA_FECHAR.Name = "btnTURMA_FECHAR"
        Me.btnTURMA_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.btnTURMA_FECHAR.TabIndex = 4
        Me.btnTURMA_FECHAR.Text = "Fechar"
        '
        'pnlTURMA_ADD
        '
        Me.pnlTURMA_ADD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTURMA_ADD.Controls.Add(Me.Label58)
        Me.pnlTURMA_ADD.Controls.Add(Me.cboTURMA)
        Me.pnlTURMA_ADD.Controls.Add(Me.Label61)
        Me.pnlTURMA_ADD.Controls.Add(Me.lblTURMA_QTD_ATUAL)
        Me.pnlTURMA_ADD.Controls.Add(Me.Label64)
        Me.pnlTURMA_ADD.Controls.Add(Me.lblTURMA_QTD_MAXIMA)
        Me.pnlTURMA_ADD.Controls.Add(Me.btnADD_TURMA_OK)
        Me.pnlTURMA_ADD.Controls.Add(Me.btnADD_TURMA_FECHAR)
        Me.pnlTURMA_ADD.Location = New System.Drawing.Point(30, 54)
        Me.pnlTURMA_ADD.Name = "pnlTURMA_ADD"
        Me.pnlTURMA_ADD.Size = New System.Drawing.Size(260, 120)
        Me.pnlTURMA_ADD.TabIndex = 5
        Me.pnlTURMA_ADD.Visible = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label58.Location = New System.Drawing.Point(8, 8)
        Me.Label58.Name = "Label58"
        Me.Label58.TabIndex = 0
        Me.Label58.Text = "Adicionar turma"
        '
        'cboTURMA
        '
        Me.cboTURMA.Location = New System.Drawing.Point(8, 30)
        Me.cboTURMA.Name = "cboTURMA"
        Me.cboTURMA.Size = New System.Drawing.Size(240, 21)
        Me.cboTURMA.TabIndex = 1
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(8, 60)
        Me.Label61.Name = "Label61"
        Me.Label61.TabIndex = 2
        Me.Label61.Text = "Inscritos:"
        '
        'lblTURMA_QTD_ATUAL
        '
        Me.lblTURMA_QTD_ATUAL.AutoSize = True
        Me.lblTURMA_QTD_ATUAL.Location = New System.Drawing.Point(75, 60)
        Me.lblTURMA_QTD_ATUAL.Name = "lblTURMA_QTD_ATUAL"
        Me.lblTURMA_QTD_ATUAL.TabIndex = 3
        Me.lblTURMA_QTD_ATUAL.Text = "0"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(120, 60)
        Me.Label64.Name = "Label64"
        Me.Label64.TabIndex = 4
        Me.Label64.Text = "Máximo:"
        '
        'lblTURMA_QTD_MAXIMA
        '
        Me.lblTURMA_QTD_MAXIMA.AutoSize = True
        Me.lblTURMA_QTD_MAXIMA.Location = New System.Drawing.Point(180, 60)
        Me.lblTURMA_QTD_MAXIMA.Name = "lblTURMA_QTD_MAXIMA"
        Me.lblTURMA_QTD_MAXIMA.TabIndex = 5
        Me.lblTURMA_QTD_MAXIMA.Text = "0"
        '
        'btnADD_TURMA_OK
        '
        Me.btnADD_TURMA_OK.Location = New System.Drawing.Point(88, 85)
        Me.btnADD_TURMA_OK.Name = "btnADD_TURMA_OK"
        Me.btnADD_TURMA_OK.Size = New System.Drawing.Size(80, 25)
        Me.btnADD_TURMA_OK.TabIndex = 6
        Me.btnADD_TURMA_OK.Text = "OK"
        '
        'btnADD_TURMA_FECHAR
        '
        Me.btnADD_TURMA_FECHAR.Location = New System.Drawing.Point(172, 85)
        Me.btnADD_TURMA_FECHAR.Name = "btnADD_TURMA_FECHAR"
        Me.btnADD_TURMA_FECHAR.Size = New System.Drawing.Size(80, 25)
        Me.btnADD_TURMA_FECHAR.TabIndex = 7
        Me.btnADD_TURMA_FECHAR.Text = "Fechar"
        '
        'frmPESSOA_DADOS
        '
        Me.ClientSize = New System.Drawing.Size(800, 520)
        Me.Controls.Add(Me.mc)
        Me.Controls.Add(Me.pnlOPT_FOTO)
        Me.Controls.Add(Me.pnlPROVISORIO)
        Me.Controls.Add(Me.pnlFUNCOES_HORARIOS)
        Me.Controls.Add(Me.pnlDEPENDENTES)
        Me.Controls.Add(Me.pnlPROCESSO)
        Me.Controls.Add(Me.pnlOUTROS_NIVEIS)
        Me.Controls.Add(Me.pnlTURMA)
        Me.Controls.Add(Me.pnlADICIONAIS)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSTATUS)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.lblN_IDENTIFICADOR)
        Me.Controls.Add(Me.txtMATRICULA)
        Me.Controls.Add(Me.lnkUSAR_SUGESTAO)
        Me.Controls.Add(Me.lblN_FOLHA)
        Me.Controls.Add(Me.txtFOLHA)
        Me.Controls.Add(Me.pnlMIFARE)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNOME)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cboCLASSIF)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboESTADO)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboHORARIO)
        Me.Controls.Add(Me.btnM_HORA)
        Me.Controls.Add(Me.lnkFUNCOES_HORARIOS)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboNIVEL)
        Me.Controls.Add(Me.btnM_NIVEL)
        Me.Controls.Add(Me.btnOUTROS_NIVEIS)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.mskDATA_INI)
        Me.Controls.Add(Me.btnVALIDADE_INICIO)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.mskDATA_FIM)
        Me.Controls.Add(Me.btnVALIDADE_FIM)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.mskHORA_INI)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.mskHORA_FIM)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtOBS)
        Me.Controls.Add(Me.chkN_DIGITAL)
        Me.Controls.Add(Me.chkMASTER)
        Me.Controls.Add(Me.chkNAO_UTILIZAR_TECLADO)
        Me.Controls.Add(Me.pnlUSUARIOS)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cboFOTOS)
        Me.Controls.Add(Me.imgFOTO)
        Me.Controls.Add(Me.btnALTERAR)
        Me.Controls.Add(Me.btnLIMPAR)
        Me.Controls.Add(Me.btnPERGUNTAS)
        Me.Controls.Add(Me.pnlHENRY7X)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmPESSOA_DADOS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Cadastro de"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMIFARE.ResumeLayout(False)
        Me.pnlMIFARE.PerformLayout()
        Me.pnlUSUARIOS.ResumeLayout(False)
        Me.pnlUSUARIOS.PerformLayout()
        CType(Me.imgFOTO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHENRY7X.ResumeLayout(False)
        Me.pnlHENRY7X.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlADICIONAIS.ResumeLayout(False)
        Me.pnlADICIONAIS.PerformLayout()
        Me.pnlCOBRANCA.ResumeLayout(False)
        Me.pnlCOBRANCA.PerformLayout()
        Me.pnlCONSUMO.ResumeLayout(False)
        Me.pnlCONSUMO.PerformLayout()
        Me.pnlPROVISORIO.ResumeLayout(False)
        Me.pnlPROVISORIO.PerformLayout()
        Me.pnlOPT_FOTO.ResumeLayout(False)
        Me.pnlOPT_FOTO.PerformLayout()
        Me.pnlFUNCOES_HORARIOS.ResumeLayout(False)
        Me.pnlFUNCOES_HORARIOS.PerformLayout()
        CType(Me.dgvFUNCOES_HORARIOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDEPENDENTES.ResumeLayout(False)
        Me.pnlDEPENDENTES.PerformLayout()
        CType(Me.dgvDEPENDENTES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDEPENDENTES_ACAO.ResumeLayout(False)
        Me.pnlDEPENDENTES_ACAO.PerformLayout()
        Me.pnlPROCESSO.ResumeLayout(False)
        Me.pnlPROCESSO.PerformLayout()
        Me.pnlOUTROS_NIVEIS.ResumeLayout(False)
        Me.pnlOUTROS_NIVEIS.PerformLayout()
        Me.pnlADD_OUTRO_NIVEL.ResumeLayout(False)
        Me.pnlADD_OUTRO_NIVEL.PerformLayout()
        Me.pnlTURMA.ResumeLayout(False)
        Me.pnlTURMA.PerformLayout()
        Me.pnlTURMA_ADD.ResumeLayout(False)
        Me.pnlTURMA_ADD.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

        ' Mono builds a bound grid's columns again when the grid's window is first made (here when
        ' its panel is first shown) and then leaves out the column the code hides under its combo
        ' column, which EnviaDados reads: the two grids get their windows now, before Ajusta_Tela
        ' binds them.
        For Each grade As DataGridView In {Me.dgvFUNCOES_HORARIOS, Me.dgvDEPENDENTES}
            Dim janela As IntPtr = grade.Handle
        Next

    End Sub

End Class
