Imports Galnelia.Comum
Imports Galnelia.Clube

''' <summary>Access levels, product types, point-of-sale settings, the clean-up of the base and the import from another base (GalneliaClube).</summary>
Public Class CadastrosClubeTests

    Private Shared Function Nivel(ByVal Descricao As String) As Niveis.stuNIVEL
        ' Every level built here uses a route with a maximum time of 0 and no route closing; only
        ' the description varies.
        Return New Niveis.stuNIVEL With {.Descricao = Descricao, .UsarRota = True, .TempoMaximo = 0, .FechamentoRota = 0}
    End Function

    <Fact>
    Public Sub IncluirNivelDeAcesso()
        Using d As New Cenario
            ' Unico gives a description that no other level has, and AoFim removes the level when
            ' the scene ends.
            Dim n As New Niveis(d.Sessao), desc = Unico("Nível")
            d.AoFim("delete from niveis where descricao = " & Cenario.L(desc))
            ' The description is padded with spaces and then found by its bare form, so the spaces
            ' are trimmed when saving.
            Assert.Equal(Niveis.ResultadoGravacaoNivelDeAcesso.OK, n.IncluirNivelDeAcesso(Nivel("  " & desc & " ")))
            Dim lido As New Niveis.stuNIVEL
            Assert.True(n.LocalizarNivel(desc, lido))
            ' A maximum time of 0 comes back as Integer.MinValue while route closing 0 stays 0,
            ' and the record carries 1 as the creating user's id.
            Assert.Equal({CObj(n.RetornaID(desc)), True, Integer.MinValue, 0, 1}, {CObj(lido.ID), lido.UsarRota, lido.TempoMaximo, lido.FechamentoRota, lido.ControleReg.CriacaoIDUsuario})
            ' The same description again is refused, as are a blank one and one holding ';'.
            Assert.Equal(Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoJaExistente, n.IncluirNivelDeAcesso(Nivel(desc)))
            Assert.Equal(Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoVazio, n.IncluirNivelDeAcesso(Nivel(" ")))
            Assert.Equal(Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoCaracsInvalidos, n.IncluirNivelDeAcesso(Nivel("a;b")))
        End Using
    End Sub

    <Fact>
    Public Sub AlterarNivelDeAcesso()
        Using d As New Cenario
            Dim n As New Niveis(d.Sessao)
            Dim id = d.Novo("niveis", "descricao", Unico("Nível")), outro = d.Novo("niveis", "descricao", Unico("Nível"))
            Dim dados = Nivel(Unico("Nível"))
            ' TempoMaximo 30 makes the change visible on reading back, unlike 0, which reads back
            ' as Integer.MinValue.
            dados.TempoMaximo = 30
            Assert.Equal(Niveis.ResultadoGravacaoNivelDeAcesso.OK, n.AlterarNivelDeAcesso(id, dados))
            Dim lido As New Niveis.stuNIVEL
            Assert.True(n.LocalizarNivel(id, lido))
            Assert.Equal({CObj(dados.Descricao), 30}, {CObj(lido.Descricao), lido.TempoMaximo})
            Assert.Equal(dados.Descricao, n.RetornaDescricao(id))
            ' Giving outro the description that id now holds is refused as a duplicate.
            Assert.Equal(Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoJaExistente, n.AlterarNivelDeAcesso(outro, dados))
            ' max(id) + 1 is an id that no level has yet, so the change finds no record.
            Assert.Equal(Niveis.ResultadoGravacaoNivelDeAcesso.RegistroNaoEncontrado, n.AlterarNivelDeAcesso(CInt(Valor("select max(id) + 1 from niveis")), Nivel(Unico("N"))))
        End Using
    End Sub

    <Fact>
    Public Sub ExcluirNivelDeAcesso()
        Using d As New Cenario
            Dim n As New Niveis(d.Sessao)
            Dim id = d.Novo("niveis", "descricao", Unico("Nível"))
            d.Novo("niveis_itens", "nivel_id, equipamento_id", id, d.Equipamento())
            Dim p = d.Pessoa("nivel_id", id)
            ' A person whose nivel_id points to the level blocks the exclusion.
            Assert.Equal(Niveis.ResultadoExclusaoNivelDeAcesso.RegistrosEmPessoas, n.ExcluirNivelDeAcesso(id))
            Executa("update pessoas set nivel_id = 1 where id = " & p)
            ' Moving the person to level 1 is not enough: a link in pessoas_niveis blocks the
            ' exclusion as well.
            d.Liga("pessoas_niveis", "pessoa_id, nivel_id", p, id)
            Assert.Equal(Niveis.ResultadoExclusaoNivelDeAcesso.RegistrosEmPessoas, n.ExcluirNivelDeAcesso(id))
            Executa("delete from pessoas_niveis where nivel_id = " & id)
            ' With no person left, the exclusion succeeds and also removes the level's rows in
            ' niveis_itens; a second try finds nothing to remove.
            Assert.Equal(Niveis.ResultadoExclusaoNivelDeAcesso.OK, n.ExcluirNivelDeAcesso(id))
            Assert.Equal(0L, CLng(Valor("select count(*) from niveis_itens where nivel_id = " & id)))
            Assert.Equal(Niveis.ResultadoExclusaoNivelDeAcesso.RegistroNaoEncontrado, n.ExcluirNivelDeAcesso(id))
        End Using
    End Sub

    <Fact>
    Public Sub TipoDeProdutoGravadoSemOsEspacos()
        Using d As New Cenario
            Dim desc = Unico("Bebidas")
            d.AoFim("delete from produtos_tipos where descricao = " & Cenario.L(desc))
            ' The description goes in with two trailing spaces; the count on the bare description
            ' finds exactly one row.
            Assert.Equal(TiposProdutos.ResultadoGravacaoTipoProduto.OK, New TiposProdutos(d.Sessao).IncluirTipoProduto(New TiposProdutos.stuTIPO_PRODUTO With {.Descricao = desc & "  "}))
            Assert.Equal(1L, CLng(Valor("select count(*) from produtos_tipos where descricao = " & Cenario.L(desc))))
        End Using
    End Sub

    <Fact>
    Public Sub AlterarTipoDeProduto()
        Using d As New Cenario
            Dim t As New TiposProdutos(d.Sessao)
            Dim id = d.Novo("produtos_tipos", "descricao", Unico("Tipo")), outro = d.Novo("produtos_tipos", "descricao", Unico("Tipo"))
            ' The unique text is longer than 50 characters, and the stored description is its
            ' first 50.
            Dim longa = Unico("Descrição longa demais para o campo, que guarda cinquenta")
            Assert.Equal(TiposProdutos.ResultadoGravacaoTipoProduto.OK, t.AlterarTipoProduto(id, New TiposProdutos.stuTIPO_PRODUTO With {.Descricao = longa}))
            Assert.Equal(longa.Substring(0, 50), Valor("select descricao from produtos_tipos where id = " & id))
            ' The duplicate check compares against the stored 50-character text.
            Assert.Equal(TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoJaExiste, t.AlterarTipoProduto(outro, New TiposProdutos.stuTIPO_PRODUTO With {.Descricao = longa.Substring(0, 50)}))
            Assert.Equal(TiposProdutos.ResultadoGravacaoTipoProduto.RegistroNaoEncontrado, t.AlterarTipoProduto(CInt(Valor("select max(id) + 1 from produtos_tipos")), New TiposProdutos.stuTIPO_PRODUTO With {.Descricao = Unico("T")}))
        End Using
    End Sub

    <Fact>
    Public Sub ExcluirTipoDeProduto()
        Using d As New Cenario
            Dim t As New TiposProdutos(d.Sessao)
            Dim id = d.Novo("produtos_tipos", "descricao", Unico("Tipo"))
            Dim produto = d.Novo("produtos", "descricao, tipo_produto_id", "Suco", id)
            ' A product that uses the type blocks the exclusion until that product is deleted.
            Assert.Equal(TiposProdutos.ResultadoExclusaoTipoProduto.RegistrosEmProdutos, t.ExcluirTipoProduto(id))
            Executa("delete from produtos where id = " & produto)
            Assert.Equal(TiposProdutos.ResultadoExclusaoTipoProduto.OK, t.ExcluirTipoProduto(id))
            Assert.Equal(TiposProdutos.ResultadoExclusaoTipoProduto.RegistroNaoEncontrado, t.ExcluirTipoProduto(id))
        End Using
    End Sub

    <Fact>
    Public Sub ConfiguracoesDoConsumoGuardadasELidas()
        Using d As New Cenario
            ' Every CONFIG_FC_ setting written in this test is removed when the scene ends.
            d.AoFim("delete from configs where nome like 'CONFIG_FC_%'")
            Dim c As New ConfigConsumo(d.Sessao)
            Dim padrao = c.CarregaConfigs()
            Assert.Equal({False, True, False}, {padrao.LocalizarComDigital, padrao.PerguntarAPrazoAvista, padrao.ImprimirTicketAoFecharVenda})
            ' Only LocalizarComDigital and FormaPagamento are set; the other Boolean fields keep
            ' False, so PerguntarAPrazoAvista is saved as False, not as its default True.
            Assert.True(c.SalvaConfigs(New ConfigConsumo.stuConfigs With {.LocalizarComDigital = True, .FormaPagamento = ConfigConsumo.TFormaPagamento.APrazo}))
            ' The settings are read through a new session and a new object, so they come from the
            ' base and not from the instance that saved them.
            Dim lidas = New ConfigConsumo(NovaSessao()).CarregaConfigs()
            Assert.Equal({True, False, False}, {lidas.LocalizarComDigital, lidas.PerguntarAPrazoAvista, lidas.ImprimirTicketAoFecharVenda})
            Assert.Equal(ConfigConsumo.TFormaPagamento.APrazo, lidas.FormaPagamento)
        End Using
    End Sub

    ''' <summary>Settings of the clean-up, removed again when the scene ends.</summary>
    Private Shared Function Limpeza(ByVal d As Cenario, ByVal Dias As Integer, ByVal DiasDebito As Integer, ByVal ManterNumeros As Boolean) As LimpezaBanco
        ' The removal of the two settings that AlterarConfiguracoes writes is registered before
        ' they are written.
        d.AoFim("delete from configs where nome in ('CfgLimpezaDesligarPessoasDias', 'DesligarPessoasEmDebitoDias')")
        Dim l As New LimpezaBanco(d.Sessao)
        l.AlterarConfiguracoes(New LimpezaBanco.stCONFIG With {.DesligarPessoasDias = Dias, .DesligarPessoasDiasDebito = DiasDebito})
        ' keeping the numbers is set on the special settings screen (frmCONFIG_ESPECIAIS)
        d.Config("ManterNumerosPessoasDeligadas", ManterNumeros.ToString)
        Return l
    End Function

    <Fact>
    Public Sub LimpezaDesligaQuemNaoVemEQuemDeve()
        Using d As New Cenario
            Dim e = d.Equipamento()
            Dim semAcesso = d.Pessoa("n_identificador", Unico("N")), comAcesso = d.Pessoa(), devedor = d.Pessoa()
            ' comAcesso came 5 days ago, within the 30 days, so its estado stays 0.
            d.Acesso(comAcesso, e, Today.AddDays(-5), "08:00")
            ' devedor came yesterday but has owed 50 since 15 days ago, past the 10 days of debt,
            ' so it is switched off as well.
            d.Acesso(devedor, e, Today.AddDays(-1), "08:00")
            d.Conta(devedor, Today.AddDays(-15), 50)
            Dim l = Limpeza(d, 30, 10, False)
            ' ReceberConfiguracoes returns the two day counts just set, with
            ' ManterNumerosDePessoasDesligadas False as set.
            Assert.Equal(New LimpezaBanco.stCONFIG With {.DesligarPessoasDias = 30, .DesligarPessoasDiasDebito = 10}, l.ReceberConfiguracoes())

            ' ExecutaLimpeza returns an empty string when it succeeds.
            Assert.Equal("", l.ExecutaLimpeza())
            Assert.Equal({"3", "0", "3"}, {semAcesso, comAcesso, devedor}.Select(Function(p) Valor("select estado from pessoas where id = " & p).ToString))
            ' With numbers not kept, the switched-off person's n_identificador becomes NULL.
            Assert.True(IsDBNull(Valor("select n_identificador from pessoas where id = " & semAcesso)))
        End Using
    End Sub

    <Fact>
    Public Sub LimpezaMantemOsNumerosOuParaQuandoCancelada()
        Using d As New Cenario
            Dim n = Unico("N"), p = d.Pessoa("n_identificador", n)
            ' Numbers are kept and no debt days are given; p has no accesses, so the 30-day rule
            ' catches it.
            Dim l = Limpeza(d, 30, 0, True)
            Assert.True(l.ReceberConfiguracoes().ManterNumerosDePessoasDesligadas)
            ' Processo reports each step; cancelling at step 0 stops before any person changes,
            ' and the result text says so.
            AddHandler l.Processo, Sub(msg, passo, total) If passo = 0 Then l.Cancelar()
            Assert.Equal("Limpeza cancelada", l.ExecutaLimpeza())
            Assert.Equal("0", Valor("select estado from pessoas where id = " & p).ToString)

            ' A fresh LimpezaBanco with no handler runs to the end.
            Dim semCancelar = Limpeza(d, 30, 0, True)
            Assert.Equal("", semCancelar.ExecutaLimpeza())
            ' p is switched off to 3, and with numbers kept its identifier is unchanged.
            Assert.Equal({"3", n}, {"estado", "n_identificador"}.Select(Function(c) Valor("select " & c & " from pessoas where id = " & p).ToString))
        End Using
    End Sub

    <Fact>
    Public Sub ImportacaoSemOBancoExternoNaoGravaNada()
        Using d As New Cenario
            ' The three counts are summed before and after, so any row imported into empresas,
            ' classificacoes or pessoas changes the total.
            Dim antes = Valor("select (select count(*) from empresas) + (select count(*) from classificacoes) + (select count(*) from pessoas)")
            ' No SQL Server listens on port 1; the catalogue name brings a short connect timeout.
            Dim imp As New ImportarBancos(d.Sessao) With {.BancoExterno = TiposBancoDeDados.SqlServer, .Servidor = "127.0.0.1,1", .Usuario = "sa", .Senha = "x", .NomeBanco = "ponto;Connect Timeout=1"}
            ' The failed connection comes back as a message string, not as an exception.
            Assert.Equal("Não foi possível conectar com o banco de dados", imp.ImportarPontoGalnelia4())
            Assert.Equal(antes, Valor("select (select count(*) from empresas) + (select count(*) from classificacoes) + (select count(*) from pessoas)"))
        End Using
    End Sub

End Class
