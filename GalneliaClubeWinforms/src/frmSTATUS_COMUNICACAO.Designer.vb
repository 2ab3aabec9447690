<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSTATUS_COMUNICACAO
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
        Me.lblSERVIDOR = New System.Windows.Forms.Label()
        Me.dgvEQUIPAMENTOS = New System.Windows.Forms.DataGridView()
        Me.btnATUALIZAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'lblSERVIDOR
        '
        Me.lblSERVIDOR.Location = New System.Drawing.Point(12, 9)
        Me.lblSERVIDOR.Name = "lblSERVIDOR"
        Me.lblSERVIDOR.Size = New System.Drawing.Size(616, 16)
        '
        'dgvEQUIPAMENTOS
        '
        Me.dgvEQUIPAMENTOS.AllowUserToAddRows = False
        Me.dgvEQUIPAMENTOS.AllowUserToDeleteRows = False
        Me.dgvEQUIPAMENTOS.ReadOnly = True
        Me.dgvEQUIPAMENTOS.RowHeadersVisible = False
        Me.dgvEQUIPAMENTOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEQUIPAMENTOS.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvEQUIPAMENTOS.Location = New System.Drawing.Point(12, 28)
        Me.dgvEQUIPAMENTOS.Name = "dgvEQUIPAMENTOS"
        Me.dgvEQUIPAMENTOS.Size = New System.Drawing.Size(616, 344)
        Me.dgvEQUIPAMENTOS.TabIndex = 1
        '
        'btnATUALIZAR
        '
        Me.btnATUALIZAR.UseVisualStyleBackColor = True
        Me.btnATUALIZAR.Location = New System.Drawing.Point(456, 380)
        Me.btnATUALIZAR.Name = "btnATUALIZAR"
        Me.btnATUALIZAR.Size = New System.Drawing.Size(84, 20)
        Me.btnATUALIZAR.TabIndex = 2
        Me.btnATUALIZAR.Text = "Atualizar"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.UseVisualStyleBackColor = True
        Me.btnFECHAR.Location = New System.Drawing.Point(544, 380)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 3
        Me.btnFECHAR.Text = "Fechar"
        '
        'frmSTATUS_COMUNICACAO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 412)
        Me.Controls.Add(Me.lblSERVIDOR)
        Me.Controls.Add(Me.dgvEQUIPAMENTOS)
        Me.Controls.Add(Me.btnATUALIZAR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSTATUS_COMUNICACAO"
        Me.Text = "Status da Comunicação"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSERVIDOR As System.Windows.Forms.Label
    Friend WithEvents dgvEQUIPAMENTOS As System.Windows.Forms.DataGridView
    Friend WithEvents btnATUALIZAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
End Class
