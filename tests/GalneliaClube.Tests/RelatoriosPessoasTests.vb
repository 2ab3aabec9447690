Imports Galnelia.Comum
Imports Galnelia.Clube

''' <summary>The people listings and the registry reports (Relatorios .5 to .8, .11, .12, .14, .15, _PESSOAS).</summary>
Public Class RelatoriosPessoasTests

    ''' <summary>
    ''' The same shared day anchors the fixed date text in the subtitle assertions.
    ''' </summary>
    Private Shared ReadOnly Dia As Date = Cenario.Dia

    ''' <summary>The person filters as the forms leave them when nothing is typed.</summary>
    Public Shared Function Filtros(Optional ByVal ClassificacaoID As Integer = 0) As Relatorios.stuREL_PESSOAS
        ' The masked date fields hold the blank mask text, and the classification id limits the
        ' reports to the people a test creates.
        Return New Relatorios.stuREL_PESSOAS With {.n_identificador = "", .nome = "", .obs = "", .placa = "", .situacao = -1, .classificacao_id = ClassificacaoID,
            .validade_ini = "__/__/____", .validade_fim = "__/__/____", .inclusao_inicio = "__/__/____", .inclusao_fim = "__/__/____",
            .aniversario_ini = "__/__", .aniversario_fim = "__/__"}
    End Function

    <Fact>
    Public Sub ListagemSimplesComOsFiltrosDaPessoa()
        Using d As New Cenario
            Dim c = d.Classificacao(), f1 = d.Novo("filtro1", "descricao", "Sócio remido")
            Dim p = d.Pessoa("classificacao_id", c, "filtro1_id", f1), q = d.Pessoa("classificacao_id", c)
            Dim r = New Relatorios(d.Sessao).PessoasListagemSimples(Filtros(c), True)
            Assert.Equal(Relatorios.ResultadoListagemPessoas.OK, r.resultado)
            ' Rows come back sorted by name.
            Assert.Equal({d.Nome(p), d.Nome(q)}.OrderBy(Function(n) n), Cenario.Coluna(r.dt, "nome"))
            ' The filtro1 column carries the description of the linked filtro1 row.
            Assert.Equal("Sócio remido", r.dt.Select("nome = '" & d.Nome(p) & "'")(0)("filtro1"))
        End Using
    End Sub

    <Fact>
    Public Sub LiberacoesExtrasComQuemAlterouPorUltimo()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' Only this release starts inside Dia..Dia+1; the second starts on Dia+20.
            d.Novo("liberacoes_extras", "pessoa_id, data_inicio, data_fim, hora_inicio, hora_fim, criacao_usu_id, criacao_data", p, Dia, Dia.AddDays(5), "08:00", "18:00", 1, Dia)
            d.Novo("liberacoes_extras", "pessoa_id, data_inicio, data_fim, criacao_usu_id", p, Dia.AddDays(20), Dia.AddDays(25), 1)
            Dim dt = New Relatorios(d.Sessao).DtRelLiberacoesExtras(Dia, Dia.AddDays(1), Relatorios.TipoDataLiberacoesExtras.DataInicial, 0, p, 0).DT
            ' User 1 appears under the name "admin".
            Assert.Equal({"admin"}, Cenario.Coluna(dt, "ultima_alteracao_usu_nome"))
            Assert.Equal({"18:00"}, Cenario.Coluna(dt, "hora_fim"))
        End Using
    End Sub

    <Fact>
    Public Sub BloqueiosExtrasPorVencimentoOuDataFinal()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' A tipo 1 block from Dia with no end date.
            d.Novo("bloqueios_extras", "pessoa_id, tipo, data_inicio", p, 1, Dia)
            ' A tipo 0 block running from Dia-9 to Dia+1.
            d.Novo("bloqueios_extras", "pessoa_id, tipo, data_inicio, data_fim", p, 0, Dia.AddDays(-9), Dia.AddDays(1))
            Dim r As New Relatorios(d.Sessao)
            ' The method fills the StiReport it is given rather than returning a table, so each
            ' call builds a fresh report and reads its first data source and variables.
            Dim Bloqueios = Function(tipo As Relatorios.TipoDataBloqueiosExtras)
                                Dim rel As New Stimulsoft.Report.StiReport
                                r.DtRelBloqueiosExtras(tipo, Dia, Dia.AddDays(1), "", 0, d.Nome(p), p, rel, 0)
                                Return rel
                            End Function

            Dim porVencimento = Bloqueios(Relatorios.TipoDataBloqueiosExtras.Vencimento)
            ' Filtering by Vencimento keeps only the block starting on Dia.
            Assert.Equal({Dia}, porVencimento.Dictionary.DataSources(0).Tabela.Rows.Cast(Of DataRow).Select(Function(l) CDate(l("data_inicio"))))
            Assert.StartsWith("Vencimento entre 10/03/2021 e 11/03/2021. ", porVencimento.Dictionary.Variables("SubTitulo").Value)
            ' For this date type the txtDATA component is shrunk to zero width.
            Assert.Equal(0, porVencimento.GetComponents()("txtDATA").Width)

            Dim porFim = Bloqueios(Relatorios.TipoDataBloqueiosExtras.DataFinal)
            Assert.Equal({Dia.AddDays(1)}, porFim.Dictionary.DataSources(0).Tabela.Rows.Cast(Of DataRow).Select(Function(l) CDate(l("data_fim"))))
            ' The DataInicial filter returns no rows, even though the tipo 1 block starts on Dia.
            Assert.Empty(Bloqueios(Relatorios.TipoDataBloqueiosExtras.DataInicial).Dictionary.DataSources(0).Tabela.Rows)
        End Using
    End Sub

    <Fact>
    Public Sub DistribuicaoDasPessoasPorHorario()
        Using d As New Cenario
            Dim h = d.Novo("horarios", "nome", Unico("Horário"))
            ' The person with estado 2 is left out of the list for h.
            Dim p = d.Pessoa("horario_id", h), livre = d.Pessoa("horario_id", h, "estado", 2)
            Dim r As New Relatorios(d.Sessao)
            Dim rel = r.DtRelDistribuicaoHorarios(h)
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(rel.DT, "nome"))
            Assert.Contains(Valor("select nome from horarios where id = " & h).ToString, rel.Subtitulo)
            ' With horario id 0 the estado 2 person appears, labelled "(Níveis de Acesso e
            ' Livres)".
            Assert.Equal("(Níveis de Acesso e Livres)", r.DtRelDistribuicaoHorarios(0).DT.Select("nome = '" & d.Nome(livre) & "'")(0)("horario"))
        End Using
    End Sub

    <Fact>
    Public Sub VeiculosListadosPelaPlacaEMarca()
        Using d As New Cenario
            ' Spaces are removed from the generated text so it can be used as a plate prefix.
            Dim p = d.Pessoa(), placa = Unico("P").Replace(" ", "")
            For Each sufixo In {"B", "A"}
                Dim v = d.Novo("veiculos", "placa, marca, modelo, cor", placa & sufixo, "Fiat", "Uno", "Branco")
                d.Liga("pessoas_veiculos", "pessoa_id, veiculo_id", p, v)
            Next
            ' The third vehicle is linked to no person and has no model.
            d.Novo("veiculos", "placa, marca", placa & "C", "Fiat")
            Dim simples = New Relatorios(d.Sessao).DtRelVeiculosListagemSimples(New Relatorios.stuREL_VEICULOS With {.Placa = placa, .Marca = "Fiat"})
            ' All three plates that extend the filter value are returned, sorted by plate, the
            ' unlinked one included.
            Assert.Equal({placa & "A", placa & "B", placa & "C"}, Cenario.Coluna(simples.DT, "placa"))
            Assert.Equal("Placa: " & placa & ". Marca: Fiat. ", simples.Subtitulo)
        End Using
    End Sub

    <Fact>
    Public Sub FichaDeInscricaoPreencheOModelo()
        Using d As New Cenario
            Dim c = d.Classificacao()
            Dim p = d.Pessoa("classificacao_id", c, "cidade", "Campinas", "nome_mae", "Maria")
            Dim r As New Relatorios(d.Sessao)
            ' With no FichaInscricaoRTF setting the report cannot load its template, and it says
            ' so through resultado.
            Assert.Equal(Relatorios.ResultadoListagemPessoas.FalhaAoAcessarRTF, r.DtRelFichaInscricao(Filtros(), p).resultado)
            ' The template's tags, in either case, are replaced by the person's name, city,
            ' mother's name and the company name.
            d.Config("FichaInscricaoRTF", "<nome> de <CIDADE_PESSOA>, filho(a) de <FILIACAO_MAE> - <EMPRESA>")
            Assert.Equal({d.Nome(p) & " de Campinas, filho(a) de Maria - Clube"}, Cenario.Coluna(r.DtRelFichaInscricao(Filtros(), p).dt, "texto"))
            ' Without a person id, the classification filter alone selects the one person.
            Assert.Equal(1, r.DtRelFichaInscricao(Filtros(c)).dt.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AniversariantesDoPeriodoComIdade()
        Using d As New Cenario
            Dim c = d.Classificacao()
            Dim p = d.Pessoa("classificacao_id", c, "nascimento", #3/15/1990#)
            d.Pessoa("classificacao_id", c, "nascimento", #4/20/1990#)
            ' A person with no birth date is not listed.
            d.Pessoa("classificacao_id", c)
            Dim f = Filtros(c)
            f.aniversario_ini = "01/03"
            f.aniversario_fim = "31/03"
            Dim dt = New Relatorios(d.Sessao).DtRelAniversariantes(f).dt
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(dt, "nome"))
            ' The birth date is shown as day/month only.
            Assert.Equal("15/03", dt.Rows(0)("nascimento"))
            ' The expected age is computed through the same RetornaIdade call, so the assertion
            ' does not depend on the day the test runs.
            Assert.Equal(RetornaIdade(#3/15/1990#), dt.Rows(0)("idade"))
        End Using
    End Sub

    <Fact>
    Public Sub FichaCadastralComPerguntasAdicionais()
        Using d As New Cenario
            Dim c = d.Classificacao()
            Dim p = d.Pessoa("classificacao_id", c, "endereco", "Rua A, 10", "n_folha", "F-7")
            Dim pergunta = d.Novo("perguntas_adicionais", "descricao, grupo, ordem", "Pratica esportes?", "Saúde", 1)
            d.Liga("pessoas_respostas", "pessoa_id, pergunta_id, resposta", p, pergunta, "Sim")
            Dim linhas = Cenario.Coluna(New Relatorios(d.Sessao).PessoasFichaCadastral(Filtros(c)).dt, "linha")
            ' Registry fields are indented two spaces, with the label padded to 20 columns before
            ' the value.
            Assert.Contains("  " & "NOME".PadRight(20) & d.Nome(p), linhas)
            Assert.Contains("  " & "Nº Folha".PadRight(20) & "F-7", linhas)
            Assert.Contains("  " & "ENDEREÇO".PadRight(20) & "Rua A, 10", linhas)
            ' Additional questions use a wider 40-column label before the answer.
            Assert.Contains("  " & "Pratica esportes?".PadRight(40) & "Sim", linhas)
        End Using
    End Sub

    ''' <summary>A birthday range spanning two months (15/03 to 10/04) keeps a person born 20/03 in every people report.</summary>
    <Fact>
    Public Sub AniversarioComparaMesEDiaJuntos()
        Using d As New Cenario
            Dim c = d.Classificacao(), turma = d.Novo("turmas", "nome, horario_id", Unico("Turma"), 1)
            Dim p = d.Pessoa("classificacao_id", c, "nascimento", #3/20/1990#)
            ' The dependent has no classification, so only p passes the filter in the
            ' holder/dependent report.
            d.Liga("pessoas_dependentes", "pessoa_id, dependente_id", p, d.Pessoa())
            d.Liga("pessoas_turmas", "pessoa_id, turma_id", p, turma)
            d.Config("FichaInscricaoRTF", "<nome>")
            Dim f = Filtros(c)
            ' The day 20 alone lies above the end day 10, but 20/03 falls between 15/03 and 10/04
            ' when month and day are compared together.
            f.aniversario_ini = "15/03"
            f.aniversario_fim = "10/04"
            f.TurmaID = turma
            Dim r As New Relatorios(d.Sessao)
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(r.PessoasListagemSimples(f).dt, "nome"))
            Assert.Contains("  " & "NOME".PadRight(20) & d.Nome(p), Cenario.Coluna(r.PessoasFichaCadastral(f).dt, "linha"))
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(r.DtRelFichaInscricao(f).dt, "texto"))
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(r.DtRelTitularesDependentes(f, 0, 0, 0).dt, "nome"))
            Assert.Equal({d.Nome(p)}, Cenario.Coluna(r.DtRelTurmas(f).dt, "nome"))
        End Using
    End Sub

    <Fact>
    Public Sub LiberacoesManuaisDoEquipamento()
        Using d As New Cenario
            Dim e = d.Equipamento()
            d.Novo("liberacoes_manuais", "data, hora, equipamento_id, usuario_id, tipo_liberacao", Dia, Segundos("10:15"), e, 1, 0)
            d.Novo("liberacoes_manuais", "data, hora, equipamento_id, usuario_id, tipo_liberacao", Dia, Segundos("11:00"), e, 1, 1)
            d.Novo("liberacoes_manuais", "data, hora, equipamento_id, usuario_id, tipo_liberacao", Dia, Segundos("12:00"), d.Equipamento(), 1, 0)
            Dim dados As New Relatorios.DadosRelLiberacoesManuais With {.DataInicial = Dia, .DataFinal = Dia, .HoraInicial = Date.MaxValue,
                .ListaEquipamentosId = New List(Of Integer) From {e}, .UsuarioId = -1, .TipoLiberacao = -1}
            Dim r As New Relatorios(d.Sessao)
            ' Only the two releases on equipment e are listed. tipo_liberacao 0 shows as "Única"
            ' and 1 as "Continua".
            Assert.Equal({"Única", "Continua"}, Cenario.Coluna(r.DtRelLiberacoesManuais(dados).DT, "tipo_liberacao"))
            dados.TipoLiberacao = LiberacoesManuais.TipoLiberacao.Unica
            ' The hour, stored as seconds, comes back formatted as hours:minutes:seconds.
            Assert.Equal({"10:15:00"}, Cenario.Coluna(r.DtRelLiberacoesManuais(dados).DT, "hora_formatada"))
        End Using
    End Sub

    <Fact>
    Public Sub TitularesEDependentesComTotais()
        Using d As New Cenario
            Dim c = d.Classificacao()
            ' The dependent with estado 3 is linked but does not appear among the dependents.
            Dim t = d.Pessoa("classificacao_id", c), d1 = d.Pessoa(), d2 = d.Pessoa(), desligado = d.Pessoa("estado", 3)
            For Each dep In {d1, d2, desligado}
                d.Liga("pessoas_dependentes", "pessoa_id, dependente_id", t, dep)
            Next
            Dim dependentes, titulares, pessoas As Integer
            Dim dt = New Relatorios(d.Sessao).DtRelTitularesDependentes(Filtros(c), dependentes, titulares, pessoas).dt
            Assert.Equal({d.Nome(d1), d.Nome(d2)}.OrderBy(Function(n) n), Cenario.Coluna(dt, "dnome").OrderBy(Function(n) n))
            ' The counters are returned ByRef: 2 dependents, 1 holder and 2 + 1 = 3 people.
            Assert.Equal({2, 1, 3}, {dependentes, titulares, pessoas})
        End Using
    End Sub

    <Fact>
    Public Sub AlunosDaTurma()
        Using d As New Cenario
            Dim t = d.Novo("turmas", "nome, horario_id", Unico("Turma"), 1)
            Dim p = d.Pessoa(), q = d.Pessoa()
            d.Liga("pessoas_turmas", "pessoa_id, turma_id", p, t)
            d.Liga("pessoas_turmas", "pessoa_id, turma_id", q, t)
            Dim f = Filtros()
            f.TurmaID = t
            Dim dt = New Relatorios(d.Sessao).DtRelTurmas(f).dt
            Assert.Equal({d.Nome(p), d.Nome(q)}.OrderBy(Function(n) n), Cenario.Coluna(dt, "nome"))
            ' A class whose horario_id is 1 reports its schedule as "Conforme nível de acesso" for
            ' every student.
            Assert.All(Cenario.Coluna(dt, "horario"), Sub(h) Assert.Equal("Conforme nível de acesso", h))
        End Using
    End Sub

End Class
