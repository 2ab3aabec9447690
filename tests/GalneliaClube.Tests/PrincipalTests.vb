Imports Galnelia.Comum
Imports Galnelia.ClubeWinforms

''' <summary>The main window's menus.</summary>
Public Class PrincipalTests

    <Fact>
    Public Sub RestricaoDeMenuEscondeOItemSoDoUsuarioRestrito()
        ' The Cenario is disposed at the end of the block.
        Using d As New Cenario
            ' frmPRINCIPAL is created after DLLSessao is set, so the menus it checks are those of
            ' this restricted user.
            DLLSessao = d.SessaoRestrita(Nothing, Nothing, Nothing)
            ' Each row names a menu item by its control name.
            d.Liga("usuarios_restricoes_menus", "usuario_id, menu", DLLSessao.DadosUsuario.ID, "mnu2ESTADOCIVIL")
            d.Liga("usuarios_restricoes_menus", "usuario_id, menu", DLLSessao.DadosUsuario.ID, "mnu2FILTROS")
            ' With a filter name configured, mnu2FILTROS is hidden below by the restriction and
            ' not by a missing name.
            d.Config("Nome_Filtro1_Plural", "Setores")

            Using frm As New frmPRINCIPAL
                frm.VerificaMenus()
                ' The restricted item is hidden; an item not listed, mnu2FERIADOS, stays
                ' available.
                Assert.False(frm.mnu2ESTADOCIVIL.Available)
                Assert.True(frm.mnu2FERIADOS.Available)
                frm.ArrumaMenusFiltros()
                Assert.False(frm.mnu2FILTROS.Available)

                ' User 1 has no menu restrictions; a second VerificaMenus brings the item back, so
                ' it shows items as well as hiding them.
                DLLSessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 1}
                frm.VerificaMenus()
                Assert.True(frm.mnu2ESTADOCIVIL.Available)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Ligar Online starts ClubeNet_SOnline_Agente.exe 1 from the program's folder: the online server runs
    ''' on the database of the conexao_db.ini beside it. The process is killed at the end.
    ''' </summary>
    <Fact>
    Public Sub LigarOnlineIniciaOServidor()
        ' The same path is looked for in the process command lines at the end.
        Dim agente As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "ClubeNet_SOnline_Agente.exe")
        Dim ini As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "conexao_db.ini")
        ' Nothing when there is no ini, so the Finally block deletes the file instead of restoring
        ' it.
        Dim original As String = If(IO.File.Exists(ini), IO.File.ReadAllText(ini), Nothing)
        Using d As New Cenario
            DLLSessao = d.Sessao
            d.EnderecoOnline()
            ' ServidorOnline_Ativo is set back to False when the Cenario ends.
            d.AoFim("update configs set valor = 'False' where nome = 'ServidorOnline_Ativo'")
            ' Lines end in LF only, and the ini points the agent at this test database.
            IO.File.WriteAllText(ini, "[BANCO]" & vbLf & "Tipo=PostgreSQL" & vbLf & "Servidor=127.0.0.1" & vbLf & "Banco=" & NomeBanco & vbLf & "Usuario=clube" & vbLf & "Senha=clube" & vbLf)
            Try
                Using frm As New frmPRINCIPAL
                    ' The form is disposed right after the click; the agent keeps running as a
                    ' process of its own.
                    frm.mnu2ONLINE.PerformClick()
                End Using
                ' Polled every 500 ms for at most 60 seconds.
                Dim limite As Date = Now.AddSeconds(60)
                Do Until ServicoRodando(d.Sessao) OrElse Now > limite
                    Threading.Thread.Sleep(500)
                Loop
                ' Asserted once more, so running out of time fails the test.
                Assert.True(ServicoRodando(d.Sessao))
            Finally
                ' Runs even when the assert fails, so the ini beside the program is always put
                ' back.
                If original Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllText(ini, original)
                ' the agent runs under mono: it is known by its command line
                For Each processo In Diagnostics.Process.GetProcessesByName("mono-sgen")
                    ' On Linux, /proc/<pid>/cmdline holds the command line with NUL separators;
                    ' Contains finds the agent path anywhere in it.
                    Dim linha As String = "/proc/" & processo.Id & "/cmdline"
                    ' WaitForExit after Kill, so the process is gone before the Cenario is
                    ' disposed.
                    If IO.File.Exists(linha) AndAlso IO.File.ReadAllText(linha).Contains(agente) Then processo.Kill() : processo.WaitForExit()
                Next
            End Try
        End Using
    End Sub
End Class
