Imports Galnelia.Comum
Imports Galnelia.Clube

''' <summary>The access reports and the live access monitor (Relatorios .2 to .7, .12).</summary>
Public Class RelatoriosAcessosTests

    ''' <summary>
    ''' The reference day shared by all the Cenario tests.
    ''' </summary>
    Private Shared ReadOnly Dia As Date = Cenario.Dia

    <Fact>
    Public Sub UltimoAcessoConfirmadoDoMonitor()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            Dim id = d.Acesso(p, e, Dia, "08:00")
            ' An unconfirmed access a minute later is skipped, so the last confirmed id is the
            ' first one.
            d.Acesso(p, e, Dia, "08:01", Confirmado:=False)
            Assert.Equal(id, New Relatorios(d.Sessao).AcompanhamentosUltimoAcesso())
        End Using
    End Sub

    <Fact>
    Public Sub MonitorJuntaAcessosEEventosDoEquipamento()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            ' primeiro is the id passed below as the last one already shown.
            Dim primeiro = d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia, "09:00", Negado:=True)
            ' On another equipment, so the e filter leaves it out.
            d.Acesso(p, d.Equipamento(), Dia, "09:30")
            ' An event of equipment e at 08:30; hora is stored as seconds.
            d.Novo("eventos_registros", "data, hora, n_identificador, descricao, tipo, equipamento_id", Dia, Segundos("08:30"), "777", "Cartão não cadastrado", 0, e)
            Dim r As New Relatorios(d.Sessao)

            ' False for a first call, e as the equipment list, 0 as the last id, at most 10 rows.
            Dim dt = r.dtAcompanhamentos(False, e.ToString, "", 0, 10)
            ' Newest first, the 08:30 event from eventos_registros merged between the accesses;
            ' the denied 09:00 access is kept.
            Assert.Equal({"09:00:00", "08:30:00", "08:00:00"}, Cenario.Coluna(dt, "hora_formatada"))
            ' evento is True only for the row from eventos_registros.
            Assert.Equal({"False", "True", "False"}, Cenario.Coluna(dt, "evento"))

            ' Timer calls bring only the newer accesses, oldest first.
            dt = r.dtAcompanhamentos(True, e.ToString, "", primeiro, 10, True)
            Assert.Equal({"09:00:00"}, Cenario.Coluna(dt, "hora_formatada"))
        End Using
    End Sub

    <Fact>
    Public Sub AcessosDoDia()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            ' Tipo 2 marks this one as the other direction, picked alone by FiltroSentido 2.
            d.Acesso(p, e, Dia, "12:00", Tipo:=2)
            d.Acesso(p, e, Dia, "08:00")
            ' The next day, outside the report.
            d.Acesso(p, e, Dia.AddDays(1), "08:00")
            Dim r As New Relatorios(d.Sessao)
            Assert.Equal({"08:00:00", "12:00:00"}, Cenario.Coluna(r.DtAcessosDiario(Dia, PessoaID:=p).DT, "hora_c"))
            Assert.Equal({"12:00:00"}, Cenario.Coluna(r.DtAcessosDiario(Dia, PessoaID:=p, FiltroSentido:=2).DT, "hora_c"))
            ' The first access of the day is 08:00, though the 12:00 one was recorded first.
            Assert.Equal({"08:00:00"}, Cenario.Coluna(r.DtAcessosDiario(Dia, PessoaID:=p, SomentePrimeiroAcessoDoDia:=True).DT, "hora_c"))
            Dim q = d.Pessoa()
            d.Acesso(q, e, Dia, "08:00", Negado:=True)
            Dim liberado = d.Acesso(q, e, Dia, "08:00")
            ' The access type filter comes before picking the first access, so the allowed access
            ' is returned and not the denied one at the same minute.
            Assert.Equal({liberado.ToString}, Cenario.Coluna(r.DtAcessosDiario(Dia, PessoaID:=q, FiltroTipoAcesso:=2, SomentePrimeiroAcessoDoDia:=True).DT, "id"))
        End Using
    End Sub

    <Fact>
    Public Sub PresencaDoDiaSomaEntradasESaidas()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            ' Two pairs: 08:00 to 12:00 is 4 hours, 13:00 to 17:30 is 4:30, 8:30 in all.
            For Each h In {"08:00", "12:00", "13:00", "17:30"}
                d.Acesso(p, e, Dia, h)
            Next
            ' Denied, so it opens no third entry.
            d.Acesso(p, e, Dia, "18:00", Negado:=True)
            Dim dt = New Relatorios(d.Sessao).DtAcessosDiarioRelPresenca(Dia, PessoaID:=p).DT
            ' One row per person for the day.
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal({"08:00:00", "12:00:00", "13:00:00", "17:30:00", "08:30:00"},
                         {"Entrada1", "Saida1", "Entrada2", "Saida2", "Total"}.Select(Function(n) dt.Rows(0)(n).ToString))
            ' A person with no accesses gives no row even when only incomplete days are asked.
            Assert.Equal(0, New Relatorios(d.Sessao).DtAcessosDiarioRelPresenca(Dia, PessoaID:=d.Pessoa(), SomenteIncompletos:=True).DT.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AcessosPessoaisComDiasEmBranco()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia.AddDays(2), "09:00")
            ' blank days alone, the additional fields left at their default
            Dim dt = New Relatorios(d.Sessao).DtAcessosPessoal(Dia, Dia.AddDays(2), p, MostrarDiasEmBranco:=True).DT
            ' A blank day comes as a row whose hora is negative; mapped to "-1" here, it sits
            ' between the two days that have accesses.
            Assert.Equal({"08:00:00", "-1", "09:00:00"}, dt.Rows.Cast(Of DataRow).Select(Function(r) If(CInt(r("hora")) < 0, "-1", r("hora_c").ToString)))
            Assert.Equal({Dia, Dia.AddDays(1), Dia.AddDays(2)}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDate(r("data"))))
            ' The blank row carries the person's name too.
            Assert.All(Cenario.Coluna(dt, "nome"), Sub(n) Assert.Equal(d.Nome(p), n))
            Dim q = d.Pessoa()
            For Each h In {"08:00", "12:00", "18:00"}
                d.Acesso(q, e, Dia, h)
            Next
            d.Acesso(q, e, Dia.AddDays(2), "09:00")
            ' With SomentePrimeiraEUltima, 12:00 is dropped from the first day; the empty middle
            ' day still gets its blank row.
            dt = New Relatorios(d.Sessao).DtAcessosPessoal(Dia, Dia.AddDays(2), q, CamposAdicionais:=True, SomentePrimeiraEUltima:=True, MostrarDiasEmBranco:=True).DT
            Assert.Equal({"08:00:00", "18:00:00", "-1", "09:00:00"}, dt.Rows.Cast(Of DataRow).Select(Function(r) If(CInt(r("hora")) < 0, "-1", r("hora_c").ToString)))
        End Using
    End Sub

    <Fact>
    Public Sub PresencaPessoalPorDia()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia, "10:00")
            d.Acesso(p, e, Dia.AddDays(1), "08:00")
            d.Acesso(p, e, Dia.AddDays(1), "09:00")
            Dim dt = New Relatorios(d.Sessao).DtAcessosPessoalRelPresenca(Dia, Dia.AddDays(1), p, CamposAdicionais:=True).DT
            ' One total per day: 08:00 to 10:00 is 2 hours, 08:00 to 09:00 is 1 hour.
            Assert.Equal({"02:00:00", "01:00:00"}, Cenario.Coluna(dt, "Total"))
            ' total_pessoa on the last row adds the days up: 2 + 1 = 3 hours.
            Assert.Equal("03:00:00", dt.Rows(1)("total_pessoa"))
        End Using
    End Sub

    <Fact>
    Public Sub ArquivoDeExportacaoSegueOLayout()
        Using d As New Cenario
            Dim p = d.Pessoa("n_identificador", "4321"), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:05")
            d.Acesso(p, e, Dia, "09:00", Negado:=True)
            ' The layout table is emptied here and again in Finally, so only these eight rows
            ' shape the file.
            Executa("delete from layout_acesso_pessoal")
            ' header, sequence "000", separator, identifier in 6 digits, date, time, trailer
            For Each l In {"1, 0, 'INICIO'", "2, 2, '000'", "3, 3, ';'", "4, 5, '000000'", "5, 3, ';'", "6, 9, 'ddMMyyyy'", "7, 10, 'HHmm'", "8, 1, 'FIM'"}
                Executa("insert into layout_acesso_pessoal (ordem, campo, valor) values (" & l & ")")
            Next
            Try
                ' The same Periferico value is passed in both calls.
                Dim txt = New Relatorios(d.Sessao).ArquivoExportacaoAcessosPessoal(Dia, Dia, p, Periferico:=CType(255, TiposPerifericos)).ToString
                ' The line reads: sequence 001 for the first record, "004321" for 4321 padded to
                ' six digits, then date and time; the denied 09:00 access gives no line. NewLine
                ' is normalised to CRLF before comparing.
                Assert.Equal("INICIO" & vbCrLf & "001;004321;100320210805" & vbCrLf & "FIM", txt.Replace(Environment.NewLine, vbCrLf))
                Dim classif = d.Classificacao()
                d.Acesso(d.Pessoa("n_identificador", "5678", "classificacao_id", classif), e, Dia, "10:00")
                ' Person 0 with a classification exports everyone of that classification; the
                ' other file's person is not in it.
                txt = New Relatorios(d.Sessao).ArquivoExportacaoAcessosPessoal(Dia, Dia, 0, Periferico:=CType(255, TiposPerifericos), ClassificacaoID:=classif).ToString
                Assert.Equal("INICIO" & vbCrLf & "001;005678;100320211000" & vbCrLf & "FIM", txt.Replace(Environment.NewLine, vbCrLf))
            Finally
                Executa("delete from layout_acesso_pessoal")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub EstatisticaPorHoraDeMaiorMovimento()
        Using d As New Cenario
            Dim classif = d.Classificacao()
            Dim p = d.Pessoa("classificacao_id", classif), q = d.Pessoa("classificacao_id", classif), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:10")
            d.Acesso(q, e, Dia, "08:50")
            ' Denied, and the next-day access is outside the range, so only hour 08 is left.
            d.Acesso(q, e, Dia, "09:10", Negado:=True)
            d.Acesso(p, e, Dia.AddDays(1), "10:00")
            Dim dt = New Relatorios(d.Sessao).DtEstatisticaMaiorMovimento(Dia, Dia, ClassificacaoID:=classif).DT
            Assert.Equal({"08 horas"}, Cenario.Coluna(dt, "hora_f"))
            ' Two allowed accesses, from two people, in hour 08.
            Assert.Equal({"2"}, Cenario.Coluna(dt, "quant"))
        End Using
    End Sub

    <Fact>
    Public Sub InconformidadesSaoOsAcessosNaoConfirmados()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:00")
            ' Tipo 2 is shown as "Saída" on the unconfirmed row, the only one listed.
            d.Acesso(p, e, Dia, "09:00", Confirmado:=False, Tipo:=2)
            Dim dt = New Relatorios(d.Sessao).DtRelInconformidades(Dia, Dia, p, d.Nome(p), New List(Of String) From {e.ToString}).DT
            Assert.Equal({"09:00:00"}, Cenario.Coluna(dt, "hora"))
            Assert.Equal({"Saída"}, Cenario.Coluna(dt, "tipo_acesso"))
            ' The equipment column ends with " - " and the equipment's description.
            Assert.EndsWith(" - " & Valor("select descricao from equipamentos where id = " & e).ToString, dt.Rows(0)("equipamento").ToString)
        End Using
    End Sub

    <Fact>
    Public Sub ResumoDeAcessosContaTempoEQuemFaltou()
        Using d As New Cenario
            Dim classif = d.Classificacao()
            Dim p = d.Pessoa("classificacao_id", classif), faltou = d.Pessoa("classificacao_id", classif), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia, "11:30")
            ' An entry at 22:00 and its exit at 02:00 next day count 4 hours.
            d.Acesso(p, e, Dia.AddDays(1), "22:00")
            d.Acesso(p, e, Dia.AddDays(2), "02:00")
            Dim tempo As Long = 0
            Dim dt = New Relatorios(d.Sessao).DtRelResumoDeAcessos(Dia, Dia.AddDays(2), classif, 0, 0, 0, tempo, 0, False, -1, Relatorios.TiposSituacaoFinanceira.Todos).DT
            ' The person with no access is listed as well.
            Assert.Equal({d.Nome(p), d.Nome(faltou)}.OrderBy(Function(n) n), Cenario.Coluna(dt, "nome"))
            Dim linha = dt.Select("nome = '" & d.Nome(p) & "'")(0)
            ' All four accesses count, across three days.
            Assert.Equal(4, linha("n_acessos"))
            ' 08:00 to 11:30 is 3:30, plus 4:00 overnight, giving 7:30.
            Assert.Equal("07:30:00", linha("tempo_total"))
            ' No accesses gives "-" instead of a time.
            Assert.Equal("-", dt.Select("nome = '" & d.Nome(faltou) & "'")(0)("tempo_total"))
            Dim outra = d.Classificacao()
            For Each x In {d.Pessoa("classificacao_id", outra), d.Pessoa("classificacao_id", outra)}
                d.Acesso(x, e, Dia, "08:00")
                d.Acesso(x, e, Dia, "09:00")
            Next
            ' Set back to 0 so the second call starts from the same value as the first.
            tempo = 0
            dt = New Relatorios(d.Sessao).DtRelResumoDeAcessos(Dia, Dia, outra, 0, 0, 0, tempo, 0, False, -1, Relatorios.TiposSituacaoFinanceira.Todos).DT
            ' Each row holds that person's own hour, not a running sum.
            Assert.Equal({"01:00:00", "01:00:00"}, Cenario.Coluna(dt, "tempo_total"))
        End Using
    End Sub

    <Fact>
    Public Sub UltimoAcessoDeCadaPessoa()
        Using d As New Cenario
            Dim classif = d.Classificacao()
            Dim p = d.Pessoa("classificacao_id", classif), semAcesso = d.Pessoa("classificacao_id", classif), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia.AddDays(1), "07:00")
            ' Recorded after 07:00 but earlier in the day, so the latest access is still 07:00 on
            ' the next day.
            d.Acesso(p, e, Dia.AddDays(1), "06:00")
            Dim equip = Valor("select descricao from equipamentos where id = " & e).ToString

            Dim dt = New Relatorios(d.Sessao).RelatorioUltimoAcesso(0, classif, 0, 0, 0, 0, 0, True, 0, Nothing, 0).DT
            ' Shown as date, time, " - " and the equipment description; a person with no access
            ' gets an empty string.
            Assert.Equal({"11/03/2021 07:00:00 - " & equip, ""},
                         {p, semAcesso}.Select(Function(id) dt.Select("nome = '" & d.Nome(id) & "'")(0)("ultimo_acesso").ToString))
        End Using
    End Sub

End Class
