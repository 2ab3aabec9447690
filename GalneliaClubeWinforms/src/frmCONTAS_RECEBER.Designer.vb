<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONTAS_RECEBER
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
        Me.lblPESSOA = New System.Windows.Forms.Label()
        Me.lnkPESSOA = New System.Windows.Forms.LinkLabel()
        Me.chkEM_ABERTO = New System.Windows.Forms.CheckBox()
        Me.dgvCONTAS = New System.Windows.Forms.DataGridView()
        Me.lblVALOR = New System.Windows.Forms.Label()
        Me.txtVALOR = New Galnelia.ControlsNet.secTEXT()
        Me.btnPAGAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnRECIBO = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.dgvCONTAS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPESSOA
        '
        Me.lblPESSOA.AutoSize = True
        Me.lblPESSOA.Location = New System.Drawing.Point(12, 15)
        Me.lblPESSOA.Name = "lblPESSOA"
        Me.lblPESSOA.Text = "Pessoa:"
        '
        'lnkPESSOA
        '
        Me.lnkPESSOA.AutoSize = True
        Me.lnkPESSOA.Location = New System.Drawing.Point(70, 15)
        Me.lnkPESSOA.Name = "lnkPESSOA"
        Me.lnkPESSOA.TabIndex = 0
        Me.lnkPESSOA.TabStop = True
        Me.lnkPESSOA.Text = "Todas as pessoas"
        '
        'chkEM_ABERTO
        '
        Me.chkEM_ABERTO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkEM_ABERTO.AutoSize = True
        Me.chkEM_ABERTO.Location = New System.Drawing.Point(560, 14)
        Me.chkEM_ABERTO.Name = "chkEM_ABERTO"
        Me.chkEM_ABERTO.TabIndex = 1
        Me.chkEM_ABERTO.Text = "Somente em aberto"
        '
        'dgvCONTAS
        '
        Me.dgvCONTAS.AllowUserToAddRows = False
        Me.dgvCONTAS.AllowUserToDeleteRows = False
        Me.dgvCONTAS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCONTAS.BackgroundColor = System.Drawing.Color.White
        Me.dgvCONTAS.Location = New System.Drawing.Point(12, 40)
        Me.dgvCONTAS.MultiSelect = False
        Me.dgvCONTAS.Name = "dgvCONTAS"
        Me.dgvCONTAS.ReadOnly = True
        Me.dgvCONTAS.RowHeadersVisible = False
        Me.dgvCONTAS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCONTAS.Size = New System.Drawing.Size(696, 340)
        Me.dgvCONTAS.TabIndex = 2
        '
        'lblVALOR
        '
        Me.lblVALOR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVALOR.AutoSize = True
        Me.lblVALOR.Location = New System.Drawing.Point(12, 395)
        Me.lblVALOR.Name = "lblVALOR"
        Me.lblVALOR.Text = "Valor a pagar"
        '
        'txtVALOR
        '
        Me.txtVALOR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtVALOR.Location = New System.Drawing.Point(110, 392)
        Me.txtVALOR.Name = "txtVALOR"
        Me.txtVALOR.Size = New System.Drawing.Size(80, 21)
        Me.txtVALOR.TabIndex = 3
        Me.txtVALOR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnPAGAR
        '
        Me.btnPAGAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPAGAR.Location = New System.Drawing.Point(198, 391)
        Me.btnPAGAR.Name = "btnPAGAR"
        Me.btnPAGAR.Size = New System.Drawing.Size(90, 23)
        Me.btnPAGAR.TabIndex = 4
        Me.btnPAGAR.Text = "Pagar"
        '
        'btnRECIBO
        '
        Me.btnRECIBO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRECIBO.Location = New System.Drawing.Point(294, 391)
        Me.btnRECIBO.Name = "btnRECIBO"
        Me.btnRECIBO.Size = New System.Drawing.Size(90, 23)
        Me.btnRECIBO.TabIndex = 5
        Me.btnRECIBO.Text = "Recibo"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Location = New System.Drawing.Point(618, 391)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(90, 23)
        Me.btnFECHAR.TabIndex = 6
        Me.btnFECHAR.Text = "Fechar"
        '
        'frmCONTAS_RECEBER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 425)
        Me.Controls.Add(Me.lblPESSOA)
        Me.Controls.Add(Me.lnkPESSOA)
        Me.Controls.Add(Me.chkEM_ABERTO)
        Me.Controls.Add(Me.dgvCONTAS)
        Me.Controls.Add(Me.lblVALOR)
        Me.Controls.Add(Me.txtVALOR)
        Me.Controls.Add(Me.btnPAGAR)
        Me.Controls.Add(Me.btnRECIBO)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmCONTAS_RECEBER"
        Me.Text = "Contas a Receber"
        CType(Me.dgvCONTAS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPESSOA As System.Windows.Forms.Label
    Friend WithEvents lnkPESSOA As System.Windows.Forms.LinkLabel
    Friend WithEvents chkEM_ABERTO As System.Windows.Forms.CheckBox
    Friend WithEvents dgvCONTAS As System.Windows.Forms.DataGridView
    Friend WithEvents lblVALOR As System.Windows.Forms.Label
    Friend WithEvents txtVALOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnPAGAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnRECIBO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
