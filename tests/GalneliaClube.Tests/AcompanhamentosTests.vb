Imports System.Windows.Forms
Imports Galnelia.ClubeWinforms

''' <summary>
''' The live access monitor (frmACOMP_ACESSOS, with frmACOMP_ACESSOS_DADOS and
''' frmACOMP_ACESSOS_AVISO) and the roll call (frmREL_LISTA_CHAMADA), through their own handlers
''' on a screen under Xvfb. The monitor watches only the test's own device.
''' </summary>
Public Class AcompanhamentosTests

    Private Shared ReadOnly Dia As Date = Cenario.Dia

    ''' <summary>The monitor, loaded for the scenario's session, with only the device checked and the filter applied.</summary>
    Private Shared Function Monitor(ByVal d As Cenario, ByVal EquipamentoID As Integer) As frmACOMP_ACESSOS
        ' d.Telas runs before the form exists so the monitor loads for the scenario's session.
        d.Telas()
        Dim frm As New frmACOMP_ACESSOS()
        frm.Show()
        ' Only the test's device is checked and applied, so accesses on devices of other tests
        ' never reach the grid.
        Janelas.Marca(frm.clbEQUIPAMENTOS, EquipamentoID)
        frm.btnATUALIZAR.PerformClick()
        Return frm
    End Function

    Private Shared Function Grade(ByVal frm As frmACOMP_ACESSOS) As DataTable
        ' DirectCast gives Nothing while the grid is unbound and fails for any source other than a
        ' DataTable.
        Return DirectCast(frm.dgvACESSOS.DataSource, DataTable)
    End Function

    ''' <summary>The one open window of the type.</summary>
    Private Shared Function Aberta(Of T As Form)() As T
        ' Single throws when no window of the type is open or more than one is, so each use also
        ' asserts there is exactly one.
        Return Application.OpenForms.OfType(Of T).Single
    End Function

    <Fact>
    Public Sub AcessoMonitoradoApareceEAbreSeusDados()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento()
            Using frm = Monitor(d, e)
                ' The grid starts empty because the access is added only after the monitor's first
                ' load.
                Assert.Equal(0, frm.dgvACESSOS.Rows.Count)
                d.Acesso(p, e, Dia, "08:00", Negado:=True)

                ' The timer's handler is called directly with the form as sender instead of
                ' waiting for the timer, and it picks up the access added after the load.
                Janelas.Invoca(frm, "tmrACESSOS_Tick", frm, EventArgs.Empty)
                Assert.Equal({d.Nome(p)}, Cenario.Coluna(Grade(frm), "nome"))

                ' DataGridViewCellEventArgs(0, 0) is column 0 of row 0, the only row.
                Janelas.Invoca(frm, "dgvACESSOS_CellDoubleClick", frm, New DataGridViewCellEventArgs(0, 0))
                Using dados = Aberta(Of frmACOMP_ACESSOS_DADOS)()
                    Assert.Equal(d.Nome(p), dados.txtNOME.Text)
                    ' The text joins Dia and the access hour with " - ", and the hour carries
                    ' seconds.
                    Assert.Equal("10/03/2021 - 08:00:00", dados.txtDATA_HORA.Text)

                    ' Liberar followed by OK writes the immediate release to the person's record,
                    ' read back from liberacao_imediata.
                    dados.btnLIBERAR.PerformClick()
                    dados.btnOK.PerformClick()
                    Assert.True(CBool(Valor("select liberacao_imediata from pessoas where id = " & p)))
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AvisoSoDaPessoaComMensagemEspecifica()
        Using d As New Cenario
            Dim p = d.Pessoa(), q = d.Pessoa(), e = d.Equipamento()
            ' Only p has a specific message, so q's accesses open no warning.
            d.Novo("mensagens_especificas", "pessoa_id, mensagem_popup", p, "Procure a secretaria")
            ' q's 07:00 access exists before the monitor opens, so the first load lists it.
            d.Acesso(q, e, Dia, "07:00")
            Using frm = Monitor(d, e)
                d.Acesso(q, e, Dia, "08:00")
                d.Acesso(p, e, Dia, "08:01")

                Janelas.Invoca(frm, "tmrACESSOS_Tick", frm, EventArgs.Empty)
                ' Two ticks leave three rows, so the second tick adds nothing again; the newest
                ' come first: p at 08:01, q at 08:00, q at 07:00.
                Janelas.Invoca(frm, "tmrACESSOS_Tick", frm, EventArgs.Empty)
                Assert.Equal({d.Nome(p), d.Nome(q), d.Nome(q)}, Cenario.Coluna(Grade(frm), "nome"))
                ' Aberta finds exactly one warning window, the one for p.
                Using aviso = Aberta(Of frmACOMP_ACESSOS_AVISO)()
                    Assert.Equal(d.Nome(p), aviso.lblORIGEM.Text)
                    Assert.Equal("Procure a secretaria", aviso.txtAVISO.Text)
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EventoDoEquipamentoAbreSeuRegistro()
        Using d As New Cenario
            Dim p = d.Pessoa(), e = d.Equipamento(), outro = d.Equipamento()
            Using frm = Monitor(d, e)
                ' Events in eventos_registros show in the grid too, their descricao in the tipo
                ' column.
                d.Novo("eventos_registros", "data, hora, n_identificador, descricao, tipo, equipamento_id, pessoa_id", Dia, Galnelia.Comum.Segundos("08:30"), "777", "Cartão bloqueado", 0, e, p)
                ' one of a device not checked stays out, as on the first load
                d.Novo("eventos_registros", "data, hora, n_identificador, descricao, tipo, equipamento_id, pessoa_id", Dia, Galnelia.Comum.Segundos("08:31"), "778", "Porta aberta", 0, outro, p)

                Janelas.Invoca(frm, "tmrACESSOS_Tick", frm, EventArgs.Empty)
                Assert.Equal({"Cartão bloqueado"}, Cenario.Coluna(Grade(frm), "tipo"))

                ' Double-clicking the event opens the same data window, filled with the event's
                ' identifier and person.
                Janelas.Invoca(frm, "dgvACESSOS_CellDoubleClick", frm, New DataGridViewCellEventArgs(0, 0))
                Using dados = Aberta(Of frmACOMP_ACESSOS_DADOS)()
                    Assert.Equal("777", dados.txtN_IDENTIFICADOR.Text)
                    Assert.Equal(d.Nome(p), dados.txtNOME.Text)
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ListaDeChamadaDaTurmaNoPeriodo()
        Using d As New Cenario
            Dim turma = Unico("Turma"), t = d.Novo("turmas", "nome", turma)
            Dim p = d.Pessoa(), q = d.Pessoa()
            ' A third person outside the class must not appear in the list.
            d.Pessoa()
            d.Liga("pessoas_turmas", "pessoa_id, turma_id", p, t)
            d.Liga("pessoas_turmas", "pessoa_id, turma_id", q, t)
            ' The roll call gets its session from modPRINCIPAL.DLLSessao instead of through
            ' d.Telas.
            modPRINCIPAL.DLLSessao = d.Sessao
            Using frm As New frmREL_LISTA_CHAMADA()
                frm.Show()
                frm.cboTURMA.SelectedValue = t
                frm.mskDATA_INI.Text = "10/03/2021"
                frm.mskDATA_FIM.Text = "12/03/2021"
                ' Janelas wraps only the OK click, and its tables are read inside that Using.
                Using j As New Janelas
                    frm.btnOK.PerformClick()
                    ' Only the two class members appear, in name order.
                    Assert.Equal({d.Nome(p), d.Nome(q)}.OrderBy(Function(n) n), Cenario.Coluna(j.Tabelas("datatable"), "nome"))
                    ' Each variable row holds the name then the value, and the rows become a
                    ' dictionary keyed by name.
                    Dim variaveis = j.Tabelas("Variáveis").Rows.Cast(Of DataRow).ToDictionary(Function(l) CStr(l(0)), Function(l) CStr(l(1)))
                    Assert.Equal("Período: De 10/03/2021 até 12/03/2021. Turma: " & turma, variaveis("Subtitulo"))
                    ' 10/03 to 12/03 is three days, so data1 to data3 hold day/month and there is
                    ' no data4.
                    Assert.Equal({"10/03", "11/03", "12/03"}, {variaveis("data1"), variaveis("data2"), variaveis("data3")})
                    Assert.False(variaveis.ContainsKey("data4"))
                End Using
            End Using
        End Using
    End Sub
End Class
