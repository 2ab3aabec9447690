' Joins the build with frmPRINCIPAL, whose AjustarMenusRelatoriosPersonalizados frmREL_PERSONALIZADOS_DADOS calls.
Partial Class frmREL_PERSONALIZADOS

    Private Sub AbrirDados(ByVal ID As Integer)
        Dim dados As New frmREL_PERSONALIZADOS_DADOS
        dados.InformarDados(ID)
        Abre_Form(dados)
    End Sub

    Private Sub AtualizarMenus()
        My.Forms.frmPRINCIPAL.AjustarMenusRelatoriosPersonalizados()
    End Sub
End Class
