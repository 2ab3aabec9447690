Imports System.Windows.Forms
Imports Galnelia.ClubeWinforms

''' <summary>
''' The personal access screen (frmACESSOPESSOAL) on a screen under Xvfb, through its own
''' handlers as its buttons and links run them. Each test lists a person of its own on Cenario.Dia.
''' </summary>
Public Class AcessoPessoalTests

    ''' <summary>
    ''' Cenario.Dia is 10/03/2021, as the monitor tests' date and hour text shows, so the periods
    ''' typed as 10/03/2021 cover it.
    ''' </summary>
    Private Shared ReadOnly Dia As Date = Cenario.Dia

    ''' <summary>The screen, loaded, for the session of the scenario, with the period typed in.</summary>
    Private Shared Function Tela(ByVal d As Cenario, ByVal Inicio As String, ByVal Fim As String) As frmACESSOPESSOAL
        d.Telas()
        Dim frm As New frmACESSOPESSOAL()
        ' Show runs the form's Load, so the dates are typed only afterwards and replace whatever
        ' Load put in the masked boxes.
        frm.Show()
        frm.mskDATA_INI.Text = Inicio
        frm.mskDATA_FIM.Text = Fim
        Return frm
    End Function

    Private Shared Function Grade(ByVal frm As frmACESSOPESSOAL) As DataTable
        ' DirectCast gives Nothing while the grid is unbound and fails if it is bound to anything
        ' other than a DataTable.
        Return DirectCast(frm.dgvGRADE.DataSource, DataTable)
    End Function

    <Fact>
    Public Sub ListaOsAcessosDaPessoaNoPeriodo()
        Using d As New Cenario, j As New Janelas
            Dim p = d.Pessoa(), e = d.Equipamento()
            ' Of these three accesses only the two on Dia fall in 10/03–11/03; the one at
            ' Dia.AddDays(5), 15/03/2021, stays out, and the denied one counts both in the total
            ' and in the denied label.
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia, "17:30", Negado:=True)
            d.Acesso(p, e, Dia.AddDays(5), "08:00")
            Using frm = Tela(d, "10/03/2021", "11/03/2021")
                ' No button is pressed: the grid asserted next is filled once the person is
                ' chosen, with the period already typed.
                frm.cboNOME.SelectedValue = p

                ' hora_c holds the hour as text with seconds, so "08:00" given to d.Acesso reads
                ' back as 08:00:00.
                Assert.Equal({"08:00:00", "17:30:00"}, Cenario.Coluna(Grade(frm), "hora_c"))
                Assert.Equal("2", frm.lblTOTAL.Text)
                Assert.Equal("1", frm.lblNEGADOS.Text)
                ' Only date, hour, device and description are shown, the hour titled and beside the date.
                Dim visiveis = frm.dgvGRADE.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex)
                Assert.Equal({"Data", "Hora", "Equipamento", "Descrição"}, visiveis.Select(Function(c) c.HeaderText))
                ' Listing saves the period to the user settings as start and end joined by a
                ' semicolon.
                Assert.Equal("10/03/2021;11/03/2021", Galnelia.ClubeWinforms.My.MySettings.Default.UltimoPeriodoAcessoPessoal)
                Assert.True(frm.btnIMPRIMIR.Enabled)

                ' The handler is called by name through Janelas.Invoca, with Nothing as sender and
                ' arguments, and opens the person's record window.
                Janelas.Invoca(frm, "lnkCONSULTA_CADASTRO_LinkClicked", Nothing, Nothing)
                ' OpenForms keeps the order in which forms opened, so Last is the record window
                ' just opened.
                Dim ficha = Application.OpenForms.OfType(Of frmPESSOA_DADOS).Last
                Assert.Equal(d.Nome(p), ficha.txtNOME.Text)
                ficha.Close()

                ' A date no longer valid turns printing and export off again.
                frm.mskDATA_FIM.Text = ""
                Assert.False(frm.btnIMPRIMIR.Enabled)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SemPessoaOuSemPeriodoNadaELista()
        Using d As New Cenario, j As New Janelas
            Dim p = d.Pessoa()
            d.Acesso(p, d.Equipamento(), Dia, "08:00")
            Using frm = Tela(d, "10/03/2021", "10/03/2021")
                ' No person is chosen yet, so the first refresh stops at the person check, whose
                ' message is the last text Janelas kept.
                frm.btnATUALIZAR.PerformClick()
                Assert.Contains("Selecione uma pessoa corretamente", j.Textos.Last)

                ' With the start date cleared and the person set, the next refresh fails on the
                ' date instead, and the grid stays unbound and export off.
                frm.mskDATA_INI.Text = ""
                frm.cboNOME.SelectedValue = p
                frm.btnATUALIZAR.PerformClick()
                Assert.Contains("Você deve informar a data de início corretamente", j.Textos.Last)
                Assert.Null(frm.dgvGRADE.DataSource)
                Assert.False(frm.btnEXPORTAR.Enabled)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub IncluiAlteraEExcluiAcessoManual()
        ' Janelas gets DialogResult.Yes; the exclusion at the end is expected to remove the row,
        ' which takes a Yes to any question the screen asks.
        Using d As New Cenario, j As New Janelas(DialogResult.Yes)
            Dim p = d.Pessoa(), e = d.Equipamento()
            ' These accesses are made through the screen, not by d.Acesso, so their removal is
            ' registered with AoFim.
            d.AoFim("delete from eventos_acessos where pessoa_id = " & p)
            Using frm = Tela(d, "10/03/2021", "10/03/2021")
                frm.cboNOME.SelectedValue = p

                ' Incluir opens the entry fields; btnREG_OK saves what they hold and relists the
                ' grid.
                Janelas.Invoca(frm, "lnkINCLUIR_LinkClicked", Nothing, Nothing)
                frm.mskDATA.Text = "10/03/2021"
                frm.mskHORA.Text = "07:45:00"
                frm.cboEQUIPAMENTO.SelectedValue = e
                frm.cboREG_SENTIDO.SelectedValue = 1
                frm.txtDESC.Text = "Manual"
                frm.btnREG_OK.PerformClick()
                ' The hour is stored in seconds, so 07:45:00 is 7×3600 + 45×60 = 27900;
                ' tipo_acesso takes the value chosen in cboREG_SENTIDO and the manual entry is
                ' saved confirmed.
                Assert.Equal("27900 1 Manual true", Valor("select hora || ' ' || tipo_acesso || ' ' || descricao || ' ' || confirmado from eventos_acessos where pessoa_id = " & p))
                Assert.Equal({"07:45:00"}, Cenario.Coluna(Grade(frm), "hora_c"))

                ' Alterar and Excluir act on the current row, so a cell of row 0 is made current
                ' before each of them.
                frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows(0).Cells("data")
                Janelas.Invoca(frm, "lnkALTERAR_LinkClicked", Nothing, Nothing)
                Assert.Equal("Manual", frm.txtDESC.Text)
                frm.mskHORA.Text = "07:50:00"
                frm.cboREG_SENTIDO.SelectedValue = 2
                frm.btnREG_OK.PerformClick()
                Assert.Equal({"07:50:00"}, Cenario.Coluna(Grade(frm), "hora_c"))
                ' The hour is replaced rather than added, so the grid keeps one row, and the new
                ' direction 2 reaches tipo_acesso.
                Assert.Equal(2, CInt(Valor("select tipo_acesso from eventos_acessos where pessoa_id = " & p)))

                frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows(0).Cells("data")
                Janelas.Invoca(frm, "lnkEXCLUIR_LinkClicked", Nothing, Nothing)
                Assert.Equal(0L, Valor("select count(*) from eventos_acessos where pessoa_id = " & p))
                ' With the person's only access gone, the empty panel shows.
                Assert.True(frm.pnlVAZIO.Visible)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ExportaOsAcessosNoLayoutConfigurado()
        ' Spaces are removed from the unique name before it becomes a folder under the temp path;
        ' the folder is deleted at the end only when every assertion passes.
        Dim pasta = IO.Path.Combine(IO.Path.GetTempPath, Unico("export").Replace(" ", ""))
        IO.Directory.CreateDirectory(pasta)
        Using d As New Cenario, j As New Janelas
            ' The person gets n_identificador 4321, the value that the layout pads to six digits
            ' in the file.
            Dim p = d.Pessoa("n_identificador", "4321"), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:05")
            d.Acesso(p, e, Dia, "09:00", Negado:=True)
            ' The layout table is emptied now and again when the scene ends, so only the four rows
            ' entered below make up the layout.
            Executa("delete from layout_acesso_pessoal")
            d.AoFim("delete from layout_acesso_pessoal")

            ' The layout as the user sets it in frmCONFIG_LAYOUT: identifier in 6 digits, ";", the date.
            Using cfg As New frmCONFIG_LAYOUT()
                cfg.Show()
                ' The rows go in out of first-column order (2, 1, 3, 4), yet the expected file
                ' starts with INICIO on its own line, then the identifier, ';' and the date.
                cfg.dgvLAYOUT.Rows.Add(2, 5, "000000")
                cfg.dgvLAYOUT.Rows.Add(1, 0, "INICIO")
                cfg.dgvLAYOUT.Rows.Add(3, 3, ";")
                cfg.dgvLAYOUT.Rows.Add(4, 9, "ddMMyyyy")
                cfg.btnOK.PerformClick()
            End Using

            Using frm = Tela(d, "10/03/2021", "10/03/2021")
                frm.cboNOME.SelectedValue = p
                frm.btnEXPORTAR.PerformClick()
                ' The sample line uses 000123 and today's date, not the person's data; it shows
                ' the format, with the number padded to six digits as "000000" asks.
                Assert.Equal("000123;" & Today.ToString("ddMMyyyy"), frm.txtEXEMPLO_LAYOUT.Text)
                ' The system runs unregistered: Gerar stays off; its code is run here directly.
                Assert.False(frm.btnGERAR.Enabled)

                frm.txtARQUIVO.Text = pasta & "\acessos.txt"
                frm.chkARQ_PESSOA.Checked = True
                Janelas.Invoca(frm, "btnGERAR_Click", Nothing, Nothing)
                ' Carriage returns are removed and the end trimmed, so line endings don't matter:
                ' 4321 becomes 004321, 10/03/2021 becomes 10032021, and the two accesses, one of
                ' them denied, give a single data line.
                Assert.Equal("INICIO" & vbLf & "004321;10032021", IO.File.ReadAllText(IO.Path.Combine(pasta, "acessos.txt")).Replace(vbCr, "").TrimEnd)
                Assert.Contains("Arquivo gerado com êxito", j.Textos.Last)
            End Using
        End Using
        IO.Directory.Delete(pasta, True)
    End Sub

    <Fact>
    Public Sub ImprimeListagemEPresencasDaPessoa()
        Using d As New Cenario, j As New Janelas
            Dim p = d.Pessoa(), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia, "10:30")
            Using frm = Tela(d, "10/03/2021", "10/03/2021")
                frm.cboNOME.SelectedValue = p
                ' btnIMPRIMIR opens the choice of report; each option is then run with btnIMP_OK.
                frm.btnIMPRIMIR.PerformClick()

                frm.optLISTAGEM.Checked = True
                frm.btnIMP_OK.PerformClick()
                ' Janelas.Relatorio gives the tables keyed like the tabs StiReport.Show builds:
                ' each registered table by its name, and the variables under Variáveis in columns
                ' Variável and Valor.
                Dim dados = Janelas.Relatorio()
                ' The two accesses give two rows, each with the person's name.
                Assert.Equal({d.Nome(p), d.Nome(p)}, Cenario.Coluna(dados("datatable"), "nome"))
                Assert.StartsWith("De: 10/03/2021 até 10/03/2021", CStr(dados("Variáveis").Select("[Variável] = 'subtitulo'")(0)("Valor")))
                ' The OK button stays enabled after a report, so a second report runs from the
                ' same screen.
                Assert.True(frm.btnIMP_OK.Enabled)

                frm.optREL_PRESENCA.Checked = True
                frm.btnIMP_OK.PerformClick()
                ' The presence report gives one total for the day: from 08:00 to 10:30 is
                ' 02:30:00.
                Assert.Equal({"02:30:00"}, Cenario.Coluna(Janelas.Relatorio()("datatable"), "Total"))
            End Using
        End Using
    End Sub
End Class
