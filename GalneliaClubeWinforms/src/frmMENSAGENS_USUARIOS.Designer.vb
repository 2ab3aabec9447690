<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMENSAGENS_USUARIOS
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
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.pnlENVIAR = New Galnelia.ControlsNet.secPANEL()
        Me.lblUSUARIO = New System.Windows.Forms.Label()
        Me.cboUSUARIO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.txtMENSAGEM = New System.Windows.Forms.TextBox()
        Me.btnENVIAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlENVIAR.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvGRADE
        '
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvGRADE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.TabIndex = 0
        '
        'pnlENVIAR
        '
        Me.pnlENVIAR.Controls.Add(Me.lblUSUARIO)
        Me.pnlENVIAR.Controls.Add(Me.cboUSUARIO)
        Me.pnlENVIAR.Controls.Add(Me.txtMENSAGEM)
        Me.pnlENVIAR.Controls.Add(Me.btnENVIAR)
        Me.pnlENVIAR.Controls.Add(Me.btnFECHAR)
        Me.pnlENVIAR.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlENVIAR.Name = "pnlENVIAR"
        Me.pnlENVIAR.Size = New System.Drawing.Size(560, 110)
        Me.pnlENVIAR.TabIndex = 1
        '
        'lblUSUARIO
        '
        Me.lblUSUARIO.AutoSize = True
        Me.lblUSUARIO.Location = New System.Drawing.Point(10, 11)
        Me.lblUSUARIO.Name = "lblUSUARIO"
        Me.lblUSUARIO.Text = "Para"
        '
        'cboUSUARIO
        '
        Me.cboUSUARIO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSUARIO.Location = New System.Drawing.Point(50, 8)
        Me.cboUSUARIO.Name = "cboUSUARIO"
        Me.cboUSUARIO.Size = New System.Drawing.Size(200, 21)
        Me.cboUSUARIO.TabIndex = 0
        '
        'txtMENSAGEM
        '
        Me.txtMENSAGEM.Location = New System.Drawing.Point(10, 36)
        Me.txtMENSAGEM.MaxLength = 1000
        Me.txtMENSAGEM.Multiline = True
        Me.txtMENSAGEM.Name = "txtMENSAGEM"
        Me.txtMENSAGEM.Size = New System.Drawing.Size(452, 64)
        Me.txtMENSAGEM.TabIndex = 1
        '
        'btnENVIAR
        '
        Me.btnENVIAR.Location = New System.Drawing.Point(470, 36)
        Me.btnENVIAR.Name = "btnENVIAR"
        Me.btnENVIAR.Size = New System.Drawing.Size(80, 20)
        Me.btnENVIAR.TabIndex = 2
        Me.btnENVIAR.Text = "Enviar"
        Me.btnENVIAR.UseVisualStyleBackColor = True
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Location = New System.Drawing.Point(470, 80)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(80, 20)
        Me.btnFECHAR.TabIndex = 3
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'frmMENSAGENS_USUARIOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 380)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.pnlENVIAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmMENSAGENS_USUARIOS"
        Me.Text = "Mensagens"
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlENVIAR.ResumeLayout(False)
        Me.pnlENVIAR.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents pnlENVIAR As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblUSUARIO As System.Windows.Forms.Label
    Friend WithEvents cboUSUARIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents txtMENSAGEM As System.Windows.Forms.TextBox
    Friend WithEvents btnENVIAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
