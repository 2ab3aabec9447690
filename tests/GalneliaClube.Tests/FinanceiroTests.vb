Imports Galnelia.Comum
Imports Galnelia.ClubeWinforms

''' <summary>Receivables: the financial check of the access, the refusals of a charge, the payment of the screen.</summary>
Public Class FinanceiroTests

    <Fact>
    Public Sub ConsultarAcessoRecusaQuemDeveEOsDependentes()
        Using d As New Cenario
            Dim titular = d.Pessoa(), dependente = d.Pessoa()
            d.Liga("pessoas_dependentes", "pessoa_id, dependente_id", titular, dependente)
            ' A receivable due in five days is not yet overdue, so the holder is still let in.
            d.Conta(titular, Today.AddDays(5), 30)
            Dim contas As New ContasReceber(d.Sessao)
            Assert.True(contas.ConsultarAcesso(titular))

            ' Adding a receivable that fell due yesterday makes both the holder and the dependent
            ' linked above be refused.
            d.Conta(titular, Today.AddDays(-1), 30)
            Assert.False(contas.ConsultarAcesso(titular))
            Assert.False(contas.ConsultarAcesso(dependente))
        End Using
    End Sub

    <Fact>
    Public Sub IncluirContaReceberRecusaPessoaValorEUsuario()
        Using d As New Cenario
            Dim pessoa = d.Pessoa()
            ' A zero value must be refused with ValorInvalido, and it is checked before the user
            ' and the person, which are still valid here.
            Dim conta As New ContasReceber.stuCONTA_RECEBER With {.PessoaID = pessoa, .Valor = 0, .Vencimento = Today}
            Assert.Equal(ContasReceber.ResultadoGravacaoContaReceber.ValorInvalido, New ContasReceber(d.Sessao).IncluirContaReceber(conta, False))

            conta.Valor = 10
            ' A session whose user data is a new, empty record stands for nobody logged in, giving
            ' UsuarioNaoEncontrado.
            Dim semUsuario As Sessao = NovaSessao()
            semUsuario.DadosUsuario = New Usuarios.stuUSUARIOS
            Assert.Equal(ContasReceber.ResultadoGravacaoContaReceber.UsuarioNaoEncontrado, New ContasReceber(semUsuario).IncluirContaReceber(conta, False))

            ' An id a thousand above the largest in pessoas names no person; for example, a
            ' largest id of 50 gives 1050.
            conta.PessoaID = CInt(Valor("select max(id) + 1000 from pessoas"))
            Assert.Equal(ContasReceber.ResultadoGravacaoContaReceber.PessoaIDInvalido, New ContasReceber(d.Sessao).IncluirContaReceber(conta, False))
            ' None of the three refused inclusions wrote a receivable for the real person.
            Assert.Equal(0L, CLng(Valor("select count(*) from contas_receber where pessoa_id = " & pessoa)))
        End Using
    End Sub

    <Fact>
    Public Sub PagarDaTelaEntraNoFluxoDeCaixaDoCaixa()
        Using d As New Cenario, j As New Janelas
            ' The receivables screen works on the module's session, so the Cenario's session is
            ' set before the form is built.
            modPRINCIPAL.DLLSessao = d.Sessao
            Dim pessoa = d.Pessoa()
            Dim conta = d.Conta(pessoa, Today, 70, "servico_id", d.Novo("servicos", "descricao", "Mensalidade"))
            ' The payment rows the click writes are registered for deletion along with the
            ' Cenario's own rows.
            d.AoFim("delete from contas_receber_pagtos where conta_receber_id = " & conta)
            Using tela As New frmCONTAS_RECEBER
                tela.InformaPessoa(pessoa)
                tela.Show()
                tela.btnPAGAR.PerformClick()
            End Using

            Dim saldo As Double? = Nothing
            ' Today's analytic cash flow must list the payment with the service description
            ' followed by the person's name.
            Dim fluxo = New Galnelia.Clube.Relatorios(d.Sessao).DtRelFluxoCaixaAnalitico(1, Today, Today, 1, 1, saldo, False).DT
            Assert.Contains("Mensalidade - " & d.Nome(pessoa), Cenario.Coluna(fluxo, "historico"))
        End Using
    End Sub

End Class
