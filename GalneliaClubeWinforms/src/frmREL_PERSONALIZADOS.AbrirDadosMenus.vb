Partial Class frmREL_PERSONALIZADOS

    ''' <summary>Opens frmREL_PERSONALIZADOS_DADOS on the report (0: a new one).</summary>
    Private Sub AbrirDados(ByVal ID As Integer)
        Dim dados As New frmREL_PERSONALIZADOS_DADOS
        dados.InformarDados(ID)
        Abre_Form(dados)
    End Sub

    ''' <summary>Rebuilds the custom-report items of the main window's menu.</summary>
    Private Sub AtualizarMenus()
        My.Forms.frmPRINCIPAL.AjustarMenusRelatoriosPersonalizados()
    End Sub
End Class
