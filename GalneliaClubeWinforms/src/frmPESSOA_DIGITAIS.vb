' Declares the controls and working state of a partial Windows Forms form whose fields hold a
' person's ID, a worker thread, a capture-cancel flag, a list of scanner templates with a best
' one, and a selected biometry type. The constructor builds the controls, and Dispose releases the
' component container before the base form.
Imports Galnelia.ControlsNet
Imports Galnelia.Comum.ScannersDigitais

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for designer components; Dispose releases it when it is not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents prbPROC As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPROC_AVISO As System.Windows.Forms.Label
    Friend WithEvents txtQUALIDADE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SecBOTAO1 As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lnkVER_DATAS_ENVIOS As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlDATAS_ENVIOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnDATAS_ENVIOS_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvDATAS_ENVIOS As System.Windows.Forms.DataGridView
    Friend WithEvents pnlSELECIONAR_EQUIP As Galnelia.ControlsNet.secPANEL
    Friend WithEvents cmbSEL_EQUIP As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK_SEL_EQUIP As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents cmdFECHAR_SEL_EQUIP As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_BIOMETRIA As System.Windows.Forms.ComboBox
    Friend WithEvents lblTIPO_BIOMETRIA As System.Windows.Forms.Label
    Friend WithEvents cmbCAP_EQUIP As System.Windows.Forms.ComboBox
    Friend WithEvents lblCAP_EQUIP As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnCAP_CANCELAR As Galnelia.ControlsNet.secBOTAO

    ' Campos
    Private PessoaID As Integer
    Private PessoaNIdentificador As String
    Private t As System.Threading.Thread
    ''' <summary>
    ''' Starts False, so no capture counts as cancelled until code sets it.
    ''' </summary>
    Private cancelouCaptura As Boolean = False
    Private telaCarregada As Boolean = False
    Private lstTEMPLATES As New List(Of TemplateScanner)
    Private melhor_template As TemplateScanner
    Private quantidade_digitais As Integer
    Private tipos_scanner() As Short
    ''' <summary>
    ''' Starts as -1 cast to TiposBiometrias instead of the enum default of zero.
    ''' </summary>
    Private tipo_biometria_selecionada As TiposBiometrias = CType(-1, TiposBiometrias)
    Private tmp_antes As Byte() = Nothing
    Private imagens_antes As New List(Of Image)
    Private comunicando As Boolean

    ''' <summary>
    ''' InitializeComponent runs first, so every WithEvents control above exists once New returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if components.Dispose throws.
        Try
            ' When disposing is False, only the base form is disposed and components is left
            ' alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
