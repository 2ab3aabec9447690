''' <summary>
''' A notice of the main window at start: a title, one message and Fechar. Each notice names its
''' title and its message; the notices with a count compose it with InformaQuantidade.
''' </summary>
Public Class frmAVISO

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal Titulo As String, Optional ByVal Mensagem As String = "")
        Me.New()
        Me.Name = Me.GetType.Name
        Me.Text = Titulo
        lblMENSAGEM.Text = Mensagem
    End Sub

    ''' <summary>The translated text, its "{0}" replaced by the days, then ": " and the count.</summary>
    Protected Sub InformaQuantidade(ByVal Texto As String, ByVal Dias As Integer, ByVal Quantidade As Integer)
        lblMENSAGEM.Text = DLLSessao.TraduzPalavra(Texto, False, False).Replace("{0}", Dias.ToString) & ": " & Quantidade.ToString
    End Sub

    Private Sub frmAVISO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
