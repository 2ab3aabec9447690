Imports System.Windows.Forms
Imports Galnelia.Comum
Imports Galnelia.ClubeWinforms

''' <summary>
''' The report screens through their own OK button, on data the test writes; what is
''' checked is the rows that reach the report window (the report stand-in lists each registered
''' table in a tab of its window).
''' </summary>
Public Class RelatoriosTelasTests

    ''' <summary>
    ''' The fixed scenario day from Cenario, which every period and access in these tests is built
    ''' around; the literal dates expected in EstatisticaDaClassificacaoPorDia depend on it.
    ''' </summary>
    Private Shared ReadOnly Dia As Date = Cenario.Dia
    ''' <summary>
    ''' Pre-formatted once in the dd/MM/yyyy layout the masked date fields take, for screens with a
    ''' single date field.
    ''' </summary>
    Private Shared ReadOnly DiaTexto As String = Dia.ToString("dd/MM/yyyy")

    ''' <summary>The screen loaded (Load run) on the scenario's session.</summary>
    Private Shared Function Tela(Of T As {Form, New})(ByVal d As Cenario) As T
        ' Set before the form is constructed so that its constructor and Load already query the
        ' scenario's database and not whatever session a previous test left in this shared field.
        modPRINCIPAL.DLLSessao = d.Sessao
        Dim frm As New T
        ' Show runs Load, which fills the combos and check lists. This must happen before a test
        ' sets SelectedValue, or the value finds no item to select.
        frm.Show()
        Return frm
    End Function

    ''' <summary>Types the period into the two date fields.</summary>
    Private Shared Sub Periodo(ByVal Inicio As Galnelia.ControlsNet.secMASKED, ByVal Fim As Galnelia.ControlsNet.secMASKED, ByVal DataIni As Date, ByVal DataFim As Date)
        ' Both fields get the same dd/MM/yyyy layout. The screens compare them after parsing, so
        ' an inverted pair reaches their validation.
        Inicio.Text = DataIni.ToString("dd/MM/yyyy")
        Fim.Text = DataFim.ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Sorted by name so that comparisons against the expected people do not depend on the order
    ''' the report query returns.
    ''' </summary>
    Private Shared Function Nomes(ByVal dt As DataTable) As IEnumerable(Of String)
        Return Cenario.Coluna(dt, "nome").OrderBy(Function(n) n)
    End Function

    ''' <summary>Presses the screen's OK with the windows it opens answered.</summary>
    Private Shared Function Ok(ByVal frm As Form) As Janelas
        ' The Janelas instance is created before the click so it is already in place when the
        ' screen opens its report or message windows; the caller owns it and must dispose it.
        Dim j As New Janelas
        frm.AcceptButton.PerformClick()
        Return j
    End Function

    ''' <summary>Presses OK and returns the rows the report window got as "datatable".</summary>
    Private Shared Function Relatorio(ByVal frm As Form) As DataTable
        ' The table is read inside the Using, before j is disposed by the Return, so tests get the
        ' rows even though the Janelas instance is gone. When validation stops the report, the
        ' "datatable" lookup fails instead of returning Nothing.
        Using j = Ok(frm)
            Return j.Tabelas("datatable")
        End Using
    End Function

    <Fact>
    Public Sub ContasEmAtrasoDaPessoa()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' Both accounts fall due five days before the real clock's today, not Dia, so they are
            ' overdue whenever the test runs. Only the second person's account must be dropped by
            ' the person filter.
            d.Conta(p, Today.AddDays(-5), 10)
            d.Conta(d.Pessoa(), Today.AddDays(-5), 10)
            Using frm = Tela(Of frmREL_CONTAS_REC_ATRASO)(d)
                frm.cboPESSOA.SelectedValue = p
                Assert.Equal({d.Nome(p)}, Cenario.Coluna(Relatorio(frm), "nome"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AcessosLiberadosDoEquipamento()
        Using d As New Cenario
            ' Three accesses on Dia: one allowed on e, one denied on e, one allowed on another
            ' device. Only the 08:00 row survives both the device filter and the allowed-only box.
            Dim p = d.Pessoa(), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia, "09:00", Negado:=True)
            d.Acesso(p, d.Equipamento(), Dia, "10:00")
            Using frm = Tela(Of frmACESSOEQUIP)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
                frm.cboEQUIPAMENTO.SelectedValue = e
                frm.chkSOMENTE_LIBERADOS.Checked = True
                ' hora_c carries seconds, so "08:00" typed into the scenario comes back as
                ' "08:00:00".
                Assert.Equal({"08:00:00"}, Cenario.Coluna(Relatorio(frm), "hora_c"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AcessosDoDiaNosEquipamentosMarcados()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            ' The Tipo 2 access is written before the 08:00 one yet expected last, so the report
            ' orders by time. The 09:00 access is left out only because its device is not ticked
            ' in the list.
            d.Acesso(p, e, Dia, "12:00", Tipo:=2)
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, d.Equipamento(), Dia, "09:00")
            Using frm = Tela(Of frmACESSODIARIO)(d)
                frm.mskDATA.Text = DiaTexto
                frm.cboPESSOA.SelectedValue = p
                Janelas.Marca(frm.clbEQUIPAMENTOS, e)
                Assert.Equal({"08:00:00", "12:00:00"}, Cenario.Coluna(Relatorio(frm), "hora_c"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EstatisticaDaClassificacaoPorDia()
        Using d As New Cenario
            Dim c = d.Classificacao(), e = d.Equipamento()
            ' Each access is by a different person of classification c on consecutive days. The
            ' report gives one data_f row per day of the two-day period.
            d.Acesso(d.Pessoa("classificacao_id", c), e, Dia, "08:10")
            d.Acesso(d.Pessoa("classificacao_id", c), e, Dia.AddDays(1), "08:50")
            Using frm = Tela(Of frmESTATISTICAS)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia.AddDays(1))
                frm.cboCLASSIFICACAO.SelectedValue = c
                Assert.Equal({"10/03/2021", "11/03/2021"}, Cenario.Coluna(Relatorio(frm), "data_f"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ListagemDePessoasDaClassificacao()
        Using d As New Cenario
            Dim c = d.Classificacao()
            ' Two people of the same classification. The expectation is sorted the same way as
            ' Nomes, so either report order passes.
            Dim p = d.Pessoa("classificacao_id", c), q = d.Pessoa("classificacao_id", c)
            Using frm = Tela(Of frmREL_PESSOAS)(d)
                frm.cboCLASSIFICACAO.SelectedValue = c
                Assert.Equal({d.Nome(p), d.Nome(q)}.OrderBy(Function(n) n), Nomes(Relatorio(frm)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ValidadeInvertidaRecusadaNaListagemDePessoas()
        Using d As New Cenario, frm = Tela(Of frmREL_PESSOAS)(d)
            ' The end date is a day before the start. The test presses OK directly instead of
            ' using Relatorio, because no report window should open; Assert.Empty then checks that
            ' no table reached one.
            Periodo(frm.mskVALIDADE_INI, frm.mskVALIDADE_FIM, Dia, Dia.AddDays(-1))
            Using j = Ok(frm)
                Assert.Contains(j.Textos, Function(t) t.Contains("A validade inicial deve ser menor do que a final"))
                Assert.Empty(j.Tabelas)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub NumerosNaoEncontrados()
        Using d As New Cenario, frm = Tela(Of frmREL_NUMEROS_NAO_ENCONTRADOS)(d)
            ' Both events share the same unregistered number. The second is a day before the
            ' period, so a single row is expected. Hora is stored as seconds through Segundos.
            Dim n = Unico("N")
            d.Novo("eventos_registros", "data, hora, n_identificador, descricao, tipo", Dia, Segundos("07:00"), n, "Cartão não cadastrado", 0)
            d.Novo("eventos_registros", "data, hora, n_identificador, descricao, tipo", Dia.AddDays(-1), Segundos("08:00"), n, "Cartão não cadastrado", 0)
            Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
            frm.txtNUMERO.Text = n
            Assert.Equal({n}, Cenario.Coluna(Relatorio(frm), "n_identificador"))
        End Using
    End Sub

    <Fact>
    Public Sub PeriodoComFimAntesDoInicioRecusado()
        Using d As New Cenario, frm = Tela(Of frmREL_NUMEROS_NAO_ENCONTRADOS)(d)
            Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia.AddDays(-1))
            Using j = Ok(frm)
                Assert.Contains(j.Textos, Function(t) t.Contains("A data inicial deve ser menor do que a data final"))
                Assert.Empty(j.Tabelas)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub HistoricoDeNumerosDaPessoa()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' The number "1002" starts 30 days after Dia, outside the ten-day period, so only
            ' "1001" is reported for the person.
            d.Novo("numeros_historico", "pessoa_id, tipo_numero, numero, data_inicio", p, 0, "1001", Dia)
            d.Novo("numeros_historico", "pessoa_id, tipo_numero, numero, data_inicio", p, 0, "1002", Dia.AddDays(30))
            Using frm = Tela(Of frmREL_HISTORICO_NUMEROS)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia.AddDays(10))
                frm.cboPESSOA.SelectedValue = p
                Assert.Equal({"1001"}, Cenario.Coluna(Relatorio(frm), "numero"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub HistoricoDeClassificacoesDaPessoa()
        Using d As New Cenario
            Dim p = d.Pessoa(), c = d.Classificacao()
            d.Novo("classificacao_historico", "pessoa_id, classificacao_id, data_inicio, hora_inicio", p, c, Dia, "08:00")
            ' The same classification and moment for another person; the person filter must reduce
            ' the rows to p's name alone.
            d.Novo("classificacao_historico", "pessoa_id, classificacao_id, data_inicio, hora_inicio", d.Pessoa(), c, Dia, "08:00")
            Using frm = Tela(Of frmREL_HISTORICO_CLASSIF)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
                frm.cboPESSOA.SelectedValue = p
                Assert.Equal({d.Nome(p)}, Cenario.Coluna(Relatorio(frm), "nome"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub InconformidadesDaPessoaNoHorario()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            ' Both accesses are unconfirmed. The 09:00 one lies inside the 08:00–12:00 window
            ' typed below, and the 15:00 one lies outside it.
            d.Acesso(p, e, Dia, "09:00", Confirmado:=False)
            d.Acesso(p, e, Dia, "15:00", Confirmado:=False)
            Using frm = Tela(Of frmREL_INCONFORMIDADES)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
                frm.mskHORA_INI.Text = "08:00"
                frm.mskHORA_FIM.Text = "12:00"
                frm.cboPESSOA.SelectedValue = p
                Assert.Equal({"09:00:00"}, Cenario.Coluna(Relatorio(frm), "hora"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LiberacoesExtrasSemPeriodoSaoTodas()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' No period is typed on this screen. Both releases appear even though the second
            ' starts 20 days after Dia, so empty date fields mean no date filter.
            d.Novo("liberacoes_extras", "pessoa_id, data_inicio, data_fim, criacao_usu_id", p, Dia, Dia.AddDays(5), 1)
            d.Novo("liberacoes_extras", "pessoa_id, data_inicio, data_fim, criacao_usu_id", p, Dia.AddDays(20), Dia.AddDays(25), 1)
            Using frm = Tela(Of frmREL_LIBERACOES_EXTRAS)(d)
                frm.cboPESSOA.SelectedValue = p
                Assert.Equal(2, Relatorio(frm).Rows.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub BloqueiosExtrasPorVencimento()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' Two blocks on the same day differing only in tipo. Only the tipo 1 row at 08:00 is
            ' expected, and hora_inicio comes back as typed, without seconds.
            d.Novo("bloqueios_extras", "pessoa_id, tipo, data_inicio, hora_inicio", p, 1, Dia, "08:00")
            d.Novo("bloqueios_extras", "pessoa_id, tipo, data_inicio, hora_inicio", p, 0, Dia, "09:00")
            Using frm = Tela(Of frmREL_BLOQUEIOS_EXTRAS)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
                frm.cboPESSOA.SelectedValue = p
                Assert.Equal({"08:00"}, Cenario.Coluna(Relatorio(frm), "hora_inicio"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ResumoDeAcessosComOTempoDeTodos()
        Using d As New Cenario
            Dim c = d.Classificacao(), e = d.Equipamento()
            ' faltou has no access but must still be listed, so the report includes every person
            ' of the classification.
            Dim p = d.Pessoa("classificacao_id", c), faltou = d.Pessoa("classificacao_id", c)
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia, "11:30")
            Using frm = Tela(Of frmREL_RESUMO_ACESSOS)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
                frm.cboCLASSIFICACAO.SelectedValue = c
                Using j = Ok(frm)
                    Assert.Equal({d.Nome(p), d.Nome(faltou)}.OrderBy(Function(n) n), Nomes(j.Tabelas("datatable")))
                    ' TempoGeral is the total time, read from the "Variáveis" table the report
                    ' window also receives. p entered at 08:00 and again at 11:30, and 11:30 minus
                    ' 08:00 gives the expected 03:30:00.
                    Assert.Contains("03:30:00", j.Tabelas("Variáveis").Select("Variável = 'TempoGeral'")(0)("Valor"))
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub NumerosProvisoriosVencendoNoPeriodo()
        Using d As New Cenario
            Dim c = d.Classificacao()
            ' The first provisional number ends 5 days after Dia, inside the ten-day period typed
            ' below. The second ends after 50 days, outside it, so only p is expected.
            Dim p = d.Pessoa("classificacao_id", c, "n_provisorio", "0042", "provisorio_inicio", Dia, "provisorio_fim", Dia.AddDays(5))
            d.Pessoa("classificacao_id", c, "n_provisorio", "43", "provisorio_inicio", Dia, "provisorio_fim", Dia.AddDays(50))
            Using frm = Tela(Of frmREL_NUMEROS_PROVISORIOS)(d)
                ' The validity type is chosen before the dates are typed.
                frm.cboTIPO_VALIDADE.SelectedIndex = 1
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia.AddDays(10))
                frm.cboCLASSIFICACAO.SelectedValue = c
                Assert.Equal({d.Nome(p)}, Cenario.Coluna(Relatorio(frm), "nome"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PessoasDoHorario()
        Using d As New Cenario
            ' A schedule with a unique name, and one person attached to it; the report lists that
            ' person under it.
            Dim h = d.Novo("horarios", "nome", Unico("Horário"))
            Dim p = d.Pessoa("horario_id", h)
            Using frm = Tela(Of frmREL_DISTRIBUICAO_HORARIOS)(d)
                frm.cboHORARIO.SelectedValue = h
                Assert.Equal({d.Nome(p)}, Cenario.Coluna(Relatorio(frm), "nome"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub VeiculosAgrupadosPorPessoa()
        Using d As New Cenario
            ' Spaces from Unico are stripped to form a plate. Plate "B" is linked before "A", yet
            ' "A" is expected first, so the report sorts plates within the person.
            Dim p = d.Pessoa(), placa = Unico("P").Replace(" ", "")
            d.Liga("pessoas_veiculos", "pessoa_id, veiculo_id", p, d.Novo("veiculos", "placa", placa & "B"))
            d.Liga("pessoas_veiculos", "pessoa_id, veiculo_id", p, d.Novo("veiculos", "placa", placa & "A"))
            Using frm = Tela(Of frmREL_VEICULOS)(d)
                frm.cboTIPO.SelectedIndex = 2
                frm.cboPESSOA.SelectedValue = p
                Assert.Equal({placa & "A", placa & "B"}, Cenario.Coluna(Relatorio(frm), "placa"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ContasAReceberPagasDaPessoa()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' An 80 account paid in full on Dia and an unpaid 25 account for the same person. With
            ' payment-type index 1, one paid row is expected, and its pagto_tipo reads "Dinheiro".
            d.Pagamento(d.Conta(p, Dia, 80), Dia, 80)
            d.Conta(p, Dia, 25)
            Using frm = Tela(Of frmREL_CONTAS_RECEBER)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
                frm.cboPESSOA.SelectedValue = p
                frm.cboTIPO_PAGAMENTO.SelectedIndex = 1
                Assert.Equal({"Dinheiro"}, Cenario.Coluna(Relatorio(frm), "pagto_tipo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ContasDoPeriodoEmAtraso()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' One account is a day overdue and one is due today by the real clock. With type index
            ' 6 and status index 2, only the 25 one is expected.
            d.Conta(p, Today.AddDays(-1), 25)
            d.Conta(p, Today, 30)
            Using frm = Tela(Of frmREL_CONTAS_RECEBER)(d)
                frm.cboTIPO.SelectedIndex = 6
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Today.AddDays(-1), Today)
                frm.cboPESSOA.SelectedValue = p
                frm.cboSTATUS.SelectedIndex = 2
                Assert.Equal({25.0}, Relatorio(frm).Rows.Cast(Of DataRow).Select(Function(l) CDbl(l("valor"))))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ContasAPagarQuitadas()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' The first account has only forecast fields. The second also has vencimento and
            ' valor_total, and status index 1 keeps only it, shown as the text "20.00".
            d.Novo("contas_pagar", "pessoa_id, previsao_data, previsao_valor", p, Dia, 10)
            d.Novo("contas_pagar", "pessoa_id, previsao_data, previsao_valor, vencimento, valor_total", p, Dia, 20, Dia, 20)
            Using frm = Tela(Of frmREL_CONTAS_PAGAR)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
                frm.cboPESSOA.SelectedValue = p
                frm.cboSTATUS.SelectedIndex = 1
                Assert.Equal({"20.00"}, Cenario.Coluna(Relatorio(frm), "valor_total"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FluxoDeCaixaRealizadoDaConta()
        Using d As New Cenario
            ' The current account starts at 100, and a 40 payment lands on it the day after Dia.
            Dim cc = d.Novo("contas_correntes", "descricao, saldo_inicial", Unico("Banco"), 100)
            d.Pagamento(d.Conta(d.Pessoa(), Dia, 40), Dia.AddDays(1), 40, "conta_corrente_id", cc)
            Using frm = Tela(Of frmREL_FLUXO_CAIXA)(d)
                frm.cboTIPO.SelectedIndex = 1
                frm.cboTIPO_PERIODO.SelectedIndex = 1
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia.AddDays(2))
                frm.cboCONTA_CORRENTE.SelectedValue = cc
                ' Expected balances are 100 before the payment and 140 after it (100 + 40), in
                ' report order.
                Assert.Equal({100.0, 140.0}, Relatorio(frm).Rows.Cast(Of DataRow).Select(Function(l) CDbl(l("saldo"))))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub UltimoAcessoHaMaisDeDezDias()
        Using d As New Cenario
            Dim c = d.Classificacao(), e = d.Equipamento()
            Dim p = d.Pessoa("classificacao_id", c)
            d.Acesso(p, e, Dia, "08:00")
            ' The second person's access is at midnight of the real today, so with a limit of 10
            ' days only p, last seen on Dia, is listed. This holds only while Dia is more than 10
            ' days before the clock's today.
            d.Acesso(d.Pessoa("classificacao_id", c), e, Today, "00:00")
            Using frm = Tela(Of frmREL_ULTIMO_ACESSO)(d)
                frm.cboCLASSIFICACAO.SelectedValue = c
                frm.txtQUANTIDADE.Text = "10"
                Assert.Equal({d.Nome(p)}, Cenario.Coluna(Relatorio(frm), "nome"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ListaDePrecosDoTipo()
        Using d As New Cenario
            Dim t = d.Novo("produtos_tipos", "descricao", Unico("Tipo"))
            ' The prices are 2.5 and 7. Operator index 2 with the value 5 keeps only product "B"
            ' at 7.
            d.Novo("produtos", "codigo, descricao, tipo_produto_id, valor_venda", "A", Unico("Bala"), t, 2.5)
            d.Novo("produtos", "codigo, descricao, tipo_produto_id, valor_venda", "B", Unico("Suco"), t, 7)
            Using frm = Tela(Of frmREL_PRODUTOS)(d)
                frm.cboTIPO_PRODUTO.SelectedValue = t
                frm.cboPRECO_OPERADOR.SelectedIndex = 2
                frm.txtPRECO.Text = "5"
                Assert.Equal({"B"}, Cenario.Coluna(Relatorio(frm), "codigo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ChequesDoBanco()
        Using d As New Cenario
            Dim banco = d.Novo("bancos", "descricao", Unico("Banco"))
            Dim cheque = d.Novo("cheques", "n_cheque, banco_id, valor, bom_para", "000123", banco, 80, Dia.AddDays(10))
            ' The payment is of pagto_tipo 1 and points at the cheque. The report, filtered by
            ' bank and the day of the payment, lists the cheque number as stored, leading zeros
            ' kept.
            d.Pagamento(d.Conta(d.Pessoa(), Dia, 80), Dia, 80, "pagto_tipo", 1, "cheque_id", cheque)
            Using frm = Tela(Of frmREL_CHEQUES)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
                frm.cboBANCO.SelectedValue = banco
                Assert.Equal({"000123"}, Cenario.Coluna(Relatorio(frm), "n_cheque"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LiberacoesManuaisDoEquipamentoMarcado()
        Using d As New Cenario
            Dim e = d.Equipamento()
            d.Novo("liberacoes_manuais", "data, hora, equipamento_id, usuario_id, tipo_liberacao", Dia, Segundos("10:15"), e, 1, 0)
            d.Novo("liberacoes_manuais", "data, hora, equipamento_id, usuario_id, tipo_liberacao", Dia, Segundos("11:00"), d.Equipamento(), 1, 0)
            Using frm = Tela(Of frmREL_LIBERACOES_MANUAIS)(d)
                Periodo(frm.mskDATA_INI, frm.mskDATA_FIM, Dia, Dia)
                Using j = Ok(frm)
                    ' OK without any device ticked must warn and open no report. The same open
                    ' form is then used again below.
                    Assert.Contains(j.Textos, Function(t) t.Contains("Selecione ao menos um equipamento"))
                End Using
                Janelas.Marca(frm.clbEQUIPAMENTOS, e)
                ' After ticking e and pressing OK again, only the 10:15 release on that device is
                ' listed, as hora_formatada with seconds.
                Assert.Equal({"10:15:00"}, Cenario.Coluna(Relatorio(frm), "hora_formatada"))
            End Using
        End Using
    End Sub

End Class
