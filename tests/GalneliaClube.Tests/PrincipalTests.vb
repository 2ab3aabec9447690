Imports Galnelia.Comum
Imports Galnelia.ClubeWinforms

''' <summary>The main window's menus (issue 9).</summary>
Public Class PrincipalTests

    <Fact>
    Public Sub RestricaoDeMenuEscondeOItemSoDoUsuarioRestrito()
        Using d As New Cenario
            DLLSessao = d.SessaoRestrita(Nothing, Nothing, Nothing)
            d.Liga("usuarios_restricoes_menus", "usuario_id, menu", DLLSessao.DadosUsuario.ID, "mnu2ESTADOCIVIL")

            Using frm As New frmPRINCIPAL
                frm.VerificaMenus()
                Assert.False(frm.mnu2ESTADOCIVIL.Available)
                Assert.True(frm.mnu2FERIADOS.Available)

                DLLSessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 1}
                frm.VerificaMenus()
                Assert.True(frm.mnu2ESTADOCIVIL.Available)
            End Using
        End Using
    End Sub
End Class
