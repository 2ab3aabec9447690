<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACOMP_ACESSOS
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
        Me.components = New System.ComponentModel.Container()
        Me.chkNAO_LIBERADOS = New System.Windows.Forms.CheckBox()
        Me.lblEQUIPAMENTOS = New System.Windows.Forms.Label()
        Me.clbEQUIPAMENTOS = New System.Windows.Forms.CheckedListBox()
        Me.lblAMBIENTES = New System.Windows.Forms.Label()
        Me.clbAMBIENTES = New System.Windows.Forms.CheckedListBox()
        Me.lblREGISTROS = New System.Windows.Forms.Label()
        Me.numREGISTROS = New System.Windows.Forms.NumericUpDown()
        Me.btnATUALIZAR = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvACESSOS = New System.Windows.Forms.DataGridView()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.tmrACESSOS = New System.Windows.Forms.Timer(Me.components)
        CType(Me.numREGISTROS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvACESSOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkNAO_LIBERADOS
        '
        Me.chkNAO_LIBERADOS.AutoSize = True
        Me.chkNAO_LIBERADOS.Location = New System.Drawing.Point(12, 12)
        Me.chkNAO_LIBERADOS.Name = "chkNAO_LIBERADOS"
        Me.chkNAO_LIBERADOS.TabIndex = 0
        Me.chkNAO_LIBERADOS.Text = "Somente acessos não liberados"
        '
        'lblEQUIPAMENTOS
        '
        Me.lblEQUIPAMENTOS.AutoSize = True
        Me.lblEQUIPAMENTOS.Location = New System.Drawing.Point(12, 40)
        Me.lblEQUIPAMENTOS.Name = "lblEQUIPAMENTOS"
        Me.lblEQUIPAMENTOS.Text = "Equipamentos (nenhum: todos)"
        '
        'clbEQUIPAMENTOS
        '
        Me.clbEQUIPAMENTOS.CheckOnClick = True
        Me.clbEQUIPAMENTOS.Location = New System.Drawing.Point(12, 56)
        Me.clbEQUIPAMENTOS.Name = "clbEQUIPAMENTOS"
        Me.clbEQUIPAMENTOS.Size = New System.Drawing.Size(210, 154)
        Me.clbEQUIPAMENTOS.TabIndex = 1
        '
        'lblAMBIENTES
        '
        Me.lblAMBIENTES.AutoSize = True
        Me.lblAMBIENTES.Location = New System.Drawing.Point(12, 218)
        Me.lblAMBIENTES.Name = "lblAMBIENTES"
        Me.lblAMBIENTES.Text = "Ambientes (nenhum: todos)"
        '
        'clbAMBIENTES
        '
        Me.clbAMBIENTES.CheckOnClick = True
        Me.clbAMBIENTES.Location = New System.Drawing.Point(12, 234)
        Me.clbAMBIENTES.Name = "clbAMBIENTES"
        Me.clbAMBIENTES.Size = New System.Drawing.Size(210, 109)
        Me.clbAMBIENTES.TabIndex = 2
        '
        'lblREGISTROS
        '
        Me.lblREGISTROS.AutoSize = True
        Me.lblREGISTROS.Location = New System.Drawing.Point(12, 354)
        Me.lblREGISTROS.Name = "lblREGISTROS"
        Me.lblREGISTROS.Text = "Registros na grade"
        '
        'numREGISTROS
        '
        Me.numREGISTROS.Location = New System.Drawing.Point(140, 352)
        Me.numREGISTROS.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.numREGISTROS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numREGISTROS.Name = "numREGISTROS"
        Me.numREGISTROS.Size = New System.Drawing.Size(82, 20)
        Me.numREGISTROS.TabIndex = 3
        Me.numREGISTROS.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'btnATUALIZAR
        '
        Me.btnATUALIZAR.Location = New System.Drawing.Point(12, 384)
        Me.btnATUALIZAR.Name = "btnATUALIZAR"
        Me.btnATUALIZAR.Size = New System.Drawing.Size(210, 30)
        Me.btnATUALIZAR.TabIndex = 4
        Me.btnATUALIZAR.Text = "Aplicar filtros"
        '
        'dgvACESSOS
        '
        Me.dgvACESSOS.AllowUserToAddRows = False
        Me.dgvACESSOS.AllowUserToDeleteRows = False
        Me.dgvACESSOS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvACESSOS.Location = New System.Drawing.Point(234, 12)
        Me.dgvACESSOS.MultiSelect = False
        Me.dgvACESSOS.Name = "dgvACESSOS"
        Me.dgvACESSOS.ReadOnly = True
        Me.dgvACESSOS.RowHeadersVisible = False
        Me.dgvACESSOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvACESSOS.Size = New System.Drawing.Size(614, 402)
        Me.dgvACESSOS.TabIndex = 5
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Location = New System.Drawing.Point(748, 424)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(100, 30)
        Me.btnFECHAR.TabIndex = 6
        Me.btnFECHAR.Text = "Fechar"
        '
        'tmrACESSOS
        '
        Me.tmrACESSOS.Interval = 1000
        '
        'frmACOMP_ACESSOS
        '
        Me.ClientSize = New System.Drawing.Size(860, 466)
        Me.Controls.Add(Me.chkNAO_LIBERADOS)
        Me.Controls.Add(Me.lblEQUIPAMENTOS)
        Me.Controls.Add(Me.clbEQUIPAMENTOS)
        Me.Controls.Add(Me.lblAMBIENTES)
        Me.Controls.Add(Me.clbAMBIENTES)
        Me.Controls.Add(Me.lblREGISTROS)
        Me.Controls.Add(Me.numREGISTROS)
        Me.Controls.Add(Me.btnATUALIZAR)
        Me.Controls.Add(Me.dgvACESSOS)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Name = "frmACOMP_ACESSOS"
        Me.Text = "Acompanhamento de acessos"
        CType(Me.numREGISTROS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvACESSOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkNAO_LIBERADOS As System.Windows.Forms.CheckBox
    Friend WithEvents lblEQUIPAMENTOS As System.Windows.Forms.Label
    Friend WithEvents clbEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblAMBIENTES As System.Windows.Forms.Label
    Friend WithEvents clbAMBIENTES As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblREGISTROS As System.Windows.Forms.Label
    Friend WithEvents numREGISTROS As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnATUALIZAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvACESSOS As System.Windows.Forms.DataGridView
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents tmrACESSOS As System.Windows.Forms.Timer
End Class
