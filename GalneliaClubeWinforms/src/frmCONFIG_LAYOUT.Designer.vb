<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONFIG_LAYOUT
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
        Me.dgvLAYOUT = New System.Windows.Forms.DataGridView()
        Me.colORDEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCAMPO = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colVALOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.dgvLAYOUT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvLAYOUT
        '
        Me.dgvLAYOUT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLAYOUT.BackgroundColor = System.Drawing.Color.White
        Me.dgvLAYOUT.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLAYOUT.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colORDEM, Me.colCAMPO, Me.colVALOR})
        Me.dgvLAYOUT.Location = New System.Drawing.Point(12, 12)
        Me.dgvLAYOUT.Name = "dgvLAYOUT"
        Me.dgvLAYOUT.RowHeadersWidth = 24
        Me.dgvLAYOUT.Size = New System.Drawing.Size(456, 266)
        Me.dgvLAYOUT.TabIndex = 0
        '
        'colORDEM
        '
        Me.colORDEM.HeaderText = "Ordem"
        Me.colORDEM.Name = "colORDEM"
        Me.colORDEM.Width = 60
        '
        'colCAMPO
        '
        Me.colCAMPO.HeaderText = "Campo"
        Me.colCAMPO.Name = "colCAMPO"
        Me.colCAMPO.Width = 180
        '
        'colVALOR
        '
        Me.colVALOR.HeaderText = "Valor"
        Me.colVALOR.Name = "colVALOR"
        Me.colVALOR.Width = 160
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(302, 288)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(388, 288)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(80, 20)
        Me.btnCANCELAR.TabIndex = 2
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmCONFIG_LAYOUT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 318)
        Me.Controls.Add(Me.dgvLAYOUT)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCONFIG_LAYOUT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layout de exportação"
        CType(Me.dgvLAYOUT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvLAYOUT As System.Windows.Forms.DataGridView
    Friend WithEvents colORDEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCAMPO As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colVALOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
