<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONSUMO_OPCOES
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
        Me.chkLOCALIZAR_COM_DIGITAL = New System.Windows.Forms.CheckBox()
        Me.chkPERGUNTAR_FORMA_PAGTO = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboFORMA_PAGTO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.chkIMPRIMIR_TICKET = New System.Windows.Forms.CheckBox()
        Me.btnOK = New Galnelia.ControlsNet.secBOTAO()
        Me.btnCANCELAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SuspendLayout()
        '
        'chkLOCALIZAR_COM_DIGITAL
        '
        Me.chkLOCALIZAR_COM_DIGITAL.AutoSize = True
        Me.chkLOCALIZAR_COM_DIGITAL.Location = New System.Drawing.Point(12, 15)
        Me.chkLOCALIZAR_COM_DIGITAL.Name = "chkLOCALIZAR_COM_DIGITAL"
        Me.chkLOCALIZAR_COM_DIGITAL.TabIndex = 0
        Me.chkLOCALIZAR_COM_DIGITAL.Text = "Localizar pessoa pela digital"
        Me.chkLOCALIZAR_COM_DIGITAL.UseVisualStyleBackColor = True
        '
        'chkPERGUNTAR_FORMA_PAGTO
        '
        Me.chkPERGUNTAR_FORMA_PAGTO.AutoSize = True
        Me.chkPERGUNTAR_FORMA_PAGTO.Location = New System.Drawing.Point(12, 40)
        Me.chkPERGUNTAR_FORMA_PAGTO.Name = "chkPERGUNTAR_FORMA_PAGTO"
        Me.chkPERGUNTAR_FORMA_PAGTO.TabIndex = 1
        Me.chkPERGUNTAR_FORMA_PAGTO.Text = "Perguntar se a venda é à vista ou a prazo"
        Me.chkPERGUNTAR_FORMA_PAGTO.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Forma de pagamento padrão"
        '
        'cboFORMA_PAGTO
        '
        Me.cboFORMA_PAGTO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFORMA_PAGTO.FormattingEnabled = True
        Me.cboFORMA_PAGTO.Items.AddRange(New Object() {"À vista", "A prazo"})
        Me.cboFORMA_PAGTO.Location = New System.Drawing.Point(210, 65)
        Me.cboFORMA_PAGTO.Name = "cboFORMA_PAGTO"
        Me.cboFORMA_PAGTO.Size = New System.Drawing.Size(110, 21)
        Me.cboFORMA_PAGTO.TabIndex = 3
        '
        'chkIMPRIMIR_TICKET
        '
        Me.chkIMPRIMIR_TICKET.AutoSize = True
        Me.chkIMPRIMIR_TICKET.Location = New System.Drawing.Point(12, 95)
        Me.chkIMPRIMIR_TICKET.Name = "chkIMPRIMIR_TICKET"
        Me.chkIMPRIMIR_TICKET.TabIndex = 4
        Me.chkIMPRIMIR_TICKET.Text = "Imprimir ticket ao fechar a venda"
        Me.chkIMPRIMIR_TICKET.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(154, 125)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 20)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCANCELAR.Location = New System.Drawing.Point(240, 125)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(80, 20)
        Me.btnCANCELAR.TabIndex = 6
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'frmCONSUMO_OPCOES
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CancelButton = Me.btnCANCELAR
        Me.ClientSize = New System.Drawing.Size(332, 157)
        Me.Controls.Add(Me.chkLOCALIZAR_COM_DIGITAL)
        Me.Controls.Add(Me.chkPERGUNTAR_FORMA_PAGTO)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboFORMA_PAGTO)
        Me.Controls.Add(Me.chkIMPRIMIR_TICKET)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCONSUMO_OPCOES"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Opções da frente de caixa"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkLOCALIZAR_COM_DIGITAL As System.Windows.Forms.CheckBox
    Friend WithEvents chkPERGUNTAR_FORMA_PAGTO As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboFORMA_PAGTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkIMPRIMIR_TICKET As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
End Class
