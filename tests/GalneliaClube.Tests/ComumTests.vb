Imports Galnelia.Comum

''' <summary>Sessao, Usuarios and modPUBLICO (issue 4).</summary>
Public Class ComumTests

    Private Function NovoUsuario(ByVal Senha As String) As Integer
        Dim nome As String = Unico("usuario")
        Executa("insert into usuarios (nome, senha) values ('" & nome & "', '" & Usuarios.CriptografaSenha(Senha) & "')")
        Return CInt(Valor("select id from usuarios where nome = '" & nome & "'"))
    End Function

    <Fact>
    Public Sub ConfigAusenteEVaziaEGravarAltera()
        Dim sessao As Sessao = NovaSessao()
        Dim chave As String = Unico("teste")
        Assert.Equal("", sessao.LerConfig(chave))
        Assert.Equal("padrão", sessao.RetornaNomeCampo(chave, "padrão"))

        sessao.SalvarConfig(chave, "um")
        sessao.SalvarConfig(chave, "dois")
        Assert.Equal("dois", sessao.LerConfig(chave))
        Assert.Equal("dois", sessao.RetornaNomeCampo(chave, "padrão"))

        Executa("delete from configs where nome = '" & chave & "'")
    End Sub

    <Fact>
    Public Sub LoginComSenhaCertaEErrada()
        Dim usuarios As New Usuarios(NovaSessao())
        Assert.Equal(1, usuarios.VerificaSenha("ADMIN", "admin"))

        Dim id As Integer = NovoUsuario("s'enha")
        Dim dados As New Usuarios.stuUSUARIOS
        Assert.True(usuarios.LocalizarUsuario(id, dados))
        Assert.Equal(id, usuarios.VerificaSenha(dados.Nome, "s'enha"))
        Assert.Equal(0, usuarios.VerificaSenha(dados.Nome, "senha"))
        Assert.Equal(0, usuarios.VerificaSenha(dados.Nome, ""))

        Executa("delete from usuarios where id = " & id)
    End Sub

    <Fact>
    Public Sub MenuRestritoSoParaOUsuarioComARestricao()
        Dim id As Integer = NovoUsuario("x")
        Executa("insert into usuarios_restricoes_menus (usuario_id, menu) values (" & id & ", 'mnu2PESSOA')")
        Dim usuarios As New Usuarios(NovaSessao())

        Assert.True(usuarios.VerificaMenuRestrito(id, "mnu2PESSOA"))
        Assert.False(usuarios.VerificaMenuRestrito(id, "mnu1CADASTRO"))
        Assert.False(usuarios.VerificaMenuRestrito(1, "mnu2PESSOA"))

        Executa("delete from usuarios_restricoes_menus where usuario_id = " & id)
        Executa("delete from usuarios where id = " & id)
    End Sub

    <Fact>
    Public Sub RestricoesDeClassificacaoNumaConsulta()
        Dim id As Integer = NovoUsuario("x")
        Dim prefixo As String = Unico("Classif")
        Executa("insert into classificacoes (descricao) values ('" & prefixo & " A'), ('" & prefixo & " B'), ('" & prefixo & " C')")
        Executa("insert into usuarios_restricoes_classif (usuario_id, classificacao_id) select " & id & ", id from classificacoes where descricao in ('" & prefixo & " A', '" & prefixo & " C')")
        Dim usuarios As New Usuarios(NovaSessao())
        Dim consultas As New Consultas(NovaSessao())

        Assert.Equal("", usuarios.RetornaRestricoesClassif(1))
        Dim restricao As String = usuarios.RetornaRestricoesClassif(id)
        Dim dt As DataTable = consultas.RetornaTabela("select descricao from classificacoes where descricao like '" & prefixo & "%' and id in " & restricao & " order by descricao")
        Assert.Equal({prefixo & " A", prefixo & " C"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))

        Executa("delete from usuarios_restricoes_classif where usuario_id = " & id)
        Executa("delete from classificacoes where descricao like '" & prefixo & "%'")
        Executa("delete from usuarios where id = " & id)
    End Sub

    <Fact>
    Public Sub SistemaNaoRegistradoContaAsPartidas()
        Dim sessao As Sessao = NovaSessao()
        Assert.False(sessao.EhSistemaRegistrado())

        Dim antes As Integer = CInt(Valor("select acessos from registro_sistema_config"))
        sessao.TestaRegistroSistema()
        Assert.Equal(antes + 1, CInt(Valor("select acessos from registro_sistema_config")))
        Assert.Equal(1L, CLng(Valor("select count(*) from registro_sistema_config")))
    End Sub

    <Fact>
    Public Sub DiaDaSemanaDeHorarioSemanaEOMesmoLidoPorPosicao()
        Dim data As Date = #3/14/2024#
        Dim coluna As String = Horario_semana(data, NovaSessao())
        Executa("insert into horarios_itens (horario_id, inicio, fim, " & coluna & ") values (-1, '08:00', '09:00', true)")
        Dim linha As DataRow = New Consultas(NovaSessao()).RetornaTabela("select * from horarios_itens where horario_id = -1").Rows(0)

        For dia = 1 To 7
            Assert.Equal(dia = Weekday(data), CBool(linha(dia + 3)))
        Next
        Executa("delete from horarios_itens where horario_id = -1")
    End Sub

    <Fact>
    Public Sub SegundosEHoraSegundosIdaEVolta()
        Assert.Equal(25509, Segundos("07:05:09"))
        Assert.Equal("07:05:09", HoraSegundos(Segundos("07:05:09")))
        Assert.Equal(86400, Segundos("24:00"))
        Assert.Equal("25:00:00", HoraSegundos(90000))
        Assert.Equal(30600, Segundos("08:30:00.5000000"))
        Assert.Equal(425, Minutos(HoraSegundos(25509)))
    End Sub

    <Fact>
    Public Sub CentralizaTextoNoDisplay()
        Assert.Equal("  ABC   ", CentralizaTexto("ABC", 8))
        Assert.Equal(16, CentralizaTexto("LIBERADO").Length)
        Assert.Equal("ACESSO N", CentralizaTexto("ACESSO NEGADO", 8))
    End Sub

    <Fact>
    Public Sub TiraAcentosEZerosAEsquerda()
        Assert.Equal("SAIDA - Acao Sao Joao", Tira_Acentos("SAÍDA - Ação São João"))
        Assert.Equal("120", TiraZerosEsquerda("000120"))
        Assert.Equal("0", TiraZerosEsquerda("000"))
    End Sub
End Class
