' Partial form declaration holding the constructor, the disposal logic and the fields: a panel
' with a combo box and two buttons for picking a biometric type, an items table, a person id,
' configuration values and a timer.
Imports Galnelia.Clube

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCONSUMO_PRINCIPAL
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on an explicit dispose, not when called with disposing
            ' false.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlTIPOS_BIOMETRIAS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_BIOMETRIA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnTIPO_BIOMETRIA_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btnTIPO_BIOMETRIA_OK As Galnelia.ControlsNet.secBOTAO

#Region "DATATABLES"
    Dim dtITENS As DataTable

#End Region

#Region "VARIAVEIS"

    ''' <summary>
    ''' Holds 0 until assigned.
    ''' </summary>
    Dim PessoaID As Integer
    Dim Configs As ConfigConsumo.stuConfigs

#End Region

    ''' <summary>
    ''' Starts disabled; once enabled it raises Tick every 3000 ms.
    ''' </summary>
    Private WithEvents tmrMSG As New System.Windows.Forms.Timer With {.Enabled = False, .Interval = 3000}

End Class
