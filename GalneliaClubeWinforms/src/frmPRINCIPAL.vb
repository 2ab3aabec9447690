' Declares the fields of the application's main window: a panel of flat buttons, a menu strip with
' nested menu items, labels, a logo and a few private state values. Every control field is Friend
' WithEvents, so methods with Handles clauses on them attach automatically when the field is
' assigned. The constructor runs InitializeComponent before anything else. Dispose releases the
' designer's component container before handing off to the base form.
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports Galnelia.ClubeWinforms.winclubser
Imports System.ServiceModel
Imports Galnelia.Comum.AppServico

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend scope lets other code in the same assembly reach these controls directly. WithEvents
    ''' means that reassigning a field detaches its handlers from the old control and attaches them
    ''' to the new one.
    ''' </summary>
    Friend WithEvents pnlBOTOES As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents mnu1CADASTRO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2EMPRESA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu1MOVIMENTACOES As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu1MANUTENCAO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu1RELATORIO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2PESSOA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2CLASSIFICACAO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu2ESTADOCIVIL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu2USUARIOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2EQUIPAMENTOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu2NUMESP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2PERGUNTAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2TIPOFOTO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3CADUSU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3MENUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3LOG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2ACESSOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu2HISTORICO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2LIBEXTRAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3ACESSOPESSOAL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3ACESSODIARIO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3ACESSOEQUIP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3RESUMOACESSO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2RELPESSOAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblGALNELIA As System.Windows.Forms.Label
    Friend WithEvents ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents imgLOGO As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdPESSOAS As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents cmdHORARIOS As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents cmdCONTAS_RECEBER As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents cmdACESSO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents cmdTROCA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents cmdFECHAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mnu2FERIADOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3CONTROLES_DE_ACESSO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu4CADEQUIP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu4AGENDA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3CAMERAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3EQUIP_ESP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2MOV_ACESSO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2ARQUIVO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2ONLINE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2ENVIARRECEBER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3BOLETOS_RETORNOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnvioDeEmailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2REL_PERSONALIZADOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3REL_PERSONALIZADOS_CADASTRO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu2OBTER_SUPORTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu3LIBERACOES As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' A class-level Dim is private to the form, and this flag stays False until some code sets it.
    ''' </summary>
    Dim personalizado As Boolean

    ''' <summary>
    ''' The timer is created disabled with a 3000 ms interval, so it raises no Tick until Enabled is
    ''' set to True or Start is called. Once running, it fires about every three seconds until it is
    ''' stopped. WithEvents lets a method declared with Handles tmrMSG.Tick respond to it.
    ''' </summary>
    WithEvents tmrMSG As New Timer With {.Enabled = False, .Interval = 3000}
    ''' <summary>
    ''' The field starts as String.Empty rather than Nothing, so string calls on it before any
    ''' assignment do not throw a null reference.
    ''' </summary>
    Dim caminho_atualizacao As String = String.Empty

    ''' <summary>
    ''' InitializeComponent has to be the first step, because the WithEvents control fields are only
    ''' declared here and stay Nothing until assigned; code touching them earlier would throw.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The managed container is released only on an explicit Dispose call, when disposing is
        ' True, and not during finalization. The Nothing check avoids a null reference if the
        ' container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case and after the components, so the form's own handle and
        ' child controls are released last.
        MyBase.Dispose(disposing)
    End Sub

End Class
