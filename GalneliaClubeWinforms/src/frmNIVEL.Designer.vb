<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNIVEL
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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
        Me.lstNIVEIS = New System.Windows.Forms.ListBox()
        Me.lblDESCRICAO = New System.Windows.Forms.Label()
        Me.txtDESCRICAO = New Galnelia.ControlsNet.secTEXT()
        Me.chkUSAR_ROTA = New System.Windows.Forms.CheckBox()
        Me.chkROTA_SEM_FUNCAO = New System.Windows.Forms.CheckBox()
        Me.lblTEMPO_MAXIMO = New System.Windows.Forms.Label()
        Me.txtTEMPO_MAXIMO = New Galnelia.ControlsNet.secTEXT()
        Me.lblFECHAMENTO_ROTA = New System.Windows.Forms.Label()
        Me.txtFECHAMENTO_ROTA = New Galnelia.ControlsNet.secTEXT()
        Me.lblEQUIPAMENTO = New System.Windows.Forms.Label()
        Me.cboEQUIPAMENTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblHORARIO = New System.Windows.Forms.Label()
        Me.cboHORARIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblROTA_ORDEM = New System.Windows.Forms.Label()
        Me.txtROTA_ORDEM = New Galnelia.ControlsNet.secTEXT()
        Me.btnINCLUIR_ITEM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnEXCLUIR_ITEM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.dgvITENS = New System.Windows.Forms.DataGridView()
        Me.lblMENSAGEM = New System.Windows.Forms.Label()
        Me.btnNOVO = New Galnelia.ControlsNet.secBOTAO()
        Me.btnSALVAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.dgvITENS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstNIVEIS
        '
        Me.lstNIVEIS.Location = New System.Drawing.Point(12, 12)
        Me.lstNIVEIS.Name = "lstNIVEIS"
        Me.lstNIVEIS.Size = New System.Drawing.Size(180, 342)
        Me.lstNIVEIS.TabIndex = 0
        '
        'lblDESCRICAO
        '
        Me.lblDESCRICAO.AutoSize = True
        Me.lblDESCRICAO.Location = New System.Drawing.Point(204, 12)
        Me.lblDESCRICAO.Name = "lblDESCRICAO"
        Me.lblDESCRICAO.Text = "Descrição"
        '
        'txtDESCRICAO
        '
        Me.txtDESCRICAO.Location = New System.Drawing.Point(204, 28)
        Me.txtDESCRICAO.Name = "txtDESCRICAO"
        Me.txtDESCRICAO.Size = New System.Drawing.Size(300, 20)
        Me.txtDESCRICAO.TabIndex = 1
        '
        'chkUSAR_ROTA
        '
        Me.chkUSAR_ROTA.AutoSize = True
        Me.chkUSAR_ROTA.Location = New System.Drawing.Point(204, 56)
        Me.chkUSAR_ROTA.Name = "chkUSAR_ROTA"
        Me.chkUSAR_ROTA.TabIndex = 2
        Me.chkUSAR_ROTA.Text = "Usar rota"
        '
        'chkROTA_SEM_FUNCAO
        '
        Me.chkROTA_SEM_FUNCAO.AutoSize = True
        Me.chkROTA_SEM_FUNCAO.Location = New System.Drawing.Point(330, 56)
        Me.chkROTA_SEM_FUNCAO.Name = "chkROTA_SEM_FUNCAO"
        Me.chkROTA_SEM_FUNCAO.TabIndex = 3
        Me.chkROTA_SEM_FUNCAO.Text = "Rota sem função"
        '
        'lblTEMPO_MAXIMO
        '
        Me.lblTEMPO_MAXIMO.AutoSize = True
        Me.lblTEMPO_MAXIMO.Location = New System.Drawing.Point(204, 82)
        Me.lblTEMPO_MAXIMO.Name = "lblTEMPO_MAXIMO"
        Me.lblTEMPO_MAXIMO.Text = "Tempo máximo"
        '
        'txtTEMPO_MAXIMO
        '
        Me.txtTEMPO_MAXIMO.Location = New System.Drawing.Point(204, 98)
        Me.txtTEMPO_MAXIMO.Name = "txtTEMPO_MAXIMO"
        Me.txtTEMPO_MAXIMO.Size = New System.Drawing.Size(80, 20)
        Me.txtTEMPO_MAXIMO.TabIndex = 4
        '
        'lblFECHAMENTO_ROTA
        '
        Me.lblFECHAMENTO_ROTA.AutoSize = True
        Me.lblFECHAMENTO_ROTA.Location = New System.Drawing.Point(330, 82)
        Me.lblFECHAMENTO_ROTA.Name = "lblFECHAMENTO_ROTA"
        Me.lblFECHAMENTO_ROTA.Text = "Fechamento da rota"
        '
        'txtFECHAMENTO_ROTA
        '
        Me.txtFECHAMENTO_ROTA.Location = New System.Drawing.Point(330, 98)
        Me.txtFECHAMENTO_ROTA.Name = "txtFECHAMENTO_ROTA"
        Me.txtFECHAMENTO_ROTA.Size = New System.Drawing.Size(80, 20)
        Me.txtFECHAMENTO_ROTA.TabIndex = 5
        '
        'lblEQUIPAMENTO
        '
        Me.lblEQUIPAMENTO.AutoSize = True
        Me.lblEQUIPAMENTO.Location = New System.Drawing.Point(204, 128)
        Me.lblEQUIPAMENTO.Name = "lblEQUIPAMENTO"
        Me.lblEQUIPAMENTO.Text = "Equipamento"
        '
        'cboEQUIPAMENTO
        '
        Me.cboEQUIPAMENTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEQUIPAMENTO.Location = New System.Drawing.Point(204, 144)
        Me.cboEQUIPAMENTO.Name = "cboEQUIPAMENTO"
        Me.cboEQUIPAMENTO.Size = New System.Drawing.Size(180, 21)
        Me.cboEQUIPAMENTO.TabIndex = 6
        '
        'lblHORARIO
        '
        Me.lblHORARIO.AutoSize = True
        Me.lblHORARIO.Location = New System.Drawing.Point(390, 128)
        Me.lblHORARIO.Name = "lblHORARIO"
        Me.lblHORARIO.Text = "Horário"
        '
        'cboHORARIO
        '
        Me.cboHORARIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHORARIO.Location = New System.Drawing.Point(390, 144)
        Me.cboHORARIO.Name = "cboHORARIO"
        Me.cboHORARIO.Size = New System.Drawing.Size(140, 21)
        Me.cboHORARIO.TabIndex = 7
        '
        'lblROTA_ORDEM
        '
        Me.lblROTA_ORDEM.AutoSize = True
        Me.lblROTA_ORDEM.Location = New System.Drawing.Point(536, 128)
        Me.lblROTA_ORDEM.Name = "lblROTA_ORDEM"
        Me.lblROTA_ORDEM.Text = "Ordem"
        '
        'txtROTA_ORDEM
        '
        Me.txtROTA_ORDEM.Location = New System.Drawing.Point(536, 144)
        Me.txtROTA_ORDEM.Name = "txtROTA_ORDEM"
        Me.txtROTA_ORDEM.Size = New System.Drawing.Size(40, 20)
        Me.txtROTA_ORDEM.TabIndex = 8
        '
        'btnINCLUIR_ITEM
        '
        Me.btnINCLUIR_ITEM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnINCLUIR_ITEM.Location = New System.Drawing.Point(582, 144)
        Me.btnINCLUIR_ITEM.Name = "btnINCLUIR_ITEM"
        Me.btnINCLUIR_ITEM.Size = New System.Drawing.Size(22, 20)
        Me.btnINCLUIR_ITEM.TabIndex = 9
        Me.btnINCLUIR_ITEM.Text = "+"
        '
        'btnEXCLUIR_ITEM
        '
        Me.btnEXCLUIR_ITEM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEXCLUIR_ITEM.Location = New System.Drawing.Point(606, 144)
        Me.btnEXCLUIR_ITEM.Name = "btnEXCLUIR_ITEM"
        Me.btnEXCLUIR_ITEM.Size = New System.Drawing.Size(22, 20)
        Me.btnEXCLUIR_ITEM.TabIndex = 10
        Me.btnEXCLUIR_ITEM.Text = "-"
        '
        'dgvITENS
        '
        Me.dgvITENS.AllowUserToAddRows = False
        Me.dgvITENS.AllowUserToDeleteRows = False
        Me.dgvITENS.BackgroundColor = System.Drawing.Color.White
        Me.dgvITENS.Location = New System.Drawing.Point(204, 172)
        Me.dgvITENS.MultiSelect = False
        Me.dgvITENS.Name = "dgvITENS"
        Me.dgvITENS.ReadOnly = True
        Me.dgvITENS.RowHeadersVisible = False
        Me.dgvITENS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvITENS.Size = New System.Drawing.Size(424, 150)
        Me.dgvITENS.TabIndex = 11
        '
        'lblMENSAGEM
        '
        Me.lblMENSAGEM.ForeColor = System.Drawing.Color.Maroon
        Me.lblMENSAGEM.Location = New System.Drawing.Point(204, 326)
        Me.lblMENSAGEM.Name = "lblMENSAGEM"
        Me.lblMENSAGEM.Size = New System.Drawing.Size(424, 28)
        '
        'btnNOVO
        '
        Me.btnNOVO.Location = New System.Drawing.Point(12, 366)
        Me.btnNOVO.Name = "btnNOVO"
        Me.btnNOVO.Size = New System.Drawing.Size(84, 20)
        Me.btnNOVO.TabIndex = 12
        Me.btnNOVO.Text = "Novo"
        Me.btnNOVO.UseVisualStyleBackColor = True
        '
        'btnSALVAR
        '
        Me.btnSALVAR.Location = New System.Drawing.Point(102, 366)
        Me.btnSALVAR.Name = "btnSALVAR"
        Me.btnSALVAR.Size = New System.Drawing.Size(84, 20)
        Me.btnSALVAR.TabIndex = 13
        Me.btnSALVAR.Text = "Salvar"
        Me.btnSALVAR.UseVisualStyleBackColor = True
        '
        'btnEXCLUIR
        '
        Me.btnEXCLUIR.Location = New System.Drawing.Point(192, 366)
        Me.btnEXCLUIR.Name = "btnEXCLUIR"
        Me.btnEXCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnEXCLUIR.TabIndex = 14
        Me.btnEXCLUIR.Text = "Excluir"
        Me.btnEXCLUIR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(544, 366)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 15
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmNIVEL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 398)
        Me.Controls.Add(Me.lstNIVEIS)
        Me.Controls.Add(Me.lblDESCRICAO)
        Me.Controls.Add(Me.txtDESCRICAO)
        Me.Controls.Add(Me.chkUSAR_ROTA)
        Me.Controls.Add(Me.chkROTA_SEM_FUNCAO)
        Me.Controls.Add(Me.lblTEMPO_MAXIMO)
        Me.Controls.Add(Me.txtTEMPO_MAXIMO)
        Me.Controls.Add(Me.lblFECHAMENTO_ROTA)
        Me.Controls.Add(Me.txtFECHAMENTO_ROTA)
        Me.Controls.Add(Me.lblEQUIPAMENTO)
        Me.Controls.Add(Me.cboEQUIPAMENTO)
        Me.Controls.Add(Me.lblHORARIO)
        Me.Controls.Add(Me.cboHORARIO)
        Me.Controls.Add(Me.lblROTA_ORDEM)
        Me.Controls.Add(Me.txtROTA_ORDEM)
        Me.Controls.Add(Me.btnINCLUIR_ITEM)
        Me.Controls.Add(Me.btnEXCLUIR_ITEM)
        Me.Controls.Add(Me.dgvITENS)
        Me.Controls.Add(Me.lblMENSAGEM)
        Me.Controls.Add(Me.btnNOVO)
        Me.Controls.Add(Me.btnSALVAR)
        Me.Controls.Add(Me.btnEXCLUIR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmNIVEL"
        Me.Text = "Níveis"
        CType(Me.dgvITENS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstNIVEIS As System.Windows.Forms.ListBox
    Friend WithEvents lblDESCRICAO As System.Windows.Forms.Label
    Friend WithEvents txtDESCRICAO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents chkUSAR_ROTA As System.Windows.Forms.CheckBox
    Friend WithEvents chkROTA_SEM_FUNCAO As System.Windows.Forms.CheckBox
    Friend WithEvents lblTEMPO_MAXIMO As System.Windows.Forms.Label
    Friend WithEvents txtTEMPO_MAXIMO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblFECHAMENTO_ROTA As System.Windows.Forms.Label
    Friend WithEvents txtFECHAMENTO_ROTA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblEQUIPAMENTO As System.Windows.Forms.Label
    Friend WithEvents cboEQUIPAMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblHORARIO As System.Windows.Forms.Label
    Friend WithEvents cboHORARIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblROTA_ORDEM As System.Windows.Forms.Label
    Friend WithEvents txtROTA_ORDEM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnINCLUIR_ITEM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnEXCLUIR_ITEM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents dgvITENS As System.Windows.Forms.DataGridView
    Friend WithEvents lblMENSAGEM As System.Windows.Forms.Label
    Friend WithEvents btnNOVO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnSALVAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnEXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
