<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_CONTAS_PAGAR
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
        Me.cboTIPO_DATA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboEMPRESA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPESSOA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSTATUS = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboORDEM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkDECRESCENTE = New System.Windows.Forms.CheckBox()
        Me.chkAGRUPADO = New System.Windows.Forms.CheckBox()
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
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_DATA)
        Me.SecPANEL1.Controls.Add(Me.Label2)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_INI)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.mskDATA_FIM)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.cboEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.cboPESSOA)
        Me.SecPANEL1.Controls.Add(Me.Label6)
        Me.SecPANEL1.Controls.Add(Me.cboSTATUS)
        Me.SecPANEL1.Controls.Add(Me.Label7)
        Me.SecPANEL1.Controls.Add(Me.cboORDEM)
        Me.SecPANEL1.Controls.Add(Me.chkDECRESCENTE)
        Me.SecPANEL1.Controls.Add(Me.chkAGRUPADO)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(412, 207)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Data"
        '
        'cboTIPO_DATA
        '
        Me.cboTIPO_DATA.Location = New System.Drawing.Point(150, 12)
        Me.cboTIPO_DATA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_DATA.FormattingEnabled = True
        Me.cboTIPO_DATA.Items.AddRange(New Object() {"Previsão", "Vencimento"})
        Me.cboTIPO_DATA.Name = "cboTIPO_DATA"
        Me.cboTIPO_DATA.Size = New System.Drawing.Size(130, 21)
        Me.cboTIPO_DATA.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Período"
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.Location = New System.Drawing.Point(150, 39)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(75, 20)
        Me.mskDATA_INI.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(231, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "até"
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.Location = New System.Drawing.Point(263, 39)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(75, 20)
        Me.mskDATA_FIM.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Empresa"
        '
        'cboEMPRESA
        '
        Me.cboEMPRESA.Location = New System.Drawing.Point(150, 66)
        Me.cboEMPRESA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEMPRESA.FormattingEnabled = True
        Me.cboEMPRESA.Name = "cboEMPRESA"
        Me.cboEMPRESA.Size = New System.Drawing.Size(250, 21)
        Me.cboEMPRESA.TabIndex = 3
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
        Me.Label6.Text = "Status"
        '
        'cboSTATUS
        '
        Me.cboSTATUS.Location = New System.Drawing.Point(150, 120)
        Me.cboSTATUS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSTATUS.FormattingEnabled = True
        Me.cboSTATUS.Items.AddRange(New Object() {"Todas", "Quitadas", "A quitar"})
        Me.cboSTATUS.Name = "cboSTATUS"
        Me.cboSTATUS.Size = New System.Drawing.Size(130, 21)
        Me.cboSTATUS.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 151)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Ordem"
        '
        'cboORDEM
        '
        Me.cboORDEM.Location = New System.Drawing.Point(150, 147)
        Me.cboORDEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboORDEM.FormattingEnabled = True
        Me.cboORDEM.Items.AddRange(New Object() {"Previsão", "Vencimento", "Credor", "Valor previsto", "Valor pago"})
        Me.cboORDEM.Name = "cboORDEM"
        Me.cboORDEM.Size = New System.Drawing.Size(130, 21)
        Me.cboORDEM.TabIndex = 6
        '
        'chkDECRESCENTE
        '
        Me.chkDECRESCENTE.Location = New System.Drawing.Point(286, 147)
        Me.chkDECRESCENTE.AutoSize = True
        Me.chkDECRESCENTE.Text = "Decrescente"
        Me.chkDECRESCENTE.UseVisualStyleBackColor = True
        Me.chkDECRESCENTE.Name = "chkDECRESCENTE"
        Me.chkDECRESCENTE.Size = New System.Drawing.Size(112, 17)
        Me.chkDECRESCENTE.TabIndex = 7
        '
        'chkAGRUPADO
        '
        Me.chkAGRUPADO.Location = New System.Drawing.Point(150, 174)
        Me.chkAGRUPADO.AutoSize = True
        Me.chkAGRUPADO.Text = "Agrupado por credor"
        Me.chkAGRUPADO.UseVisualStyleBackColor = True
        Me.chkAGRUPADO.Name = "chkAGRUPADO"
        Me.chkAGRUPADO.Size = New System.Drawing.Size(176, 17)
        Me.chkAGRUPADO.TabIndex = 8
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(12, 227)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(93, 227)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(75, 23)
        Me.btnCANCELAR.TabIndex = 10
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmREL_CONTAS_PAGAR
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(436, 262)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmREL_CONTAS_PAGAR"
        Me.Text = "Relatório - Contas a Pagar"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_DATA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboPESSOA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboSTATUS As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboORDEM As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkDECRESCENTE As System.Windows.Forms.CheckBox
    Friend WithEvents chkAGRUPADO As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
