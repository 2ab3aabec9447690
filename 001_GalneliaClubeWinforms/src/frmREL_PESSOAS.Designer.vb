<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_PESSOAS
    Inherits System.Windows.Forms.Form

    'Form reemite dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboTIPO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkPAISAGEM = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtN_IDENTIFICADOR = New Galnelia.ControlsNet.secTEXT()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNOME = New Galnelia.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboCLASSIFICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSITUACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboHORARIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboNIVEL = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboTURMA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.mskVALIDADE_INI = New Galnelia.ControlsNet.secMASKED()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.mskVALIDADE_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.mskANIVERSARIO_INI = New Galnelia.ControlsNet.secMASKED()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.mskANIVERSARIO_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.mskINCLUSAO_INI = New Galnelia.ControlsNet.secMASKED()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.mskINCLUSAO_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtOBS = New Galnelia.ControlsNet.secTEXT()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtPLACA = New Galnelia.ControlsNet.secTEXT()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboSITUACAO_FINANCEIRA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboORDEM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO1 = New System.Windows.Forms.Label()
        Me.cboFILTRO1 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO2 = New System.Windows.Forms.Label()
        Me.cboFILTRO2 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO3 = New System.Windows.Forms.Label()
        Me.cboFILTRO3 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO4 = New System.Windows.Forms.Label()
        Me.cboFILTRO4 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblFILTRO5 = New System.Windows.Forms.Label()
        Me.cboFILTRO5 = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SecPANEL1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.Label1)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO)
        Me.SecPANEL1.Controls.Add(Me.chkPAISAGEM)
        Me.SecPANEL1.Controls.Add(Me.Label2)
        Me.SecPANEL1.Controls.Add(Me.txtN_IDENTIFICADOR)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.txtNOME)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.cboEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.Label6)
        Me.SecPANEL1.Controls.Add(Me.cboSITUACAO)
        Me.SecPANEL1.Controls.Add(Me.Label7)
        Me.SecPANEL1.Controls.Add(Me.cboHORARIO)
        Me.SecPANEL1.Controls.Add(Me.Label8)
        Me.SecPANEL1.Controls.Add(Me.cboNIVEL)
        Me.SecPANEL1.Controls.Add(Me.Label9)
        Me.SecPANEL1.Controls.Add(Me.cboTURMA)
        Me.SecPANEL1.Controls.Add(Me.Label10)
        Me.SecPANEL1.Controls.Add(Me.mskVALIDADE_INI)
        Me.SecPANEL1.Controls.Add(Me.Label11)
        Me.SecPANEL1.Controls.Add(Me.mskVALIDADE_FIM)
        Me.SecPANEL1.Controls.Add(Me.Label12)
        Me.SecPANEL1.Controls.Add(Me.mskANIVERSARIO_INI)
        Me.SecPANEL1.Controls.Add(Me.Label13)
        Me.SecPANEL1.Controls.Add(Me.mskANIVERSARIO_FIM)
        Me.SecPANEL1.Controls.Add(Me.Label14)
        Me.SecPANEL1.Controls.Add(Me.mskINCLUSAO_INI)
        Me.SecPANEL1.Controls.Add(Me.Label15)
        Me.SecPANEL1.Controls.Add(Me.mskINCLUSAO_FIM)
        Me.SecPANEL1.Controls.Add(Me.Label16)
        Me.SecPANEL1.Controls.Add(Me.txtOBS)
        Me.SecPANEL1.Controls.Add(Me.Label17)
        Me.SecPANEL1.Controls.Add(Me.txtPLACA)
        Me.SecPANEL1.Controls.Add(Me.Label18)
        Me.SecPANEL1.Controls.Add(Me.cboSITUACAO_FINANCEIRA)
        Me.SecPANEL1.Controls.Add(Me.Label19)
        Me.SecPANEL1.Controls.Add(Me.cboORDEM)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO1)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO1)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO2)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO2)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO3)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO3)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO4)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO4)
        Me.SecPANEL1.Controls.Add(Me.lblFILTRO5)
        Me.SecPANEL1.Controls.Add(Me.cboFILTRO5)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(506, 585)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Relatório"
        '
        'cboTIPO
        '
        Me.cboTIPO.Location = New System.Drawing.Point(150, 12)
        Me.cboTIPO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO.FormattingEnabled = True
        Me.cboTIPO.Items.AddRange(New Object() {"Listagem simples", "Ficha cadastral", "Titulares e dependentes", "Turmas", "Aniversariantes"})
        Me.cboTIPO.Name = "cboTIPO"
        Me.cboTIPO.Size = New System.Drawing.Size(250, 21)
        Me.cboTIPO.TabIndex = 0
        '
        'chkPAISAGEM
        '
        Me.chkPAISAGEM.Location = New System.Drawing.Point(406, 12)
        Me.chkPAISAGEM.AutoSize = True
        Me.chkPAISAGEM.Text = "Paisagem"
        Me.chkPAISAGEM.UseVisualStyleBackColor = True
        Me.chkPAISAGEM.Name = "chkPAISAGEM"
        Me.chkPAISAGEM.Size = New System.Drawing.Size(88, 17)
        Me.chkPAISAGEM.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Nº Identificador"
        '
        'txtN_IDENTIFICADOR
        '
        Me.txtN_IDENTIFICADOR.Location = New System.Drawing.Point(150, 39)
        Me.txtN_IDENTIFICADOR.Name = "txtN_IDENTIFICADOR"
        Me.txtN_IDENTIFICADOR.Size = New System.Drawing.Size(150, 20)
        Me.txtN_IDENTIFICADOR.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Nome"
        '
        'txtNOME
        '
        Me.txtNOME.Location = New System.Drawing.Point(150, 66)
        Me.txtNOME.Name = "txtNOME"
        Me.txtNOME.Size = New System.Drawing.Size(250, 20)
        Me.txtNOME.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Empresa"
        '
        'cboEMPRESA
        '
        Me.cboEMPRESA.Location = New System.Drawing.Point(150, 93)
        Me.cboEMPRESA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEMPRESA.FormattingEnabled = True
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(250, 21)
        Me.cboEMPRESA.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Classificação"
        '
        'cboCLASSIFICACAO
        '
        Me.cboCLASSIFICACAO.Location = New System.Drawing.Point(150, 120)
        Me.cboCLASSIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCLASSIFICACAO.FormattingEnabled = True
        Me.cboCLASSIFICACAO.Name = "cboCLASSIFICACAO"
        Me.cboCLASSIFICACAO.Size = New System.Drawing.Size(250, 21)
        Me.cboCLASSIFICACAO.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Situação"
        '
        'cboSITUACAO
        '
        Me.cboSITUACAO.Location = New System.Drawing.Point(150, 147)
        Me.cboSITUACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSITUACAO.FormattingEnabled = True
        Me.cboSITUACAO.Items.AddRange(New Object() {"Todas", "Ativo", "Bloqueado", "Livre", "Desligado"})
        Me.cboSITUACAO.Name = "cboSITUACAO"
        Me.cboSITUACAO.Size = New System.Drawing.Size(250, 21)
        Me.cboSITUACAO.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Horário"
        '
        'cboHORARIO
        '
        Me.cboHORARIO.Location = New System.Drawing.Point(150, 174)
        Me.cboHORARIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHORARIO.FormattingEnabled = True
        Me.cboHORARIO.Name = "cboHORARIO"
        Me.cboHORARIO.Size = New System.Drawing.Size(250, 21)
        Me.cboHORARIO.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 205)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Nível de acesso"
        '
        'cboNIVEL
        '
        Me.cboNIVEL.Location = New System.Drawing.Point(150, 201)
        Me.cboNIVEL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNIVEL.FormattingEnabled = True
        Me.cboNIVEL.Name = "cboNIVEL"
        Me.cboNIVEL.Size = New System.Drawing.Size(250, 21)
        Me.cboNIVEL.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Turma"
        '
        'cboTURMA
        '
        Me.cboTURMA.Location = New System.Drawing.Point(150, 228)
        Me.cboTURMA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTURMA.FormattingEnabled = True
        Me.cboTURMA.Name = "cboTURMA"
        Me.cboTURMA.Size = New System.Drawing.Size(250, 21)
        Me.cboTURMA.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 259)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Validade"
        '
        'mskVALIDADE_INI
        '
        Me.mskVALIDADE_INI.Location = New System.Drawing.Point(150, 255)
        Me.mskVALIDADE_INI.Mask = "##/##/####"
        Me.mskVALIDADE_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskVALIDADE_INI.Name = "mskVALIDADE_INI"
        Me.mskVALIDADE_INI.Size = New System.Drawing.Size(75, 20)
        Me.mskVALIDADE_INI.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(231, 259)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "até"
        '
        'mskVALIDADE_FIM
        '
        Me.mskVALIDADE_FIM.Location = New System.Drawing.Point(263, 255)
        Me.mskVALIDADE_FIM.Mask = "##/##/####"
        Me.mskVALIDADE_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskVALIDADE_FIM.Name = "mskVALIDADE_FIM"
        Me.mskVALIDADE_FIM.Size = New System.Drawing.Size(75, 20)
        Me.mskVALIDADE_FIM.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 286)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Aniversário"
        '
        'mskANIVERSARIO_INI
        '
        Me.mskANIVERSARIO_INI.Location = New System.Drawing.Point(150, 282)
        Me.mskANIVERSARIO_INI.Mask = "##/##"
        Me.mskANIVERSARIO_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskANIVERSARIO_INI.Name = "mskANIVERSARIO_INI"
        Me.mskANIVERSARIO_INI.Size = New System.Drawing.Size(45, 20)
        Me.mskANIVERSARIO_INI.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(201, 286)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "até"
        '
        'mskANIVERSARIO_FIM
        '
        Me.mskANIVERSARIO_FIM.Location = New System.Drawing.Point(233, 282)
        Me.mskANIVERSARIO_FIM.Mask = "##/##"
        Me.mskANIVERSARIO_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskANIVERSARIO_FIM.Name = "mskANIVERSARIO_FIM"
        Me.mskANIVERSARIO_FIM.Size = New System.Drawing.Size(45, 20)
        Me.mskANIVERSARIO_FIM.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 313)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Inclusão"
        '
        'mskINCLUSAO_INI
        '
        Me.mskINCLUSAO_INI.Location = New System.Drawing.Point(150, 309)
        Me.mskINCLUSAO_INI.Mask = "##/##/####"
        Me.mskINCLUSAO_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskINCLUSAO_INI.Name = "mskINCLUSAO_INI"
        Me.mskINCLUSAO_INI.Size = New System.Drawing.Size(75, 20)
        Me.mskINCLUSAO_INI.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(231, 313)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "até"
        '
        'mskINCLUSAO_FIM
        '
        Me.mskINCLUSAO_FIM.Location = New System.Drawing.Point(263, 309)
        Me.mskINCLUSAO_FIM.Mask = "##/##/####"
        Me.mskINCLUSAO_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskINCLUSAO_FIM.Name = "mskINCLUSAO_FIM"
        Me.mskINCLUSAO_FIM.Size = New System.Drawing.Size(75, 20)
        Me.mskINCLUSAO_FIM.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 340)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Observação"
        '
        'txtOBS
        '
        Me.txtOBS.Location = New System.Drawing.Point(150, 336)
        Me.txtOBS.Name = "txtOBS"
        Me.txtOBS.Size = New System.Drawing.Size(250, 20)
        Me.txtOBS.TabIndex = 16
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 367)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Placa"
        '
        'txtPLACA
        '
        Me.txtPLACA.Location = New System.Drawing.Point(150, 363)
        Me.txtPLACA.Name = "txtPLACA"
        Me.txtPLACA.Size = New System.Drawing.Size(100, 20)
        Me.txtPLACA.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 394)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Situação financeira"
        '
        'cboSITUACAO_FINANCEIRA
        '
        Me.cboSITUACAO_FINANCEIRA.Location = New System.Drawing.Point(150, 390)
        Me.cboSITUACAO_FINANCEIRA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSITUACAO_FINANCEIRA.FormattingEnabled = True
        Me.cboSITUACAO_FINANCEIRA.Items.AddRange(New Object() {"Todos", "Somente liberados", "Somente bloqueados"})
        Me.cboSITUACAO_FINANCEIRA.Name = "cboSITUACAO_FINANCEIRA"
        Me.cboSITUACAO_FINANCEIRA.Size = New System.Drawing.Size(250, 21)
        Me.cboSITUACAO_FINANCEIRA.TabIndex = 18
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 421)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Ordem"
        '
        'cboORDEM
        '
        Me.cboORDEM.Location = New System.Drawing.Point(150, 417)
        Me.cboORDEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboORDEM.FormattingEnabled = True
        Me.cboORDEM.Items.AddRange(New Object() {"Nome", "Nº Identificador", "Horário", "Classificação", "Nível de acesso", "Situação", "Validade", "Empresa", "Aniversário"})
        Me.cboORDEM.Name = "cboORDEM"
        Me.cboORDEM.Size = New System.Drawing.Size(250, 21)
        Me.cboORDEM.TabIndex = 19
        '
        'lblFILTRO1
        '
        Me.lblFILTRO1.AutoSize = True
        Me.lblFILTRO1.Location = New System.Drawing.Point(12, 448)
        Me.lblFILTRO1.Name = "lblFILTRO1"
        Me.lblFILTRO1.Text = "Filtro 1"
        '
        'cboFILTRO1
        '
        Me.cboFILTRO1.Location = New System.Drawing.Point(150, 444)
        Me.cboFILTRO1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO1.FormattingEnabled = True
        Me.cboFILTRO1.Name = "cboFILTRO1"
        Me.cboFILTRO1.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO1.TabIndex = 20
        '
        'lblFILTRO2
        '
        Me.lblFILTRO2.AutoSize = True
        Me.lblFILTRO2.Location = New System.Drawing.Point(12, 475)
        Me.lblFILTRO2.Name = "lblFILTRO2"
        Me.lblFILTRO2.Text = "Filtro 2"
        '
        'cboFILTRO2
        '
        Me.cboFILTRO2.Location = New System.Drawing.Point(150, 471)
        Me.cboFILTRO2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO2.FormattingEnabled = True
        Me.cboFILTRO2.Name = "cboFILTRO2"
        Me.cboFILTRO2.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO2.TabIndex = 21
        '
        'lblFILTRO3
        '
        Me.lblFILTRO3.AutoSize = True
        Me.lblFILTRO3.Location = New System.Drawing.Point(12, 502)
        Me.lblFILTRO3.Name = "lblFILTRO3"
        Me.lblFILTRO3.Text = "Filtro 3"
        '
        'cboFILTRO3
        '
        Me.cboFILTRO3.Location = New System.Drawing.Point(150, 498)
        Me.cboFILTRO3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO3.FormattingEnabled = True
        Me.cboFILTRO3.Name = "cboFILTRO3"
        Me.cboFILTRO3.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO3.TabIndex = 22
        '
        'lblFILTRO4
        '
        Me.lblFILTRO4.AutoSize = True
        Me.lblFILTRO4.Location = New System.Drawing.Point(12, 529)
        Me.lblFILTRO4.Name = "lblFILTRO4"
        Me.lblFILTRO4.Text = "Filtro 4"
        '
        'cboFILTRO4
        '
        Me.cboFILTRO4.Location = New System.Drawing.Point(150, 525)
        Me.cboFILTRO4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO4.FormattingEnabled = True
        Me.cboFILTRO4.Name = "cboFILTRO4"
        Me.cboFILTRO4.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO4.TabIndex = 23
        '
        'lblFILTRO5
        '
        Me.lblFILTRO5.AutoSize = True
        Me.lblFILTRO5.Location = New System.Drawing.Point(12, 556)
        Me.lblFILTRO5.Name = "lblFILTRO5"
        Me.lblFILTRO5.Text = "Filtro 5"
        '
        'cboFILTRO5
        '
        Me.cboFILTRO5.Location = New System.Drawing.Point(150, 552)
        Me.cboFILTRO5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO5.FormattingEnabled = True
        Me.cboFILTRO5.Name = "cboFILTRO5"
        Me.cboFILTRO5.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO5.TabIndex = 24
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(12, 605)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 25
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(93, 605)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(75, 23)
        Me.btnCANCELAR.TabIndex = 26
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmREL_PESSOAS
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(530, 640)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmREL_PESSOAS"
        Me.Text = "Relatório - Pessoas"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkPAISAGEM As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtN_IDENTIFICADOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNOME As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboCLASSIFICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboSITUACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboHORARIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboNIVEL As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboTURMA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents mskVALIDADE_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents mskVALIDADE_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents mskANIVERSARIO_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents mskANIVERSARIO_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents mskINCLUSAO_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents mskINCLUSAO_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtOBS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtPLACA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cboSITUACAO_FINANCEIRA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cboORDEM As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO1 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO1 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO2 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO3 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO3 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO4 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO4 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO5 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO5 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
