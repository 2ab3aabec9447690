' Declares part of a designer-generated partial form: WithEvents labels and input controls, plus
' the public and private fields that hold the form's state.
Imports Galnelia.Clube
Imports Galnelia.Clube.ClubeData
Imports Galnelia.Comum

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer

    Friend WithEvents Label57 As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls' events.
    ''' </summary>
    Friend WithEvents txtN_CONTA_CORRENTE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtAGENCIA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents cboBANCO As Galnelia.ControlsNet.secCOMBOBOX

    ''' <summary>
    ''' Public, so other code can set it on the form; as an Integer it holds 0 until assigned.
    ''' </summary>
    Public xID_PESSOA As Integer

    ''' <summary>
    ''' Declared without bounds, so this and mudouFoto stay Nothing until ReDim sizes them.
    ''' </summary>
    Private arrFOTOS() As Drawing.Image
    Private PermiteLetrasNIdentificador As Boolean
    Private xClassifID As Int32
    Private estado_antigo As TipoEstadoPessoa
    Private mudouFoto() As Boolean
    Private NENHUM_HORARIO As String
    ''' <summary>
    ''' DataTable and String fields are Nothing until assigned.
    ''' </summary>
    Private dtOUTROS_NIVEIS As DataTable
    Private veiculos As String
    Private dtTURMAS As DataTable
    Private incluindo_dependente As Boolean
    Private eh_dependente As Boolean
    Private restri_alt As Boolean
    Private clicou_concluir As Boolean

End Class
