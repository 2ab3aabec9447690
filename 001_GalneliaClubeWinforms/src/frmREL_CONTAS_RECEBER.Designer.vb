<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_CONTAS_RECEBER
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboTIPO_DATA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPESSOA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboCLASSIFICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboTURMA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboTIPO_SERVICO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboSERVICO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboTIPO_PRODUTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboPRODUTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboTIPO_PAGAMENTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboUSUARIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkUSUARIO_PAGAMENTO = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboSTATUS = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboSITUACAO_FINANCEIRA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cboORDEM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkDECRESCENTE = New System.Windows.Forms.CheckBox()
        Me.chkDESLIGADAS = New System.Windows.Forms.CheckBox()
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
        Me.SecPANEL1.Controls.Add(Me.Label2)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_DATA)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.cboPESSOA)
        Me.SecPANEL1.Controls.Add(Me.Label6)
        Me.SecPANEL1.Controls.Add(Me.cboEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.Label7)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.Label8)
        Me.SecPANEL1.Controls.Add(Me.cboTURMA)
        Me.SecPANEL1.Controls.Add(Me.Label9)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_SERVICO)
        Me.SecPANEL1.Controls.Add(Me.Label10)
        Me.SecPANEL1.Controls.Add(Me.cboSERVICO)
        Me.SecPANEL1.Controls.Add(Me.Label11)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_PRODUTO)
        Me.SecPANEL1.Controls.Add(Me.Label12)
        Me.SecPANEL1.Controls.Add(Me.cboPRODUTO)
        Me.SecPANEL1.Controls.Add(Me.Label13)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_PAGAMENTO)
        Me.SecPANEL1.Controls.Add(Me.Label14)
        Me.SecPANEL1.Controls.Add(Me.cboUSUARIO)
        Me.SecPANEL1.Controls.Add(Me.chkUSUARIO_PAGAMENTO)
        Me.SecPANEL1.Controls.Add(Me.Label15)
        Me.SecPANEL1.Controls.Add(Me.cboSTATUS)
        Me.SecPANEL1.Controls.Add(Me.Label16)
        Me.SecPANEL1.Controls.Add(Me.cboSITUACAO_FINANCEIRA)
        Me.SecPANEL1.Controls.Add(Me.Label17)
        Me.SecPANEL1.Controls.Add(Me.cboORDEM)
        Me.SecPANEL1.Controls.Add(Me.chkDECRESCENTE)
        Me.SecPANEL1.Controls.Add(Me.chkDESLIGADAS)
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
        Me.SecPANEL1.Size = New System.Drawing.Size(538, 612)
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
        Me.cboTIPO.Items.AddRange(New Object() {"Completo", "Resumido", "Por serviço - completo", "Por serviço - resumido", "Por produto - completo", "Por produto - resumido", "Contas do período"})
        Me.cboTIPO.Name = "cboTIPO"
        Me.cboTIPO.Size = New System.Drawing.Size(250, 21)
        Me.cboTIPO.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Data"
        '
        'cboTIPO_DATA
        '
        Me.cboTIPO_DATA.Location = New System.Drawing.Point(150, 39)
        Me.cboTIPO_DATA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_DATA.FormattingEnabled = True
        Me.cboTIPO_DATA.Items.AddRange(New Object() {"Vencimento", "Pagamento"})
        Me.cboTIPO_DATA.Name = "cboTIPO_DATA"
        Me.cboTIPO_DATA.Size = New System.Drawing.Size(130, 21)
        Me.cboTIPO_DATA.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Período"
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.Location = New System.Drawing.Point(150, 66)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(75, 20)
        Me.mskDATA_INI.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(231, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "até"
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.Location = New System.Drawing.Point(263, 66)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(75, 20)
        Me.mskDATA_FIM.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Pessoa"
        '
        'cboPESSOA
        '
        Me.cboPESSOA.Location = New System.Drawing.Point(150, 93)
        Me.cboPESSOA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPESSOA.FormattingEnabled = True
        Me.cboPESSOA.Name = "cboPESSOA"
        Me.cboPESSOA.Size = New System.Drawing.Size(250, 21)
        Me.cboPESSOA.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Empresa"
        '
        'cboEMPRESA
        '
        Me.cboEMPRESA.Location = New System.Drawing.Point(150, 120)
        Me.cboEMPRESA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEMPRESA.FormattingEnabled = True
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(250, 21)
        Me.cboEMPRESA.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 151)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Classificação"
        '
        'cboCLASSIFICACAO
        '
        Me.cboCLASSIFICACAO.Location = New System.Drawing.Point(150, 147)
        Me.cboCLASSIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCLASSIFICACAO.FormattingEnabled = True
        Me.cboCLASSIFICACAO.Name = "cboCLASSIFICACAO"
        Me.cboCLASSIFICACAO.Size = New System.Drawing.Size(250, 21)
        Me.cboCLASSIFICACAO.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 178)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Turma"
        '
        'cboTURMA
        '
        Me.cboTURMA.Location = New System.Drawing.Point(150, 174)
        Me.cboTURMA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTURMA.FormattingEnabled = True
        Me.cboTURMA.Name = "cboTURMA"
        Me.cboTURMA.Size = New System.Drawing.Size(250, 21)
        Me.cboTURMA.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 205)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Tipo de serviço"
        '
        'cboTIPO_SERVICO
        '
        Me.cboTIPO_SERVICO.Location = New System.Drawing.Point(150, 201)
        Me.cboTIPO_SERVICO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_SERVICO.FormattingEnabled = True
        Me.cboTIPO_SERVICO.Name = "cboTIPO_SERVICO"
        Me.cboTIPO_SERVICO.Size = New System.Drawing.Size(250, 21)
        Me.cboTIPO_SERVICO.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 232)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Serviço"
        '
        'cboSERVICO
        '
        Me.cboSERVICO.Location = New System.Drawing.Point(150, 228)
        Me.cboSERVICO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSERVICO.FormattingEnabled = True
        Me.cboSERVICO.Name = "cboSERVICO"
        Me.cboSERVICO.Size = New System.Drawing.Size(250, 21)
        Me.cboSERVICO.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 259)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Tipo de produto"
        '
        'cboTIPO_PRODUTO
        '
        Me.cboTIPO_PRODUTO.Location = New System.Drawing.Point(150, 255)
        Me.cboTIPO_PRODUTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_PRODUTO.FormattingEnabled = True
        Me.cboTIPO_PRODUTO.Name = "cboTIPO_PRODUTO"
        Me.cboTIPO_PRODUTO.Size = New System.Drawing.Size(250, 21)
        Me.cboTIPO_PRODUTO.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 286)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Produto"
        '
        'cboPRODUTO
        '
        Me.cboPRODUTO.Location = New System.Drawing.Point(150, 282)
        Me.cboPRODUTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPRODUTO.FormattingEnabled = True
        Me.cboPRODUTO.Name = "cboPRODUTO"
        Me.cboPRODUTO.Size = New System.Drawing.Size(250, 21)
        Me.cboPRODUTO.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 313)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Tipo de pagamento"
        '
        'cboTIPO_PAGAMENTO
        '
        Me.cboTIPO_PAGAMENTO.Location = New System.Drawing.Point(150, 309)
        Me.cboTIPO_PAGAMENTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_PAGAMENTO.FormattingEnabled = True
        Me.cboTIPO_PAGAMENTO.Items.AddRange(New Object() {"Todos", "Dinheiro", "Cheque", "Cartão de Crédito", "Cartão de Débito", "Transferência Bancária", "Outro"})
        Me.cboTIPO_PAGAMENTO.Name = "cboTIPO_PAGAMENTO"
        Me.cboTIPO_PAGAMENTO.Size = New System.Drawing.Size(250, 21)
        Me.cboTIPO_PAGAMENTO.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 340)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Usuário"
        '
        'cboUSUARIO
        '
        Me.cboUSUARIO.Location = New System.Drawing.Point(150, 336)
        Me.cboUSUARIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSUARIO.FormattingEnabled = True
        Me.cboUSUARIO.Name = "cboUSUARIO"
        Me.cboUSUARIO.Size = New System.Drawing.Size(250, 21)
        Me.cboUSUARIO.TabIndex = 13
        '
        'chkUSUARIO_PAGAMENTO
        '
        Me.chkUSUARIO_PAGAMENTO.Location = New System.Drawing.Point(406, 336)
        Me.chkUSUARIO_PAGAMENTO.AutoSize = True
        Me.chkUSUARIO_PAGAMENTO.Text = "Do pagamento"
        Me.chkUSUARIO_PAGAMENTO.UseVisualStyleBackColor = True
        Me.chkUSUARIO_PAGAMENTO.Name = "chkUSUARIO_PAGAMENTO"
        Me.chkUSUARIO_PAGAMENTO.Size = New System.Drawing.Size(120, 17)
        Me.chkUSUARIO_PAGAMENTO.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 367)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Status"
        '
        'cboSTATUS
        '
        Me.cboSTATUS.Location = New System.Drawing.Point(150, 363)
        Me.cboSTATUS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSTATUS.FormattingEnabled = True
        Me.cboSTATUS.Name = "cboSTATUS"
        Me.cboSTATUS.Size = New System.Drawing.Size(250, 21)
        Me.cboSTATUS.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 394)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Situação financeira"
        '
        'cboSITUACAO_FINANCEIRA
        '
        Me.cboSITUACAO_FINANCEIRA.Location = New System.Drawing.Point(150, 390)
        Me.cboSITUACAO_FINANCEIRA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSITUACAO_FINANCEIRA.FormattingEnabled = True
        Me.cboSITUACAO_FINANCEIRA.Items.AddRange(New Object() {"Todos", "Somente liberados", "Somente bloqueados"})
        Me.cboSITUACAO_FINANCEIRA.Name = "cboSITUACAO_FINANCEIRA"
        Me.cboSITUACAO_FINANCEIRA.Size = New System.Drawing.Size(250, 21)
        Me.cboSITUACAO_FINANCEIRA.TabIndex = 16
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 421)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Ordem"
        '
        'cboORDEM
        '
        Me.cboORDEM.Location = New System.Drawing.Point(150, 417)
        Me.cboORDEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboORDEM.FormattingEnabled = True
        Me.cboORDEM.Items.AddRange(New Object() {"Data prevista", "Data realizada", "Pessoa", "Matrícula", "Serviço", "Nº da conta", "Valor previsto", "Valor realizado", "Produto"})
        Me.cboORDEM.Name = "cboORDEM"
        Me.cboORDEM.Size = New System.Drawing.Size(250, 21)
        Me.cboORDEM.TabIndex = 17
        '
        'chkDECRESCENTE
        '
        Me.chkDECRESCENTE.Location = New System.Drawing.Point(406, 417)
        Me.chkDECRESCENTE.AutoSize = True
        Me.chkDECRESCENTE.Text = "Decrescente"
        Me.chkDECRESCENTE.UseVisualStyleBackColor = True
        Me.chkDECRESCENTE.Name = "chkDECRESCENTE"
        Me.chkDECRESCENTE.Size = New System.Drawing.Size(112, 17)
        Me.chkDECRESCENTE.TabIndex = 18
        '
        'chkDESLIGADAS
        '
        Me.chkDESLIGADAS.Location = New System.Drawing.Point(150, 444)
        Me.chkDESLIGADAS.AutoSize = True
        Me.chkDESLIGADAS.Text = "Incluir pessoas desligadas"
        Me.chkDESLIGADAS.UseVisualStyleBackColor = True
        Me.chkDESLIGADAS.Name = "chkDESLIGADAS"
        Me.chkDESLIGADAS.Size = New System.Drawing.Size(232, 17)
        Me.chkDESLIGADAS.TabIndex = 19
        '
        'lblFILTRO1
        '
        Me.lblFILTRO1.AutoSize = True
        Me.lblFILTRO1.Location = New System.Drawing.Point(12, 475)
        Me.lblFILTRO1.Name = "lblFILTRO1"
        Me.lblFILTRO1.Text = "Filtro 1"
        '
        'cboFILTRO1
        '
        Me.cboFILTRO1.Location = New System.Drawing.Point(150, 471)
        Me.cboFILTRO1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO1.FormattingEnabled = True
        Me.cboFILTRO1.Name = "cboFILTRO1"
        Me.cboFILTRO1.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO1.TabIndex = 20
        '
        'lblFILTRO2
        '
        Me.lblFILTRO2.AutoSize = True
        Me.lblFILTRO2.Location = New System.Drawing.Point(12, 502)
        Me.lblFILTRO2.Name = "lblFILTRO2"
        Me.lblFILTRO2.Text = "Filtro 2"
        '
        'cboFILTRO2
        '
        Me.cboFILTRO2.Location = New System.Drawing.Point(150, 498)
        Me.cboFILTRO2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO2.FormattingEnabled = True
        Me.cboFILTRO2.Name = "cboFILTRO2"
        Me.cboFILTRO2.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO2.TabIndex = 21
        '
        'lblFILTRO3
        '
        Me.lblFILTRO3.AutoSize = True
        Me.lblFILTRO3.Location = New System.Drawing.Point(12, 529)
        Me.lblFILTRO3.Name = "lblFILTRO3"
        Me.lblFILTRO3.Text = "Filtro 3"
        '
        'cboFILTRO3
        '
        Me.cboFILTRO3.Location = New System.Drawing.Point(150, 525)
        Me.cboFILTRO3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO3.FormattingEnabled = True
        Me.cboFILTRO3.Name = "cboFILTRO3"
        Me.cboFILTRO3.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO3.TabIndex = 22
        '
        'lblFILTRO4
        '
        Me.lblFILTRO4.AutoSize = True
        Me.lblFILTRO4.Location = New System.Drawing.Point(12, 556)
        Me.lblFILTRO4.Name = "lblFILTRO4"
        Me.lblFILTRO4.Text = "Filtro 4"
        '
        'cboFILTRO4
        '
        Me.cboFILTRO4.Location = New System.Drawing.Point(150, 552)
        Me.cboFILTRO4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO4.FormattingEnabled = True
        Me.cboFILTRO4.Name = "cboFILTRO4"
        Me.cboFILTRO4.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO4.TabIndex = 23
        '
        'lblFILTRO5
        '
        Me.lblFILTRO5.AutoSize = True
        Me.lblFILTRO5.Location = New System.Drawing.Point(12, 583)
        Me.lblFILTRO5.Name = "lblFILTRO5"
        Me.lblFILTRO5.Text = "Filtro 5"
        '
        'cboFILTRO5
        '
        Me.cboFILTRO5.Location = New System.Drawing.Point(150, 579)
        Me.cboFILTRO5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO5.FormattingEnabled = True
        Me.cboFILTRO5.Name = "cboFILTRO5"
        Me.cboFILTRO5.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO5.TabIndex = 24
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(12, 632)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 25
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(93, 632)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(75, 23)
        Me.btnCANCELAR.TabIndex = 26
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmREL_CONTAS_RECEBER
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(562, 667)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmREL_CONTAS_RECEBER"
        Me.Text = "Relatório - Contas a Receber"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_DATA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboPESSOA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboCLASSIFICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboTURMA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_SERVICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboSERVICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_PRODUTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboPRODUTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_PAGAMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboUSUARIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkUSUARIO_PAGAMENTO As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboSTATUS As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboSITUACAO_FINANCEIRA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cboORDEM As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkDECRESCENTE As System.Windows.Forms.CheckBox
    Friend WithEvents chkDESLIGADAS As System.Windows.Forms.CheckBox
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
