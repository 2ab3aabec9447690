' Declares the controls of a personnel access form: date, search, print, filter and layout
' controls, plus an empty table of people. The constructor builds the form through
' InitializeComponent, and Dispose releases the component container before the base form tears
' itself down. Each control is a WithEvents field, so Handles clauses in other parts of the
' partial class can attach to it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the non-visual components owned by the form, such as the tooltip. It is Nothing until
    ''' something is added, which is why Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' With Friend WithEvents, assigning a new control to one of these fields moves any
    ''' Handles-bound event handlers onto the new instance.
    ''' </summary>
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnDATA_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnDATA_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnPROCURAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents cboREG_SENTIDO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnDATA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents pnlIMPRIMIR As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnIMP_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkIMP_TODOS As System.Windows.Forms.CheckBox
    Friend WithEvents optREL_PRESENCA As System.Windows.Forms.RadioButton
    Friend WithEvents optLISTAGEM As System.Windows.Forms.RadioButton
    Friend WithEvents btnIMP_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents btnLIMPAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btnDESMARCAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnMARCAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnABRIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtEXEMPLO_LAYOUT As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnCONFIG As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents chkARQ_PESSOA As System.Windows.Forms.CheckBox
    Friend WithEvents cboFILTRO1 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO1 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO4 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO4 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO3 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO3 As System.Windows.Forms.Label
    Friend WithEvents cboFILTRO2 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO2 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cboFUNCAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkPRIMEIRO_ULTIMO As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents chkNEGADOS As System.Windows.Forms.CheckBox
    Friend WithEvents cboFILTRO5 As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblFILTRO5 As System.Windows.Forms.Label
    Friend WithEvents lnkCONSULTAR_IMAGENS As System.Windows.Forms.LinkLabel
    Friend WithEvents cboPERIFERICO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label28 As Label
    Friend WithEvents chkINCLUIR_DIAS_EM_BRANCO As CheckBox

    ''' <summary>
    ''' Created empty as an instance field initializer, so the table exists before the constructor
    ''' body and InitializeComponent run.
    ''' </summary>
    Private dtPESSOAS As DataTable = New DataTable()

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose call (disposing True), not during
        ' finalization. The Nothing test covers a form whose designer added no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form still releases its child controls and window handle
        ' when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub
End Class
