Imports Galnelia.Comum
Imports Pessoas = Galnelia.Clube.Pessoas

''' <summary>The rules of the people register the forms and the device jobs rest on.</summary>
Public Class PessoasTests

    ''' <summary>
    ''' Builds the smallest record IncluirPessoa accepts here, with the numbers given by the caller
    ''' and NProvisorio left empty unless passed. Nome comes from Unico, so the search by Nome in
    ''' RetornaIDPorCadaCampoDePesquisa can find this person alone.
    ''' </summary>
    Private Function Dados(ByVal NIdentificador As String, Optional ByVal NProvisorio As String = "") As Pessoas.stuPESSOA
        Return New Pessoas.stuPESSOA With {.Nome = Unico("Pessoa"), .NIdentificador = NIdentificador, .NProvisorio = NProvisorio,
            .ClassificacaoID = 1, .EmpresaID = 1, .HorarioID = 1, .NivelID = 1, .EstadoCivilID = Integer.MinValue}
    End Function

    ''' <summary>
    ''' Asserts success before reading RetornaUltimoID, so a refused insert fails here instead of
    ''' handing back the id of some other row.
    ''' </summary>
    Private Function Inclui(ByVal p As Pessoas, ByVal d As Pessoas.stuPESSOA) As Integer
        Assert.Equal(Pessoas.ResultadoGravacaoPessoa.Sucesso, p.IncluirPessoa(d))
        Return p.RetornaUltimoID
    End Function

    ''' <summary>
    ''' The IDs are joined into one in list, e.g. 5 and 9 give "in (5,9)". The history rows that
    ''' name the people are deleted first, then the people themselves.
    ''' </summary>
    Private Sub Apaga(ByVal ParamArray IDs() As Integer)
        Dim lista As String = String.Join(",", IDs)
        Executa("delete from numeros_historico where pessoa_id in (" & lista & ")")
        Executa("delete from classificacao_historico where pessoa_id in (" & lista & ")")
        Executa("delete from pessoas where id in (" & lista & ")")
    End Sub

    <Fact>
    Public Sub NumeroJaUsadoPorOutraPessoaRecusado()
        Dim p As New Pessoas(NovaSessao())
        Dim n As String = Unico("N"), prov As String = Unico("P")
        Dim id As Integer = Inclui(p, Dados(n, prov))

        ' The same identifier number on a second person is refused.
        Assert.Equal(Pessoas.ResultadoGravacaoPessoa.JaExisteNIdentificador, p.IncluirPessoa(Dados(n)))
        ' A number already in use as someone's provisional number is refused as an identifier.
        Assert.Equal(Pessoas.ResultadoGravacaoPessoa.JaExisteNIdentificadorProvisorio, p.IncluirPessoa(Dados(prov)))
        ' A provisional number equal to someone's identifier is refused, with a result of its own.
        Assert.Equal(Pessoas.ResultadoGravacaoPessoa.JaExisteNProvisorioComoNIdentificador, p.IncluirPessoa(Dados(Unico("N"), n)))
        ' The person keeps her own numbers when saved again.
        Dim d As Pessoas.stuPESSOA = Dados(n, prov)
        ' Saving the same numbers on the same id succeeds, so the checks that refused them above
        ' must leave out the record being changed.
        Assert.Equal(Pessoas.ResultadoGravacaoPessoa.Sucesso, p.AlterarPessoa(id, d))
        ' A validity start one day after its end is caught on AlterarPessoa.
        d.ValidadeDataIni = #1/2/2024#
        d.ValidadeDataFim = #1/1/2024#
        Assert.Equal(Pessoas.ResultadoGravacaoPessoa.InconsistenciaDatasValidade, p.AlterarPessoa(id, d))

        Apaga(id)
    End Sub

    <Fact>
    Public Sub AlterarNumeroGravaOHistorico()
        Dim p As New Pessoas(NovaSessao())
        Dim n1 As String = Unico("N"), n2 As String = Unico("N")
        Dim id As Integer = Inclui(p, Dados(n1, Unico("P")))

        ' Changing the identifier closes n1's history row and opens one for n2.
        p.AlterarNumero(id, TiposNumero.ID, n2)
        ' An empty Cartao number clears the provisional number (checked at the end of this block)
        ' and closes its history row, the middle one.
        p.AlterarNumero(id, TiposNumero.Cartao, "")
        Dim h As DataTable = Banco().RetornaTabela("select tipo_numero, numero, data_fim from numeros_historico where pessoa_id = " & id & " order by id")
        ' Three rows in id order: n1 closed, the provisional number closed, n2 still open.
        Assert.Equal(3, h.Rows.Count)
        Assert.Equal(n1, h.Rows(0)("numero"))
        Assert.False(IsDBNull(h.Rows(0)("data_fim")))
        Assert.False(IsDBNull(h.Rows(1)("data_fim")))
        Assert.Equal(n2, h.Rows(2)("numero"))
        Assert.True(IsDBNull(h.Rows(2)("data_fim")))
        Assert.True(IsDBNull(Valor("select n_provisorio from pessoas where id = " & id)))

        ' Nenhum takes every number away, as for a visitor leaving.
        p.AlterarNumero(id, TiposNumero.Nenhum, "")
        ' After Nenhum, the old identifier no longer finds the person; RetornaID gives 0 when
        ' nothing matches.
        Assert.Equal(0, p.RetornaID(Pessoas.CamposPesquisa.NIdentificador, n2))
        ' No history row is left open for the person.
        Assert.Equal(0L, CLng(Valor("select count(*) from numeros_historico where data_fim is null and pessoa_id = " & id)))

        Apaga(id)
    End Sub

    <Fact>
    Public Sub RetornaIDPorCadaCampoDePesquisa()
        Dim p As New Pessoas(NovaSessao())
        Dim d As Pessoas.stuPESSOA = Dados(Unico("N"), Unico("P"))
        d.NFolha = Unico("F")
        d.RG = Unico("RG")
        d.CPF = Unico("CPF")
        Dim id As Integer = Inclui(p, d)

        Assert.Equal(id, p.RetornaID(Pessoas.CamposPesquisa.NIdentificador, d.NIdentificador))
        Assert.Equal(id, p.RetornaID(Pessoas.CamposPesquisa.NProvisorio, d.NProvisorio))
        Assert.Equal(id, p.RetornaID(Pessoas.CamposPesquisa.NFolha, d.NFolha))
        Assert.Equal(id, p.RetornaID(Pessoas.CamposPesquisa.RG, d.RG))
        Assert.Equal(id, p.RetornaID(Pessoas.CamposPesquisa.CPF, d.CPF))
        Assert.Equal(id, p.RetornaID(Pessoas.CamposPesquisa.Nome, d.Nome))
        ' Each field is searched only in its own column: the provisional number, looked up as an
        ' identifier, gives 0.
        Assert.Equal(0, p.RetornaID(Pessoas.CamposPesquisa.NIdentificador, d.NProvisorio))

        Apaga(id)
    End Sub

    <Fact>
    Public Sub RestricaoDeCadastroSoParaOUsuarioEAcaoRestritos()
        ' PostgreSQL's returning clause hands back the new user's id in the same statement.
        Dim usuario As Integer = CInt(Valor("insert into usuarios (nome) values ('" & Unico("usuario") & "') returning id"))
        ' Two rows: the company screen for every classification (0) on Incluir, and screen 0 with
        ' classification 7 on Alterar.
        Executa("insert into usuarios_restricoes_cadastros (usuario_id, tela, classificacao_id, acao) values (" & usuario & ", " &
                CInt(RestricoesCadastros.TiposTelasCadastro.cadEMPRESA) & ", 0, " & CInt(RestricoesCadastros.TiposAcao.Incluir) & "), (" &
                usuario & ", 0, 7, " & CInt(RestricoesCadastros.TiposAcao.Alterar) & ")")
        Dim r As New RestricoesCadastros(NovaSessao())

        ' The row was stored with Incluir and is found when asked with Inserir.
        Assert.True(r.VerificaRestricaoCadastro(usuario, RestricoesCadastros.TiposTelasCadastro.cadEMPRESA, RestricoesCadastros.TiposAcao.Inserir))
        ' Only the stored action is restricted; Alterar on the same screen stays free.
        Assert.False(r.VerificaRestricaoCadastro(usuario, RestricoesCadastros.TiposTelasCadastro.cadEMPRESA, RestricoesCadastros.TiposAcao.Alterar))
        ' User 1 has no rows of its own, so nothing is restricted for it.
        Assert.False(r.VerificaRestricaoCadastro(1, RestricoesCadastros.TiposTelasCadastro.cadEMPRESA, RestricoesCadastros.TiposAcao.Incluir))
        ' The person screen of classification 7, not the whole person screen.
        Assert.True(r.VerificaRestricaoCadastro(usuario, 7, RestricoesCadastros.TiposAcao.Alterar))
        ' The row for classification 7 does not reach the general person screen.
        Assert.False(r.VerificaRestricaoCadastro(usuario, RestricoesCadastros.TiposTelasCadastro.Pessoas, RestricoesCadastros.TiposAcao.Alterar))

        ' Restrictions go before the user they point at.
        Executa("delete from usuarios_restricoes_cadastros where usuario_id = " & usuario)
        Executa("delete from usuarios where id = " & usuario)
    End Sub

End Class
