Imports System.IO
Imports Galnelia.Comum
Imports Galnelia.ClubeWinforms

''' <summary>The maintenance screens of the main menu, each through its own code.</summary>
Public Class ManutencaoTests

    Private Shared Function ArquivoTemporario(ByVal ParamArray Linhas() As String) As String
        ' A GUID in "N" format gives each call its own file in the temp folder.
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".txt")
        ' Each argument becomes one line of the file; the callers delete it.
        File.WriteAllLines(arquivo, Linhas)
        Return arquivo
    End Function

    <Fact>
    Public Sub NivelComDoisItensSalvoELidoDeNovo()
        Using d As New Cenario
            DLLSessao = d.Sessao
            ' Two devices and a unique level description; the end actions delete the level's items
            ' and then the level.
            Dim e1 = d.Equipamento(), e2 = d.Equipamento(), desc = Unico("Nível")
            d.AoFim("delete from niveis where descricao = " & Cenario.L(desc))
            d.AoFim("delete from niveis_itens where nivel_id in (select id from niveis where descricao = " & Cenario.L(desc) & ")")

            Using frm As New frmNIVEL
                frm.Show()
                frm.btnNOVO.PerformClick()
                frm.txtDESCRICAO.Text = desc
                ' For the first item the hour combo is left as the screen set it, and the reading
                ' below expects hour 1.
                frm.cboEQUIPAMENTO.SelectedValue = e1
                frm.txtROTA_ORDEM.Text = "1"
                frm.btnINCLUIR_ITEM.PerformClick()
                frm.cboEQUIPAMENTO.SelectedValue = e2
                ' The second item gets device e2, hour 2 and route order 2.
                frm.cboHORARIO.SelectedValue = 2
                frm.txtROTA_ORDEM.Text = "2"
                frm.btnINCLUIR_ITEM.PerformClick()
                frm.btnSALVAR.PerformClick()
                Assert.Equal("Registro salvo", frm.lblMENSAGEM.Text)
            End Using

            Using frm As New frmNIVEL
                frm.Show()
                ' Selecting the saved level in the list loads its description and its items into
                ' the form.
                frm.lstNIVEIS.SelectedValue = CInt(Valor("select id from niveis where descricao = " & Cenario.L(desc)))
                Assert.Equal(desc, frm.txtDESCRICAO.Text)
                Dim itens = CType(frm.dgvITENS.DataSource, DataTable)
                ' The items come back in the order they were included, with the device, hour and
                ' route order given for each.
                Assert.Equal({e1.ToString, e2.ToString}, Cenario.Coluna(itens, "equipamento_id"))
                Assert.Equal({"1", "2"}, Cenario.Coluna(itens, "horario_id"))
                Assert.Equal({"1", "2"}, Cenario.Coluna(itens, "rota_ordem"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TipoDeProdutoRecusadoDuasVezes()
        Using d As New Cenario
            DLLSessao = d.Sessao
            Dim desc = Unico("Bebidas")
            d.AoFim("delete from produtos_tipos where descricao = " & Cenario.L(desc))

            Using frm As New frmTIPOS_PRODUTOS
                frm.Show()
                frm.btnNOVO.PerformClick()
                frm.txtDESCRICAO.Text = desc
                frm.btnSALVAR.PerformClick()
                ' The first save is accepted, and the new type becomes the one selected in the
                ' list.
                Assert.Equal(desc, frm.lstTIPOS.Text)

                frm.btnNOVO.PerformClick()
                frm.txtDESCRICAO.Text = desc
                ' Saving the same description again is refused as a duplicate.
                frm.btnSALVAR.PerformClick()
                Assert.Equal("Já existe um tipo de produto com esta descrição", frm.lblMENSAGEM.Text)
                ' A single space counts as no description and gets the blank-description message.
                frm.txtDESCRICAO.Text = " "
                frm.btnSALVAR.PerformClick()
                Assert.Equal("Informe a descrição", frm.lblMENSAGEM.Text)
            End Using
            ' Of the three saves, only the first wrote a row.
            Assert.Equal(1L, CLng(Valor("select count(*) from produtos_tipos where descricao = " & Cenario.L(desc))))
        End Using
    End Sub

    <Fact>
    Public Sub LimpezaDesligaQuemNaoVem()
        Using d As New Cenario
            DLLSessao = d.Sessao
            ' Both settings the cleanup screen writes are deleted at the end.
            d.AoFim("delete from configs where nome in ('CfgLimpezaDesligarPessoasDias', 'DesligarPessoasEmDebitoDias')")
            ' A person just created, with no access recorded by this test, is expected to be
            ' switched off.
            Dim p = d.Pessoa()

            Using frm As New frmOPCOES_LIMPEZA
                frm.Show()
                frm.txtDIAS.Text = "30"
                frm.txtDIAS_DEBITO.Text = "0"
                frm.btnEXECUTAR.PerformClick()
                Assert.Equal("Limpeza concluída com êxito", frm.lblMENSAGEM.Text)
            End Using
            ' After a 30-day cleanup the new person is in state 3, and the 30 days are stored in
            ' CfgLimpezaDesligarPessoasDias.
            Assert.Equal("3", Valor("select estado from pessoas where id = " & p).ToString)
            Assert.Equal("30", Valor("select valor from configs where nome = 'CfgLimpezaDesligarPessoasDias'"))
        End Using
    End Sub

    <Fact>
    Public Sub BackupGravaOArquivo()
        ' A backup needs only a session, not a Cenario's rows.
        DLLSessao = NovaSessao()
        ' The path is unique in the temp folder and is deleted in Finally, even when an assertion
        ' fails.
        Dim arquivo As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".backup")
        Try
            Using frm As New frmBACKUP
                frm.Show()
                frm.txtARQUIVO.Text = arquivo
                frm.btnEXECUTAR.PerformClick()
                Assert.Equal("Backup gerado com êxito", frm.lblMENSAGEM.Text)
            End Using
            ' pg_dump's custom format starts with PGDMP.
            Assert.Equal("PGDMP", Text.Encoding.ASCII.GetString(File.ReadAllBytes(arquivo), 0, 5))
        Finally
            File.Delete(arquivo)
        End Try
    End Sub

    <Fact>
    Public Sub PessoasImportadasDoArquivo()
        Using d As New Cenario
            DLLSessao = d.Sessao
            ' The four names are unique, so the file touches only this test's classification,
            ' company and numbers.
            Dim classif = Unico("Sócio"), empresa = Unico("Empresa"), novo = Unico("N"), antigo = Unico("N")
            Dim classifID = d.Novo("classificacoes", "descricao", classif), empresaID = d.Novo("empresas", "nome", empresa)
            ' A person already holds the 'antigo' number; the query below allows only one row for
            ' it, renamed to Bia Antiga.
            Dim existente = d.Pessoa("n_identificador", antigo)
            d.AoFim("delete from pessoas where n_identificador = " & Cenario.L(novo))
            d.AoFim("delete from numeros_historico where pessoa_id in (select id from pessoas where n_identificador = " & Cenario.L(novo) & ")")
            d.AoFim("delete from classificacao_historico where pessoa_id in (select id from pessoas where n_identificador in (" & Cenario.L(novo) & ", " & Cenario.L(antigo) & "))")
            d.AoFim("delete from configs where nome = 'ImpPesArquivo'")
            ' The lines are number;name;classification;company, and the third names a
            ' classification that does not exist, which the message counts as the one refused
            ' line.
            Dim arquivo = ArquivoTemporario(novo & ";Ana Nova;" & classif & ";" & empresa, antigo & ";Bia Antiga;" & classif & ";" & empresa,
                                            Unico("N") & ";Sem classificação;" & Unico("Nenhuma") & ";" & empresa)
            Try
                Using frm As New frmIMPORTAR_PESSOAS
                    frm.Show()
                    frm.txtARQUIVO.Text = arquivo
                    frm.btnIMPORTAR.PerformClick()
                    Assert.Equal("Arquivo importado com êxito: 2 pessoas, 1 linhas recusadas (ver o log de erros)", frm.lblMENSAGEM.Text)
                End Using
            Finally
                File.Delete(arquivo)
            End Try

            ' Ordered by name, so the rows come back as Ana and then Bia.
            Dim lidos = Banco().RetornaTabela("select nome, classificacao_id, empresa_id from pessoas where n_identificador in (" & Cenario.L(novo) & ", " & Cenario.L(antigo) & ") order by nome")
            Assert.Equal({"Ana Nova", "Bia Antiga"}, Cenario.Coluna(lidos, "nome"))
            Assert.Equal({classifID.ToString, classifID.ToString}, Cenario.Coluna(lidos, "classificacao_id"))
            Assert.Equal({empresaID.ToString, empresaID.ToString}, Cenario.Coluna(lidos, "empresa_id"))
            ' The screen stores the imported file's path under ImpPesArquivo.
            Assert.Equal(arquivo, DLLSessao.LerConfig("ImpPesArquivo"))
        End Using
    End Sub

    <Fact>
    Public Sub BatidasDoArquivoViramAcessos()
        Using d As New Cenario
            DLLSessao = d.Sessao
            ' The code is the largest device id plus 700000; for example, a largest id of 42 gives
            ' "700042".
            Dim codigo = (CInt(Valor("select coalesce(max(id), 0) from equipamentos")) + 700000).ToString
            Dim e = d.Equipamento("codigo", codigo)
            ' The number is used without its spaces, exactly as it is written into the file.
            Dim n = Unico("N").Replace(" ", ""), p = d.Pessoa("n_identificador", n)
            d.AoFim("delete from configs where nome = 'ImpRegRenomear'")
            ' The invariant culture keeps "/" as the separator in the file's dates, whatever the
            ' machine's culture.
            Dim dia = Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
            ' The entry line gives the code with a leading zero and must still match the device;
            ' the third line is outside the layout and is left out of the count of 2.
            Dim arquivo = ArquivoTemporario(n & ";" & dia & ";08:00:00;entrada;0" & codigo, n & ";" & dia & ";17:30:00;saida;" & codigo, "linha fora do layout")

            Using frm As New frmRECEBER_ARQUIVO
                frm.Show()
                frm.txtARQUIVO.Text = arquivo
                frm.chkRENOMEAR.Checked = True
                frm.btnRECEBER.PerformClick()
                Assert.Equal("Registros importados: 2", frm.lblMENSAGEM.Text)
            End Using
            ' With renaming ticked, the file gets an extra extension; Single requires exactly one
            ' such file, and the original name must be gone.
            File.Delete(Directory.GetFiles(Path.GetDirectoryName(arquivo), Path.GetFileName(arquivo) & ".*").Single())
            Assert.False(File.Exists(arquivo))

            Dim acessos = Banco().RetornaTabela("select hora, tipo_acesso from eventos_acessos where pessoa_id = " & p & " and equipamento_id = " & e & " order by hora")
            ' Hours are stored as seconds since midnight: 08:00 is 28800 and 17:30 is 63000.
            Assert.Equal({(8 * 3600).ToString, (17 * 3600 + 30 * 60).ToString}, Cenario.Coluna(acessos, "hora"))
            ' The words entrada and saida become the Entrada and Saida access types.
            Assert.Equal({CInt(TiposRegistroAcesso.Entrada).ToString, CInt(TiposRegistroAcesso.Saida).ToString}, Cenario.Coluna(acessos, "tipo_acesso"))
        End Using
    End Sub

    <Fact>
    Public Sub ContasGeradasDosServicosUmaVezNoMes()
        Using d As New Cenario
            DLLSessao = d.Sessao
            ' A service costing 80 is linked to the person, so generation owes one receivable of
            ' 80.
            Dim p = d.Pessoa(), s = d.Novo("servicos", "descricao, valor", Unico("Natação"), 80)
            d.Liga("pessoas_servicos", "pessoa_id, servico_id", p, s)
            d.AoFim("delete from contas_receber where pessoa_id = " & p)

            Using frm As New frmGERAR_CONTAS_RECEBER
                frm.Show()
                frm.btnGERAR.PerformClick()
                Assert.StartsWith("Geração de Contas a Receber concluída com êxito. Contas geradas: ", frm.lblMENSAGEM.Text)
                ' A second generation in the same month must not add another unpaid receivable of
                ' 80.
                frm.btnGERAR.PerformClick()
            End Using
            Assert.Equal(1L, CLng(Valor("select count(*) from contas_receber where pessoa_id = " & p & " and servico_id = " & s & " and valor = 80 and not quitado")))
        End Using
    End Sub
End Class
