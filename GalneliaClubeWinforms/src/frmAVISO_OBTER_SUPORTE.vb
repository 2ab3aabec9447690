' Translates its text on load; on OK, opens support through SuporteUsuario if that option is
' checked, then saves "UsuarioObteveSuporte" as True and closes.
Imports Galnelia.Comum

Public Class frmAVISO_OBTER_SUPORTE

#Region "Procedimentos Privados"

    Private Sub AjustarTela()

        DLLSessao.TraduzTela(Me)

        lblFrase1.Text = DLLSessao.TraduzPalavra("Caro usuário") & ","

    End Sub

    Private Sub Concluir()

        If optAbrirPaginaSuporte.Checked Then
            Dim suporte As New SuporteUsuario(DLLSessao)
            suporte.ObterSuporte()
        End If

        ' Saved whichever option is selected, so the flag is set even when the support page is not
        ' opened.
        DLLSessao.SalvarConfig("UsuarioObteveSuporte", "True")

        Me.Close()

    End Sub

#End Region

#Region "Eventos"

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Concluir()

    End Sub

    Private Sub frmAVISO_OBTER_SUPORTE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AjustarTela()

    End Sub

    Private Sub options_Click(sender As Object, e As EventArgs) Handles optAbrirPaginaSuporte.Click, optTemInformacoesSuficientes.Click

        ' Clicking either option enables OK, so Concluir can only run after a choice has been
        ' clicked.
        btnOK.Enabled = True

    End Sub

#End Region

End Class
