Imports Galnelia.Comum
Imports Galnelia.ClubeWinforms

''' <summary>The main window's menus (issue 9); builds with frmPRINCIPAL (see the .vbproj).</summary>
Public Class PrincipalTests

    <Fact>
    Public Sub RestricaoDeMenuEscondeOItemSoDoUsuarioRestrito()
        Dim nome As String = Unico("usuario")
        Executa("insert into usuarios (nome) values ('" & nome & "')")
        Dim id As Integer = CInt(Valor("select id from usuarios where nome = '" & nome & "'"))
        Executa("insert into usuarios_restricoes_menus (usuario_id, menu) values (" & id & ", 'mnu2ESTADOCIVIL')")
        DLLSessao = NovaSessao()
        DLLSessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = id, .Nome = nome}

        Using frm As New frmPRINCIPAL
            frm.VerificaMenus()
            Assert.False(frm.mnu2ESTADOCIVIL.Available)
            Assert.True(frm.mnu2FERIADOS.Available)

            DLLSessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 1}
            frm.VerificaMenus()
            Assert.True(frm.mnu2ESTADOCIVIL.Available)
        End Using

        Executa("delete from usuarios_restricoes_menus where usuario_id = " & id)
        Executa("delete from usuarios where id = " & id)
    End Sub
End Class
