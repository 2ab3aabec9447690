''' <summary>
''' Shows one stored message by its ID, with the name tied to that message in the label and the
''' popup text in the box; the form's text is translated when it loads, and the close button shuts
''' it.
''' </summary>
Public Class frmACOMP_ACESSOS_AVISO

    Private Sub btnFECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmACOMP_ACESSOS_AVISO_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        System.GC.Collect()
    End Sub

    Sub ExibirAviso(IDMensagem As Integer)
        Dim objMENSAGEM As New Galnelia.Comum.MensagensEspecificas(DLLSessao)
        Dim m_Mensagem As New Galnelia.Comum.MensagensEspecificas.stuMensagemEspecifica
        ' If no message matches the ID, both controls keep their current text.
        If objMENSAGEM.LocalizarMensagem(IDMensagem, m_Mensagem) Then

            Dim objPessoa As New Galnelia.Clube.Pessoas(DLLSessao)

            ' The name comes from the message's PessoaID.
            lblORIGEM.Text = objPessoa.RetornaNome(m_Mensagem.PessoaID)
            txtAVISO.Text = m_Mensagem.MensagemPopup
        End If
    End Sub

    Private Sub frmACOMP_ACESSOS_AVISO_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub
End Class
