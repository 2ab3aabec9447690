Imports Galnelia.Comum

''' <summary>Receivables: monthly charges of the services, the refusals of a charge.</summary>
Public Class FinanceiroTests

    Private Function NovaPessoa() As Integer
        Dim nome As String = Unico("Pessoa")
        Executa("insert into pessoas (nome) values ('" & nome & "')")
        Return CInt(Valor("select id from pessoas where nome = '" & nome & "'"))
    End Function

    <Fact>
    Public Sub GerarContasCobraCadaServicoUmaVezNoMes()
        Dim pessoa As Integer = NovaPessoa()
        Dim servico As String = Unico("Natação")
        Executa("insert into servicos (descricao, valor) values ('" & servico & "', 80)")
        Dim servicoID As Integer = CInt(Valor("select id from servicos where descricao = '" & servico & "'"))
        Executa("insert into pessoas_servicos (pessoa_id, servico_id) values (" & pessoa & ", " & servicoID & ")")
        Try
            Dim contas As New ContasReceber(NovaSessao())
            contas.GerarContas()
            contas.GerarContas()

            Assert.Equal(1L, CLng(Valor("select count(*) from contas_receber where pessoa_id = " & pessoa & " and servico_id = " & servicoID & " and valor = 80 and not quitado")))
        Finally
            Executa("delete from contas_receber where pessoa_id = " & pessoa)
            Executa("delete from pessoas_servicos where pessoa_id = " & pessoa)
            Executa("delete from servicos where id = " & servicoID)
            Executa("delete from pessoas where id = " & pessoa)
        End Try
    End Sub

    <Fact>
    Public Sub IncluirContaReceberRecusaPessoaValorEUsuario()
        Dim pessoa As Integer = NovaPessoa()
        Dim sessao As Sessao = NovaSessao()
        Dim conta As New ContasReceber.stuCONTA_RECEBER With {.PessoaID = pessoa, .Valor = 0, .Vencimento = Today}
        Try
            Assert.Equal(ContasReceber.ResultadoGravacaoContaReceber.ValorInvalido, New ContasReceber(sessao).IncluirContaReceber(conta, False))

            conta.Valor = 10
            sessao.DadosUsuario = New Usuarios.stuUSUARIOS
            Assert.Equal(ContasReceber.ResultadoGravacaoContaReceber.UsuarioNaoEncontrado, New ContasReceber(sessao).IncluirContaReceber(conta, False))

            conta.PessoaID = CInt(Valor("select max(id) + 1000 from pessoas"))
            Assert.Equal(ContasReceber.ResultadoGravacaoContaReceber.PessoaIDInvalido, New ContasReceber(NovaSessao()).IncluirContaReceber(conta, False))
            Assert.Equal(0L, CLng(Valor("select count(*) from contas_receber where pessoa_id = " & pessoa)))
        Finally
            Executa("delete from pessoas where id = " & pessoa)
        End Try
    End Sub

End Class
