''' <summary>
''' The images this program keeps of a person: the photos of the slots of fotos_cadastro
''' (Pessoas.AbreFoto). They carry no date or time, so the period and hours InformaFiltros is given
''' narrow nothing; the menu opens the screen empty, for a person picked with Procurar.
''' </summary>
Public Class frmREL_IMAGENS

    Private Sub frmREL_IMAGENS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Public Sub InformaFiltros(ByVal DataInicio As String, ByVal DataFim As String, ByVal Nome As String, ByVal PessoaID As Object,
                              ByVal HoraInicio As String, ByVal HoraFim As String)
        lblNOME.Text = Nome
        MostraImagens(CInt(PessoaID))
    End Sub

    Private Sub MostraImagens(ByVal PessoaID As Integer)
        Dim pessoas As New Comum.Pessoas(DLLSessao)

        pnlIMAGENS.Controls.Clear()
        For Each foto As DataRow In New Comum.Consultas(DLLSessao).RetornaTabela("select id, descricao from fotos_cadastro order by ordem").Rows
            Dim imagem As Image = pessoas.AbreFoto(PessoaID, CInt(foto("id")))
            If imagem IsNot Nothing Then
                Dim quadro As New GroupBox With {.Text = foto("descricao").ToString, .Size = New Size(180, 160)}
                quadro.Controls.Add(New PictureBox With {.Image = imagem, .Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom})
                pnlIMAGENS.Controls.Add(quadro)
            End If
        Next
        lblVAZIO.Visible = (pnlIMAGENS.Controls.Count = 0)
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Dim PessoaID As Integer = AbrePessoasProcura()
        If PessoaID = 0 Then Exit Sub

        lblNOME.Text = New Comum.Pessoas(DLLSessao).RetornaNome(PessoaID)
        MostraImagens(PessoaID)
    End Sub
End Class
