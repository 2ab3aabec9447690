<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEXTRA_ESPECIFICA
    Inherits System.Windows.Forms.Form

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
        Me.dgvLISTA = New System.Windows.Forms.DataGridView()
        Me.lblDATA_INI = New System.Windows.Forms.Label()
        Me.mskDATA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.lblDATA_FIM = New System.Windows.Forms.Label()
        Me.mskDATA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.lblHORA_INI = New System.Windows.Forms.Label()
        Me.mskHORA_INI = New Galnelia.ControlsNet.secMASKED()
        Me.lblHORA_FIM = New System.Windows.Forms.Label()
        Me.mskHORA_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.lblSENTIDO = New System.Windows.Forms.Label()
        Me.cboSENTIDO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblEQUIPAMENTOS = New System.Windows.Forms.Label()
        Me.clbEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.btnINCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnEXCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.dgvLISTA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvLISTA
        '
        Me.dgvLISTA.AllowUserToAddRows = False
        Me.dgvLISTA.AllowUserToDeleteRows = False
        Me.dgvLISTA.BackgroundColor = System.Drawing.Color.White
        Me.dgvLISTA.Location = New System.Drawing.Point(12, 12)
        Me.dgvLISTA.MultiSelect = False
        Me.dgvLISTA.Name = "dgvLISTA"
        Me.dgvLISTA.ReadOnly = True
        Me.dgvLISTA.RowHeadersVisible = False
        Me.dgvLISTA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLISTA.Size = New System.Drawing.Size(556, 170)
        Me.dgvLISTA.TabIndex = 0
        '
        'lblDATA_INI
        '
        Me.lblDATA_INI.AutoSize = True
        Me.lblDATA_INI.Location = New System.Drawing.Point(12, 197)
        Me.lblDATA_INI.Name = "lblDATA_INI"
        Me.lblDATA_INI.Text = "Data inicial"
        '
        'mskDATA_INI
        '
        Me.mskDATA_INI.Location = New System.Drawing.Point(110, 194)
        Me.mskDATA_INI.Mask = "##/##/####"
        Me.mskDATA_INI.Name = "mskDATA_INI"
        Me.mskDATA_INI.Size = New System.Drawing.Size(80, 21)
        Me.mskDATA_INI.TabIndex = 1
        '
        'lblDATA_FIM
        '
        Me.lblDATA_FIM.AutoSize = True
        Me.lblDATA_FIM.Location = New System.Drawing.Point(12, 224)
        Me.lblDATA_FIM.Name = "lblDATA_FIM"
        Me.lblDATA_FIM.Text = "Data final"
        '
        'mskDATA_FIM
        '
        Me.mskDATA_FIM.Location = New System.Drawing.Point(110, 221)
        Me.mskDATA_FIM.Mask = "##/##/####"
        Me.mskDATA_FIM.Name = "mskDATA_FIM"
        Me.mskDATA_FIM.Size = New System.Drawing.Size(80, 21)
        Me.mskDATA_FIM.TabIndex = 2
        '
        'lblHORA_INI
        '
        Me.lblHORA_INI.AutoSize = True
        Me.lblHORA_INI.Location = New System.Drawing.Point(12, 251)
        Me.lblHORA_INI.Name = "lblHORA_INI"
        Me.lblHORA_INI.Text = "Hora inicial"
        '
        'mskHORA_INI
        '
        Me.mskHORA_INI.Location = New System.Drawing.Point(110, 248)
        Me.mskHORA_INI.Mask = "##:##"
        Me.mskHORA_INI.Name = "mskHORA_INI"
        Me.mskHORA_INI.Size = New System.Drawing.Size(50, 21)
        Me.mskHORA_INI.TabIndex = 3
        '
        'lblHORA_FIM
        '
        Me.lblHORA_FIM.AutoSize = True
        Me.lblHORA_FIM.Location = New System.Drawing.Point(12, 278)
        Me.lblHORA_FIM.Name = "lblHORA_FIM"
        Me.lblHORA_FIM.Text = "Hora final"
        '
        'mskHORA_FIM
        '
        Me.mskHORA_FIM.Location = New System.Drawing.Point(110, 275)
        Me.mskHORA_FIM.Mask = "##:##"
        Me.mskHORA_FIM.Name = "mskHORA_FIM"
        Me.mskHORA_FIM.Size = New System.Drawing.Size(50, 21)
        Me.mskHORA_FIM.TabIndex = 4
        '
        'lblSENTIDO
        '
        Me.lblSENTIDO.AutoSize = True
        Me.lblSENTIDO.Location = New System.Drawing.Point(12, 305)
        Me.lblSENTIDO.Name = "lblSENTIDO"
        Me.lblSENTIDO.Text = "Sentido"
        '
        'cboSENTIDO
        '
        Me.cboSENTIDO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSENTIDO.Location = New System.Drawing.Point(110, 302)
        Me.cboSENTIDO.Name = "cboSENTIDO"
        Me.cboSENTIDO.Size = New System.Drawing.Size(120, 21)
        Me.cboSENTIDO.TabIndex = 5
        '
        'lblEQUIPAMENTOS
        '
        Me.lblEQUIPAMENTOS.AutoSize = True
        Me.lblEQUIPAMENTOS.Location = New System.Drawing.Point(280, 197)
        Me.lblEQUIPAMENTOS.Name = "lblEQUIPAMENTOS"
        Me.lblEQUIPAMENTOS.Text = "Equipamentos (nenhum marcado: todos)"
        '
        'clbEQUIPAMENTOS
        '
        Me.clbEQUIPAMENTOS.CheckOnClick = True
        Me.clbEQUIPAMENTOS.Location = New System.Drawing.Point(280, 216)
        Me.clbEQUIPAMENTOS.Name = "clbEQUIPAMENTOS"
        Me.clbEQUIPAMENTOS.Size = New System.Drawing.Size(288, 100)
        Me.clbEQUIPAMENTOS.TabIndex = 6
        '
        'btnINCLUIR
        '
        Me.btnINCLUIR.Location = New System.Drawing.Point(12, 340)
        Me.btnINCLUIR.Name = "btnINCLUIR"
        Me.btnINCLUIR.Size = New System.Drawing.Size(90, 23)
        Me.btnINCLUIR.TabIndex = 20
        Me.btnINCLUIR.Text = "Incluir"
        '
        'btnEXCLUIR
        '
        Me.btnEXCLUIR.Location = New System.Drawing.Point(108, 340)
        Me.btnEXCLUIR.Name = "btnEXCLUIR"
        Me.btnEXCLUIR.Size = New System.Drawing.Size(90, 23)
        Me.btnEXCLUIR.TabIndex = 21
        Me.btnEXCLUIR.Text = "Excluir"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(478, 340)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(90, 23)
        Me.btnFECHAR.TabIndex = 22
        Me.btnFECHAR.Text = "Fechar"
        '
        'frmEXTRA_ESPECIFICA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 375)
        Me.Controls.Add(Me.dgvLISTA)
        Me.Controls.Add(Me.lblDATA_INI)
        Me.Controls.Add(Me.mskDATA_INI)
        Me.Controls.Add(Me.lblDATA_FIM)
        Me.Controls.Add(Me.mskDATA_FIM)
        Me.Controls.Add(Me.lblHORA_INI)
        Me.Controls.Add(Me.mskHORA_INI)
        Me.Controls.Add(Me.lblHORA_FIM)
        Me.Controls.Add(Me.mskHORA_FIM)
        Me.Controls.Add(Me.lblSENTIDO)
        Me.Controls.Add(Me.cboSENTIDO)
        Me.Controls.Add(Me.lblEQUIPAMENTOS)
        Me.Controls.Add(Me.clbEQUIPAMENTOS)
        Me.Controls.Add(Me.btnINCLUIR)
        Me.Controls.Add(Me.btnEXCLUIR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmEXTRA_ESPECIFICA"
        CType(Me.dgvLISTA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvLISTA As System.Windows.Forms.DataGridView
    Friend WithEvents lblDATA_INI As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblDATA_FIM As System.Windows.Forms.Label
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblHORA_INI As System.Windows.Forms.Label
    Friend WithEvents mskHORA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblHORA_FIM As System.Windows.Forms.Label
    Friend WithEvents mskHORA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents lblSENTIDO As System.Windows.Forms.Label
    Friend WithEvents cboSENTIDO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblEQUIPAMENTOS As System.Windows.Forms.Label
    Friend WithEvents clbEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnINCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnEXCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
