<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPESSOA_BUSCA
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
        Me.txtBUSCA = New Galnelia.ControlsNet.secTEXT()
        Me.optNOME = New System.Windows.Forms.RadioButton()
        Me.optNUMERO = New System.Windows.Forms.RadioButton()
        Me.btnPROCURAR = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtBUSCA
        '
        Me.txtBUSCA.Location = New System.Drawing.Point(12, 12)
        Me.txtBUSCA.Name = "txtBUSCA"
        Me.txtBUSCA.Size = New System.Drawing.Size(260, 21)
        Me.txtBUSCA.TabIndex = 0
        '
        'optNOME
        '
        Me.optNOME.AutoSize = True
        Me.optNOME.Checked = True
        Me.optNOME.Location = New System.Drawing.Point(282, 14)
        Me.optNOME.Name = "optNOME"
        Me.optNOME.Size = New System.Drawing.Size(55, 17)
        Me.optNOME.TabIndex = 1
        Me.optNOME.TabStop = True
        Me.optNOME.Text = "Nome"
        Me.optNOME.UseVisualStyleBackColor = True
        '
        'optNUMERO
        '
        Me.optNUMERO.AutoSize = True
        Me.optNUMERO.Location = New System.Drawing.Point(343, 14)
        Me.optNUMERO.Name = "optNUMERO"
        Me.optNUMERO.Size = New System.Drawing.Size(66, 17)
        Me.optNUMERO.TabIndex = 2
        Me.optNUMERO.Text = "Número"
        Me.optNUMERO.UseVisualStyleBackColor = True
        '
        'btnPROCURAR
        '
        Me.btnPROCURAR.Location = New System.Drawing.Point(418, 12)
        Me.btnPROCURAR.Name = "btnPROCURAR"
        Me.btnPROCURAR.Size = New System.Drawing.Size(80, 20)
        Me.btnPROCURAR.TabIndex = 3
        Me.btnPROCURAR.Text = "Procurar"
        Me.btnPROCURAR.UseVisualStyleBackColor = True
        '
        'dgvGRADE
        '
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.Location = New System.Drawing.Point(12, 42)
        Me.dgvGRADE.MultiSelect = False
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        Me.dgvGRADE.RowHeadersVisible = False
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(486, 270)
        Me.dgvGRADE.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(332, 322)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "Selecionar"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCANCELAR.Location = New System.Drawing.Point(418, 322)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(80, 20)
        Me.btnCANCELAR.TabIndex = 6
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmPESSOA_BUSCA
        '
        Me.AcceptButton = Me.btnPROCURAR
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(510, 352)
        Me.Controls.Add(Me.txtBUSCA)
        Me.Controls.Add(Me.optNOME)
        Me.Controls.Add(Me.optNUMERO)
        Me.Controls.Add(Me.btnPROCURAR)
        Me.Controls.Add(Me.dgvGRADE)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimizeBox = False
        Me.Name = "frmPESSOA_BUSCA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Procurar Pessoa"
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBUSCA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents optNOME As System.Windows.Forms.RadioButton
    Friend WithEvents optNUMERO As System.Windows.Forms.RadioButton
    Friend WithEvents btnPROCURAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
