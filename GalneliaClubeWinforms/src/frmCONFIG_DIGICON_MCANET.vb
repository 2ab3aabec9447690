' Holds the state for a Windows Forms configuration form: the controls, two objects built from
' DLLSessao, and flags, collections and indexes. Field initializers run when the form object is
' created, before the constructor body, so both objects exist before InitializeComponent.
Imports Galnelia.Comum
Imports Galnelia.Comum.DigiconMcaNet
Imports Galnelia.Comum.Equipamentos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCONFIG_DIGICON_MCANET
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls and moves those
    ''' handlers when the field is reassigned.
    ''' </summary>
    Friend WithEvents btnCANCELAR_TEMPO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents pnlENTRADA_DIGITAIS As System.Windows.Forms.Panel
    Friend WithEvents pnlESTADO_PADRAO As System.Windows.Forms.Panel
    Friend WithEvents txtSAIDAS As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_VERIFICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblAVISO As Label

    Private _digicon As New DigiconMcaNet(DLLSessao)
    Private _configuracoesEquipamento As DadosConfiguracoes
    Private _comunicacaoOffline As New Galnelia.Clube.ComunicacaoOffline(DLLSessao)
    Private _dadosEquipamento As stuEQUIPAMENTO
    Private _alterouDados As Boolean
    ''' <summary>
    ''' Boolean fields already default to False, so these explicit values match the unset flags.
    ''' </summary>
    Private _trocandoAcionamento As Boolean = False
    Private _trocandoEntradaDigital As Boolean
    Private _cancelou As Boolean = False
    ''' <summary>
    ''' Created empty here so it is never Nothing.
    ''' </summary>
    Private _estadoPadraoSaidasDigitais As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
    Private _listaEntradasDigital As List(Of DigiconMcaNet.EntradaDigital) = New List(Of DigiconMcaNet.EntradaDigital)

    Private _tabelaAcionamentos As DataTable
    Private _indiceAcionamento As Integer
    Private _indiceTempo As Integer
    Private _indiceEntrada As Integer
    Private _indiceInicial As Integer
    Private _indiceFinal As Integer
    Private _indiceEquipamentoFor As Integer

    ''' <summary>
    ''' The declared controls stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
