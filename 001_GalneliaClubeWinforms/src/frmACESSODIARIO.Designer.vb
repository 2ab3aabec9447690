<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACESSODIARIO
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
        Me.mskDATA = New Galnelia.ControlsNet.secMASKED()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.mskHORA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.mskHORA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPESSOA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboCLASSIFICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.clbEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboTIPO_ACESSO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboSENTIDO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboPERIFERICO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkPRIMEIRO_ACESSO = New System.Windows.Forms.CheckBox()
        Me.chkSOMENTE_TOTAIS = New System.Windows.Forms.CheckBox()
        Me.chkSOMENTE_INCOMPLETOS = New System.Windows.Forms.CheckBox()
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
        Me.SecPANEL1.Controls.Add(Me.mskDATA)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.mskHORA_INI)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.mskHORA_FIM)
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.cboPESSOA)
        Me.SecPANEL1.Controls.Add(Me.Label6)
        Me.SecPANEL1.Controls.Add(Me.cboEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.Label7)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.Label8)
        Me.SecPANEL1.Controls.Add(Me.clbEQUIPAMENTOS)
        Me.SecPANEL1.Controls.Add(Me.Label9)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_ACESSO)
        Me.SecPANEL1.Controls.Add(Me.Label10)
        Me.SecPANEL1.Controls.Add(Me.cboSENTIDO)
        Me.SecPANEL1.Controls.Add(Me.Label11)
        Me.SecPANEL1.Controls.Add(Me.cboPERIFERICO)
        Me.SecPANEL1.Controls.Add(Me.chkPRIMEIRO_ACESSO)
        Me.SecPANEL1.Controls.Add(Me.chkSOMENTE_TOTAIS)
        Me.SecPANEL1.Controls.Add(Me.chkSOMENTE_INCOMPLETOS)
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
        Me.SecPANEL1.Size = New System.Drawing.Size(480, 520)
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
        Me.cboTIPO.Items.AddRange(New Object() {"Acessos do dia", "Presença"})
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
        'mskDATA
        '
        Me.mskDATA.Location = New System.Drawing.Point(150, 39)
        Me.mskDATA.Mask = "##/##/####"
        Me.mskDATA.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA.Name = "mskDATA"
        Me.mskDATA.Size = New System.Drawing.Size(75, 20)
        Me.mskDATA.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Horário"
        '
        'mskHORA_INI
        '
        Me.mskHORA_INI.Location = New System.Drawing.Point(150, 66)
        Me.mskHORA_INI.Mask = "##:##"
        Me.mskHORA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskHORA_INI.Name = "mskHORA_INI"
        Me.mskHORA_INI.Size = New System.Drawing.Size(45, 20)
        Me.mskHORA_INI.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(201, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "até"
        '
        'mskHORA_FIM
        '
        Me.mskHORA_FIM.Location = New System.Drawing.Point(233, 66)
        Me.mskHORA_FIM.Mask = "##:##"
        Me.mskHORA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskHORA_FIM.Name = "mskHORA_FIM"
        Me.mskHORA_FIM.Size = New System.Drawing.Size(45, 20)
        Me.mskHORA_FIM.TabIndex = 3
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
        Me.Label8.Text = "Equipamentos"
        '
        'clbEQUIPAMENTOS
        '
        Me.clbEQUIPAMENTOS.Location = New System.Drawing.Point(150, 174)
        Me.clbEQUIPAMENTOS.CheckOnClick = True
        Me.clbEQUIPAMENTOS.FormattingEnabled = True
        Me.clbEQUIPAMENTOS.Name = "clbEQUIPAMENTOS"
        Me.clbEQUIPAMENTOS.Size = New System.Drawing.Size(250, 64)
        Me.clbEQUIPAMENTOS.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 248)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Acessos"
        '
        'cboTIPO_ACESSO
        '
        Me.cboTIPO_ACESSO.Location = New System.Drawing.Point(150, 244)
        Me.cboTIPO_ACESSO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_ACESSO.FormattingEnabled = True
        Me.cboTIPO_ACESSO.Items.AddRange(New Object() {"Todos", "Somente negados", "Somente permitidos"})
        Me.cboTIPO_ACESSO.Name = "cboTIPO_ACESSO"
        Me.cboTIPO_ACESSO.Size = New System.Drawing.Size(250, 21)
        Me.cboTIPO_ACESSO.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 275)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Sentido"
        '
        'cboSENTIDO
        '
        Me.cboSENTIDO.Location = New System.Drawing.Point(150, 271)
        Me.cboSENTIDO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSENTIDO.FormattingEnabled = True
        Me.cboSENTIDO.Items.AddRange(New Object() {"Todos", "Somente entrada", "Somente saída", "Sem sentido"})
        Me.cboSENTIDO.Name = "cboSENTIDO"
        Me.cboSENTIDO.Size = New System.Drawing.Size(250, 21)
        Me.cboSENTIDO.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 302)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Periférico"
        '
        'cboPERIFERICO
        '
        Me.cboPERIFERICO.Location = New System.Drawing.Point(150, 298)
        Me.cboPERIFERICO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPERIFERICO.FormattingEnabled = True
        Me.cboPERIFERICO.Items.AddRange(New Object() {"Todos", "Nenhum", "Teclado local", "Relógio", "Catraca", "Físico", "Leitor biométrico", "Virtual", "Pontos de controle", "Portais", "Renner"})
        Me.cboPERIFERICO.Name = "cboPERIFERICO"
        Me.cboPERIFERICO.Size = New System.Drawing.Size(250, 21)
        Me.cboPERIFERICO.TabIndex = 10
        '
        'chkPRIMEIRO_ACESSO
        '
        Me.chkPRIMEIRO_ACESSO.Location = New System.Drawing.Point(150, 325)
        Me.chkPRIMEIRO_ACESSO.AutoSize = True
        Me.chkPRIMEIRO_ACESSO.Text = "Somente o primeiro acesso do dia"
        Me.chkPRIMEIRO_ACESSO.UseVisualStyleBackColor = True
        Me.chkPRIMEIRO_ACESSO.Name = "chkPRIMEIRO_ACESSO"
        Me.chkPRIMEIRO_ACESSO.Size = New System.Drawing.Size(280, 17)
        Me.chkPRIMEIRO_ACESSO.TabIndex = 11
        '
        'chkSOMENTE_TOTAIS
        '
        Me.chkSOMENTE_TOTAIS.Location = New System.Drawing.Point(150, 352)
        Me.chkSOMENTE_TOTAIS.AutoSize = True
        Me.chkSOMENTE_TOTAIS.Text = "Somente totais"
        Me.chkSOMENTE_TOTAIS.UseVisualStyleBackColor = True
        Me.chkSOMENTE_TOTAIS.Name = "chkSOMENTE_TOTAIS"
        Me.chkSOMENTE_TOTAIS.Size = New System.Drawing.Size(136, 17)
        Me.chkSOMENTE_TOTAIS.TabIndex = 12
        '
        'chkSOMENTE_INCOMPLETOS
        '
        Me.chkSOMENTE_INCOMPLETOS.Location = New System.Drawing.Point(292, 352)
        Me.chkSOMENTE_INCOMPLETOS.AutoSize = True
        Me.chkSOMENTE_INCOMPLETOS.Text = "Somente incompletos"
        Me.chkSOMENTE_INCOMPLETOS.UseVisualStyleBackColor = True
        Me.chkSOMENTE_INCOMPLETOS.Name = "chkSOMENTE_INCOMPLETOS"
        Me.chkSOMENTE_INCOMPLETOS.Size = New System.Drawing.Size(176, 17)
        Me.chkSOMENTE_INCOMPLETOS.TabIndex = 13
        '
        'lblFILTRO1
        '
        Me.lblFILTRO1.AutoSize = True
        Me.lblFILTRO1.Location = New System.Drawing.Point(12, 383)
        Me.lblFILTRO1.Name = "lblFILTRO1"
        Me.lblFILTRO1.Text = "Filtro 1"
        '
        'cboFILTRO1
        '
        Me.cboFILTRO1.Location = New System.Drawing.Point(150, 379)
        Me.cboFILTRO1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO1.FormattingEnabled = True
        Me.cboFILTRO1.Name = "cboFILTRO1"
        Me.cboFILTRO1.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO1.TabIndex = 14
        '
        'lblFILTRO2
        '
        Me.lblFILTRO2.AutoSize = True
        Me.lblFILTRO2.Location = New System.Drawing.Point(12, 410)
        Me.lblFILTRO2.Name = "lblFILTRO2"
        Me.lblFILTRO2.Text = "Filtro 2"
        '
        'cboFILTRO2
        '
        Me.cboFILTRO2.Location = New System.Drawing.Point(150, 406)
        Me.cboFILTRO2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO2.FormattingEnabled = True
        Me.cboFILTRO2.Name = "cboFILTRO2"
        Me.cboFILTRO2.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO2.TabIndex = 15
        '
        'lblFILTRO3
        '
        Me.lblFILTRO3.AutoSize = True
        Me.lblFILTRO3.Location = New System.Drawing.Point(12, 437)
        Me.lblFILTRO3.Name = "lblFILTRO3"
        Me.lblFILTRO3.Text = "Filtro 3"
        '
        'cboFILTRO3
        '
        Me.cboFILTRO3.Location = New System.Drawing.Point(150, 433)
        Me.cboFILTRO3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO3.FormattingEnabled = True
        Me.cboFILTRO3.Name = "cboFILTRO3"
        Me.cboFILTRO3.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO3.TabIndex = 16
        '
        'lblFILTRO4
        '
        Me.lblFILTRO4.AutoSize = True
        Me.lblFILTRO4.Location = New System.Drawing.Point(12, 464)
        Me.lblFILTRO4.Name = "lblFILTRO4"
        Me.lblFILTRO4.Text = "Filtro 4"
        '
        'cboFILTRO4
        '
        Me.cboFILTRO4.Location = New System.Drawing.Point(150, 460)
        Me.cboFILTRO4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO4.FormattingEnabled = True
        Me.cboFILTRO4.Name = "cboFILTRO4"
        Me.cboFILTRO4.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO4.TabIndex = 17
        '
        'lblFILTRO5
        '
        Me.lblFILTRO5.AutoSize = True
        Me.lblFILTRO5.Location = New System.Drawing.Point(12, 491)
        Me.lblFILTRO5.Name = "lblFILTRO5"
        Me.lblFILTRO5.Text = "Filtro 5"
        '
        'cboFILTRO5
        '
        Me.cboFILTRO5.Location = New System.Drawing.Point(150, 487)
        Me.cboFILTRO5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFILTRO5.FormattingEnabled = True
        Me.cboFILTRO5.Name = "cboFILTRO5"
        Me.cboFILTRO5.Size = New System.Drawing.Size(250, 21)
        Me.cboFILTRO5.TabIndex = 18
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(12, 540)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(93, 540)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(75, 23)
        Me.btnCANCELAR.TabIndex = 20
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmACESSODIARIO
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(504, 575)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmACESSODIARIO"
        Me.Text = "Relatório - Acesso Diário"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mskDATA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents mskHORA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mskHORA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboPESSOA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboCLASSIFICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents clbEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_ACESSO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboPERIFERICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkPRIMEIRO_ACESSO As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOMENTE_TOTAIS As System.Windows.Forms.CheckBox
    Friend WithEvents chkSOMENTE_INCOMPLETOS As System.Windows.Forms.CheckBox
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
