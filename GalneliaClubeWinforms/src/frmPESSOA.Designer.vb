<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPESSOA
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
        Me.lblBUSCA = New System.Windows.Forms.Label()
        Me.txtBUSCA = New Galnelia.ControlsNet.secTEXT()
        Me.btnPROCURAR = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvPESSOAS = New System.Windows.Forms.DataGridView()
        Me.btnINCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnALTERAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.dgvPESSOAS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBUSCA
        '
        Me.lblBUSCA.AutoSize = True
        Me.lblBUSCA.Location = New System.Drawing.Point(12, 15)
        Me.lblBUSCA.Name = "lblBUSCA"
        Me.lblBUSCA.Text = "Nome ou número"
        '
        'txtBUSCA
        '
        Me.txtBUSCA.Location = New System.Drawing.Point(130, 12)
        Me.txtBUSCA.Name = "txtBUSCA"
        Me.txtBUSCA.Size = New System.Drawing.Size(300, 21)
        Me.txtBUSCA.TabIndex = 0
        '
        'btnPROCURAR
        '
        Me.btnPROCURAR.Location = New System.Drawing.Point(438, 12)
        Me.btnPROCURAR.Name = "btnPROCURAR"
        Me.btnPROCURAR.Size = New System.Drawing.Size(90, 21)
        Me.btnPROCURAR.TabIndex = 1
        Me.btnPROCURAR.Text = "Procurar"
        '
        'dgvPESSOAS
        '
        Me.dgvPESSOAS.AllowUserToAddRows = False
        Me.dgvPESSOAS.AllowUserToDeleteRows = False
        Me.dgvPESSOAS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPESSOAS.BackgroundColor = System.Drawing.Color.White
        Me.dgvPESSOAS.Location = New System.Drawing.Point(12, 42)
        Me.dgvPESSOAS.MultiSelect = False
        Me.dgvPESSOAS.Name = "dgvPESSOAS"
        Me.dgvPESSOAS.ReadOnly = True
        Me.dgvPESSOAS.RowHeadersVisible = False
        Me.dgvPESSOAS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPESSOAS.Size = New System.Drawing.Size(676, 360)
        Me.dgvPESSOAS.TabIndex = 2
        '
        'btnINCLUIR
        '
        Me.btnINCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnINCLUIR.Location = New System.Drawing.Point(12, 412)
        Me.btnINCLUIR.Name = "btnINCLUIR"
        Me.btnINCLUIR.Size = New System.Drawing.Size(90, 23)
        Me.btnINCLUIR.TabIndex = 3
        Me.btnINCLUIR.Text = "Incluir"
        '
        'btnALTERAR
        '
        Me.btnALTERAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnALTERAR.Location = New System.Drawing.Point(108, 412)
        Me.btnALTERAR.Name = "btnALTERAR"
        Me.btnALTERAR.Size = New System.Drawing.Size(90, 23)
        Me.btnALTERAR.TabIndex = 4
        Me.btnALTERAR.Text = "Alterar"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Location = New System.Drawing.Point(598, 412)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(90, 23)
        Me.btnFECHAR.TabIndex = 5
        Me.btnFECHAR.Text = "Fechar"
        '
        'frmPESSOA
        '
        Me.AcceptButton = Me.btnPROCURAR
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 445)
        Me.Controls.Add(Me.lblBUSCA)
        Me.Controls.Add(Me.txtBUSCA)
        Me.Controls.Add(Me.btnPROCURAR)
        Me.Controls.Add(Me.dgvPESSOAS)
        Me.Controls.Add(Me.btnINCLUIR)
        Me.Controls.Add(Me.btnALTERAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmPESSOA"
        Me.Text = "Pessoas"
        CType(Me.dgvPESSOAS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBUSCA As System.Windows.Forms.Label
    Friend WithEvents txtBUSCA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnPROCURAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvPESSOAS As System.Windows.Forms.DataGridView
    Friend WithEvents btnINCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnALTERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
