<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmREL_CONTAS_REC_ATRASO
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
        Me.cboPESSOA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboCLASSIFICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboTURMA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboTIPO_SERVICO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboSERVICO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboTIPO_PRODUTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboPRODUTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboOPERADOR = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.txtDIAS = New Galnelia.ControlsNet.secTEXT()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboORDEM = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkDECRESCENTE = New System.Windows.Forms.CheckBox()
        Me.chkDESLIGADAS = New System.Windows.Forms.CheckBox()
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
        Me.SecPANEL1.Controls.Add(Me.cboPESSOA)
        Me.SecPANEL1.Controls.Add(Me.Label2)
        Me.SecPANEL1.Controls.Add(Me.cboCLASSIFICACAO)
        Me.SecPANEL1.Controls.Add(Me.Label3)
        Me.SecPANEL1.Controls.Add(Me.cboTURMA)
        Me.SecPANEL1.Controls.Add(Me.Label4)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_SERVICO)
        Me.SecPANEL1.Controls.Add(Me.Label5)
        Me.SecPANEL1.Controls.Add(Me.cboSERVICO)
        Me.SecPANEL1.Controls.Add(Me.Label6)
        Me.SecPANEL1.Controls.Add(Me.cboTIPO_PRODUTO)
        Me.SecPANEL1.Controls.Add(Me.Label7)
        Me.SecPANEL1.Controls.Add(Me.cboPRODUTO)
        Me.SecPANEL1.Controls.Add(Me.Label8)
        Me.SecPANEL1.Controls.Add(Me.cboOPERADOR)
        Me.SecPANEL1.Controls.Add(Me.txtDIAS)
        Me.SecPANEL1.Controls.Add(Me.Label9)
        Me.SecPANEL1.Controls.Add(Me.cboORDEM)
        Me.SecPANEL1.Controls.Add(Me.chkDECRESCENTE)
        Me.SecPANEL1.Controls.Add(Me.chkDESLIGADAS)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 12)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(412, 288)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Pessoa"
        '
        'cboPESSOA
        '
        Me.cboPESSOA.Location = New System.Drawing.Point(150, 12)
        Me.cboPESSOA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPESSOA.FormattingEnabled = True
        Me.cboPESSOA.Name = "cboPESSOA"
        Me.cboPESSOA.Size = New System.Drawing.Size(250, 21)
        Me.cboPESSOA.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Classificação"
        '
        'cboCLASSIFICACAO
        '
        Me.cboCLASSIFICACAO.Location = New System.Drawing.Point(150, 39)
        Me.cboCLASSIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCLASSIFICACAO.FormattingEnabled = True
        Me.cboCLASSIFICACAO.Name = "cboCLASSIFICACAO"
        Me.cboCLASSIFICACAO.Size = New System.Drawing.Size(250, 21)
        Me.cboCLASSIFICACAO.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Turma"
        '
        'cboTURMA
        '
        Me.cboTURMA.Location = New System.Drawing.Point(150, 66)
        Me.cboTURMA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTURMA.FormattingEnabled = True
        Me.cboTURMA.Name = "cboTURMA"
        Me.cboTURMA.Size = New System.Drawing.Size(250, 21)
        Me.cboTURMA.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Tipo de serviço"
        '
        'cboTIPO_SERVICO
        '
        Me.cboTIPO_SERVICO.Location = New System.Drawing.Point(150, 93)
        Me.cboTIPO_SERVICO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_SERVICO.FormattingEnabled = True
        Me.cboTIPO_SERVICO.Name = "cboTIPO_SERVICO"
        Me.cboTIPO_SERVICO.Size = New System.Drawing.Size(250, 21)
        Me.cboTIPO_SERVICO.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Serviço"
        '
        'cboSERVICO
        '
        Me.cboSERVICO.Location = New System.Drawing.Point(150, 120)
        Me.cboSERVICO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSERVICO.FormattingEnabled = True
        Me.cboSERVICO.Name = "cboSERVICO"
        Me.cboSERVICO.Size = New System.Drawing.Size(250, 21)
        Me.cboSERVICO.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Tipo de produto"
        '
        'cboTIPO_PRODUTO
        '
        Me.cboTIPO_PRODUTO.Location = New System.Drawing.Point(150, 147)
        Me.cboTIPO_PRODUTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_PRODUTO.FormattingEnabled = True
        Me.cboTIPO_PRODUTO.Name = "cboTIPO_PRODUTO"
        Me.cboTIPO_PRODUTO.Size = New System.Drawing.Size(250, 21)
        Me.cboTIPO_PRODUTO.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Produto"
        '
        'cboPRODUTO
        '
        Me.cboPRODUTO.Location = New System.Drawing.Point(150, 174)
        Me.cboPRODUTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPRODUTO.FormattingEnabled = True
        Me.cboPRODUTO.Name = "cboPRODUTO"
        Me.cboPRODUTO.Size = New System.Drawing.Size(250, 21)
        Me.cboPRODUTO.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 205)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Dias em atraso"
        '
        'cboOPERADOR
        '
        Me.cboOPERADOR.Location = New System.Drawing.Point(150, 201)
        Me.cboOPERADOR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOPERADOR.FormattingEnabled = True
        Me.cboOPERADOR.Items.AddRange(New Object() {"Maior ou igual a", "Menor ou igual a", "Igual a"})
        Me.cboOPERADOR.Name = "cboOPERADOR"
        Me.cboOPERADOR.Size = New System.Drawing.Size(130, 21)
        Me.cboOPERADOR.TabIndex = 7
        '
        'txtDIAS
        '
        Me.txtDIAS.Location = New System.Drawing.Point(286, 201)
        Me.txtDIAS.Name = "txtDIAS"
        Me.txtDIAS.Size = New System.Drawing.Size(50, 20)
        Me.txtDIAS.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Ordem"
        '
        'cboORDEM
        '
        Me.cboORDEM.Location = New System.Drawing.Point(150, 228)
        Me.cboORDEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboORDEM.FormattingEnabled = True
        Me.cboORDEM.Items.AddRange(New Object() {"Nome", "Matrícula", "Valor em atraso"})
        Me.cboORDEM.Name = "cboORDEM"
        Me.cboORDEM.Size = New System.Drawing.Size(130, 21)
        Me.cboORDEM.TabIndex = 9
        '
        'chkDECRESCENTE
        '
        Me.chkDECRESCENTE.Location = New System.Drawing.Point(286, 228)
        Me.chkDECRESCENTE.AutoSize = True
        Me.chkDECRESCENTE.Text = "Decrescente"
        Me.chkDECRESCENTE.UseVisualStyleBackColor = True
        Me.chkDECRESCENTE.Name = "chkDECRESCENTE"
        Me.chkDECRESCENTE.Size = New System.Drawing.Size(112, 17)
        Me.chkDECRESCENTE.TabIndex = 10
        '
        'chkDESLIGADAS
        '
        Me.chkDESLIGADAS.Location = New System.Drawing.Point(150, 255)
        Me.chkDESLIGADAS.AutoSize = True
        Me.chkDESLIGADAS.Text = "Incluir pessoas desligadas"
        Me.chkDESLIGADAS.UseVisualStyleBackColor = True
        Me.chkDESLIGADAS.Name = "chkDESLIGADAS"
        Me.chkDESLIGADAS.Size = New System.Drawing.Size(232, 17)
        Me.chkDESLIGADAS.TabIndex = 11
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(12, 308)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(93, 308)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(75, 23)
        Me.btnCANCELAR.TabIndex = 13
        Me.btnCANCELAR.Text = "Fechar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmREL_CONTAS_REC_ATRASO
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(436, 343)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmREL_CONTAS_REC_ATRASO"
        Me.Text = "Relatório - Contas a Receber em Atraso"
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboPESSOA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboCLASSIFICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboTURMA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_SERVICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboSERVICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_PRODUTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboPRODUTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboOPERADOR As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents txtDIAS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboORDEM As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkDECRESCENTE As System.Windows.Forms.CheckBox
    Friend WithEvents chkDESLIGADAS As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
