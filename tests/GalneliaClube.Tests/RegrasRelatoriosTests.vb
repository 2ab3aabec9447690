Imports Galnelia.Comum
Imports Galnelia.Clube
Imports Filtros = Galnelia.Tests.RelatoriosPessoasTests

''' <summary>The rules the reports rest on: the user's restrictions, the date ranges of the person filters, the switched-off people.</summary>
Public Class RegrasRelatoriosTests

    ''' <summary>
    ''' The reference day shared by all the Cenario tests.
    ''' </summary>
    Private Shared ReadOnly Dia As Date = Cenario.Dia

    <Fact>
    Public Sub RestricoesDoUsuarioLimitamOsRelatorios()
        Using d As New Cenario
            ' Each person differs from p in one thing, classification or company, so each report
            ' shows which restriction removes whom.
            Dim c1 = d.Classificacao(), c2 = d.Classificacao()
            Dim e1 = d.Equipamento(), e2 = d.Equipamento()
            Dim p = d.Pessoa("classificacao_id", c1), outraClasse = d.Pessoa("classificacao_id", c2)
            Dim outraEmpresa = d.Pessoa("classificacao_id", c1, "empresa_id", d.Novo("empresas", "nome", Unico("Empresa")))
            d.Acesso(p, e1, Dia, "08:00")
            d.Acesso(p, e2, Dia, "09:00")
            d.Acesso(outraClasse, e1, Dia, "10:00")
            d.Acesso(outraEmpresa, e1, Dia, "11:00")
            Dim conta = d.Conta(p, Dia, 10)
            d.Conta(outraClasse, Dia, 10)
            d.Conta(outraEmpresa, Dia, 10)
            ' The restricted session allows classification c1, company 1 and equipment e1 plus a
            ' fresh one; p's access on e2 is outside that.
            Dim r As New Relatorios(d.SessaoRestrita({c1}, {1}, {e1, d.Equipamento()}))

            ' Only p, through the e1 access, is left in the monitor.
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(r.dtAcompanhamentos(False, "", "", 0, 50), "nome"))
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(r.DtAcessosDiario(Dia).DT, "nome"))
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(r.PessoasListagemSimples(Filtros.Filtros()).dt, "nome"))
            ' Only p's account is listed, compared by id as text.
            Assert.Equal({CStr(conta)}, Cenario.Coluna(r.DtContasReceber(Dia, Dia).DT, "id"))
            ' A classification chosen in the filter replaces the user's list of classifications.
            Assert.Equal({d.Nome(outraClasse)}, Cenario.Coluna(r.DtAcessosDiario(Dia, ClassificacaoID:=c2).DT, "nome"))
        End Using
    End Sub

    <Fact>
    Public Sub CadastroDeNiveisBloqueadoAoUsuarioNaoGrava()
        Using d As New Cenario
            Dim s = d.SessaoRestrita(Nothing, Nothing, Nothing), desc = Unico("Nível")
            d.Liga("usuarios_restricoes_cadastros", "usuario_id, tela, acao", s.DadosUsuario.ID, CInt(RestricoesCadastros.TiposTelasCadastro.Clube_Nivel_de_Acesso), CInt(RestricoesCadastros.TiposAcao.Incluir))
            ' Registered before the insert, so a row is still removed at the end if one gets
            ' through.
            d.AoFim("delete from niveis where descricao = " & Cenario.L(desc))
            ' Call is needed to invoke a method straight on a New expression.
            Call New Niveis(s).IncluirNivelDeAcesso(New Niveis.stuNIVEL With {.Descricao = desc})
            ' A blocked Incluir writes nothing.
            Assert.Equal(0L, CLng(Valor("select count(*) from niveis where descricao = " & Cenario.L(desc))))
        End Using
    End Sub

    <Fact>
    Public Sub DatasDosFiltrosDePessoasValidadas()
        Using d As New Cenario
            Dim c = d.Classificacao()
            ' Its validity ends 10 days after Dia, inside the window set below; the other person's
            ' ends after 40 days, past it.
            Dim dentro = d.Pessoa("classificacao_id", c, "validade_data_ini", Dia, "validade_data_fim", Dia.AddDays(10))
            d.Pessoa("classificacao_id", c, "validade_data_ini", Dia, "validade_data_fim", Dia.AddDays(40))
            Dim r As New Relatorios(d.Sessao)
            Dim f = Filtros.Filtros(c)
            f.validade_ini = "01/03/2021"
            f.validade_fim = "31/03/2021"
            Assert.Equal({d.Nome(dentro)}, Cenario.Coluna(r.PessoasListagemSimples(f).dt, "nome"))

            ' The five person reports are run on the same filter, so each check below holds for
            ' all of them.
            Dim Resultados = Function(x As Relatorios.stuREL_PESSOAS) {r.PessoasListagemSimples(x).resultado, r.DtRelAniversariantes(x).resultado,
                                 r.PessoasFichaCadastral(x).resultado, r.DtRelTurmas(x).resultado, r.DtRelFichaInscricao(x).resultado}
            ' A window ending before it starts.
            f.validade_fim = "28/02/2021"
            Assert.All(Resultados(f), Sub(x) Assert.Equal(Relatorios.ResultadoListagemPessoas.ValidosIniMaiorFim, x))
            f = Filtros.Filtros()
            ' "31/02" is not a real day, so the start is invalid even though the end is.
            f.aniversario_ini = "31/02"
            f.aniversario_fim = "01/03"
            Assert.All(Resultados(f), Sub(x) Assert.Equal(Relatorios.ResultadoListagemPessoas.AniversarioIniInvalido, x))
            f = Filtros.Filtros()
            f.inclusao_inicio = "01/01/2021"
            ' A date with day and month 99 is rejected as an invalid end.
            f.inclusao_fim = "99/99/2021"
            Assert.All(Resultados(f), Sub(x) Assert.Equal(Relatorios.ResultadoListagemPessoas.InclusaoFimInvalido, x))
        End Using
    End Sub

    <Fact>
    Public Sub PessoasDesligadasSoAparecemQuandoPedidas()
        Using d As New Cenario
            Dim c = d.Classificacao(), e = d.Equipamento()
            ' Estado 3 is the state the situacao filter asks for below.
            Dim ativa = d.Pessoa("classificacao_id", c), desligada = d.Pessoa("classificacao_id", c, "estado", 3)
            For Each p In {ativa, desligada}
                d.Acesso(p, e, Dia, "08:00")
                ' An account five days in the past, so both people have overdue accounts.
                d.Conta(p, Today.AddDays(-5), 10)
            Next
            Dim r As New Relatorios(d.Sessao)
            ' Sorted, so the order in which a report returns its rows does not matter.
            Dim Nomes = Function(dt As DataTable) Cenario.Coluna(dt, "nome").OrderBy(Function(n) n)

            ' Without a situacao, the listing leaves out the person in state 3.
            Assert.Equal({d.Nome(ativa)}, Nomes(r.PessoasListagemSimples(Filtros.Filtros(c)).dt))
            Dim f = Filtros.Filtros(c)
            f.situacao = 3
            Assert.Equal({d.Nome(desligada)}, Nomes(r.PessoasListagemSimples(f).dt))
            ' The personal access report leaves her out too, even though both have an access that
            ' day.
            Assert.Equal({d.Nome(ativa)}, Nomes(r.DtAcessosPessoal(Dia, Dia, 0, CamposAdicionais:=True, ClassificacaoID:=c).DT))
            Dim atraso As New Relatorios.stuFILTRO_CONTA_RECEBER_ATRASO With {.Classificacao = c}
            Assert.Equal({d.Nome(ativa)}, Nomes(r.DtContasReceberEmAtraso(atraso)))
            atraso.PessoasDesligadas = True
            ' PessoasDesligadas brings her into the overdue report alongside the active person.
            Assert.Equal({d.Nome(ativa), d.Nome(desligada)}.OrderBy(Function(n) n), Nomes(r.DtContasReceberEmAtraso(atraso)))
        End Using
    End Sub

End Class
