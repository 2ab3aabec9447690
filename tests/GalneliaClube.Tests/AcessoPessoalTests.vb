Imports System.Windows.Forms
Imports Galnelia.ClubeWinforms

''' <summary>
''' Issue 11: the personal access screen (frmACESSOPESSOAL) on a screen under Xvfb, through its own
''' handlers as its buttons and links run them. Each test lists a person of its own on Cenario.Dia.
''' </summary>
Public Class AcessoPessoalTests

    Private Shared ReadOnly Dia As Date = Cenario.Dia

    ''' <summary>The screen, loaded, for the session of the scenario, with the period typed in.</summary>
    Private Shared Function Tela(ByVal d As Cenario, ByVal Inicio As String, ByVal Fim As String) As frmACESSOPESSOAL
        modPRINCIPAL.DLLSessao = d.Sessao
        ' Not the club's mode: Abre_Form shows the screens on their own, without the main window.
        modPRINCIPAL.DLLSessao.TipoSistema = Galnelia.Comum.TiposSistema.CONSUMO
        Dim frm As New frmACESSOPESSOAL()
        frm.Show()
        frm.mskDATA_INI.Text = Inicio
        frm.mskDATA_FIM.Text = Fim
        Return frm
    End Function

    ''' <summary>Runs a handler the designer joins (links have no PerformClick; btnGERAR stays disabled unregistered).</summary>
    Private Shared Sub Clica(ByVal frm As Form, ByVal Handler As String)
        frm.GetType.GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {Nothing, Nothing})
    End Sub

    Private Shared Function Grade(ByVal frm As frmACESSOPESSOAL) As DataTable
        Return DirectCast(frm.dgvGRADE.DataSource, DataTable)
    End Function

    <Fact>
    Public Sub ListaOsAcessosDaPessoaNoPeriodo()
        Using d As New Cenario, janelas As New Janelas
            Dim p = d.Pessoa(), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia, "17:30", Negado:=True)
            d.Acesso(p, e, Dia.AddDays(5), "08:00")
            Using frm = Tela(d, "10/03/2021", "11/03/2021")
                frm.cboNOME.SelectedValue = p

                Assert.Equal({"08:00:00", "17:30:00"}, Cenario.Coluna(Grade(frm), "hora_c"))
                Assert.Equal("2", frm.lblTOTAL.Text)
                Assert.Equal("1", frm.lblNEGADOS.Text)
                ' Only date, hour, device and description are shown, the hour titled and beside the date.
                Dim visiveis = frm.dgvGRADE.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex)
                Assert.Equal({"Data", "Hora", "Equipamento", "Descrição"}, visiveis.Select(Function(c) c.HeaderText))
                Assert.Equal("10/03/2021;11/03/2021", Galnelia.ClubeWinforms.My.MySettings.Default.UltimoPeriodoAcessoPessoal)
                Assert.True(frm.btnIMPRIMIR.Enabled)

                Clica(frm, "lnkCONSULTA_CADASTRO_LinkClicked")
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
        Using d As New Cenario, janelas As New Janelas
            Dim p = d.Pessoa()
            d.Acesso(p, d.Equipamento(), Dia, "08:00")
            Using frm = Tela(d, "10/03/2021", "10/03/2021")
                frm.btnATUALIZAR.PerformClick()
                Assert.Contains("Selecione uma pessoa corretamente", janelas.Textos.Last)

                frm.mskDATA_INI.Text = ""
                frm.cboNOME.SelectedValue = p
                frm.btnATUALIZAR.PerformClick()
                Assert.Contains("Você deve informar a data de início corretamente", janelas.Textos.Last)
                Assert.Null(frm.dgvGRADE.DataSource)
                Assert.False(frm.btnEXPORTAR.Enabled)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub IncluiAlteraEExcluiAcessoManual()
        Using d As New Cenario, janelas As New Janelas(DialogResult.Yes)
            Dim p = d.Pessoa(), e = d.Equipamento()
            d.AoFim("delete from eventos_acessos where pessoa_id = " & p)
            Using frm = Tela(d, "10/03/2021", "10/03/2021")
                frm.cboNOME.SelectedValue = p

                Clica(frm, "lnkINCLUIR_LinkClicked")
                frm.mskDATA.Text = "10/03/2021"
                frm.mskHORA.Text = "07:45:00"
                frm.cboEQUIPAMENTO.SelectedValue = e
                frm.cboREG_SENTIDO.SelectedValue = 1
                frm.txtDESC.Text = "Manual"
                frm.btnREG_OK.PerformClick()
                Assert.Equal("27900 1 Manual true", Valor("select hora || ' ' || tipo_acesso || ' ' || descricao || ' ' || confirmado from eventos_acessos where pessoa_id = " & p))
                Assert.Equal({"07:45:00"}, Cenario.Coluna(Grade(frm), "hora_c"))

                frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows(0).Cells("data")
                Clica(frm, "lnkALTERAR_LinkClicked")
                Assert.Equal("Manual", frm.txtDESC.Text)
                frm.mskHORA.Text = "07:50:00"
                frm.cboREG_SENTIDO.SelectedValue = 2
                frm.btnREG_OK.PerformClick()
                Assert.Equal({"07:50:00"}, Cenario.Coluna(Grade(frm), "hora_c"))
                Assert.Equal(2, CInt(Valor("select tipo_acesso from eventos_acessos where pessoa_id = " & p)))

                frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows(0).Cells("data")
                Clica(frm, "lnkEXCLUIR_LinkClicked")
                Assert.Equal(0L, Valor("select count(*) from eventos_acessos where pessoa_id = " & p))
                Assert.True(frm.pnlVAZIO.Visible)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ExportaOsAcessosNoLayoutConfigurado()
        Dim pasta = IO.Path.Combine(IO.Path.GetTempPath, Unico("export").Replace(" ", ""))
        IO.Directory.CreateDirectory(pasta)
        Using d As New Cenario, janelas As New Janelas
            Dim p = d.Pessoa("n_identificador", "4321"), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:05")
            d.Acesso(p, e, Dia, "09:00", Negado:=True)
            Executa("delete from layout_acesso_pessoal")
            d.AoFim("delete from layout_acesso_pessoal")

            ' The layout as the user sets it in frmCONFIG_LAYOUT: identifier in 6 digits, ";", the date.
            Using cfg As New frmCONFIG_LAYOUT()
                cfg.Show()
                cfg.dgvLAYOUT.Rows.Add(2, 5, "000000")
                cfg.dgvLAYOUT.Rows.Add(1, 0, "INICIO")
                cfg.dgvLAYOUT.Rows.Add(3, 3, ";")
                cfg.dgvLAYOUT.Rows.Add(4, 9, "ddMMyyyy")
                cfg.btnOK.PerformClick()
            End Using

            Using frm = Tela(d, "10/03/2021", "10/03/2021")
                frm.cboNOME.SelectedValue = p
                frm.btnEXPORTAR.PerformClick()
                Assert.Equal("000123;" & Today.ToString("ddMMyyyy"), frm.txtEXEMPLO_LAYOUT.Text)
                ' The system runs unregistered: Gerar stays off; its code is run here directly.
                Assert.False(frm.btnGERAR.Enabled)

                frm.txtARQUIVO.Text = pasta & "\acessos.txt"
                frm.chkARQ_PESSOA.Checked = True
                Clica(frm, "btnGERAR_Click")
                Assert.Equal("INICIO" & vbLf & "004321;10032021", IO.File.ReadAllText(IO.Path.Combine(pasta, "acessos.txt")).Replace(vbCr, "").TrimEnd)
                Assert.Contains("Arquivo gerado com êxito", janelas.Textos.Last)
            End Using
        End Using
        IO.Directory.Delete(pasta, True)
    End Sub

    <Fact>
    Public Sub ImprimeListagemEPresencasDaPessoa()
        Using d As New Cenario, janelas As New Janelas
            Dim p = d.Pessoa(), e = d.Equipamento()
            d.Acesso(p, e, Dia, "08:00")
            d.Acesso(p, e, Dia, "10:30")
            Using frm = Tela(d, "10/03/2021", "10/03/2021")
                frm.cboNOME.SelectedValue = p
                frm.btnIMPRIMIR.PerformClick()

                frm.optLISTAGEM.Checked = True
                frm.btnIMP_OK.PerformClick()
                Dim dados = Relatorio()
                Assert.Equal({d.Nome(p), d.Nome(p)}, Cenario.Coluna(dados("datatable"), "nome"))
                Assert.StartsWith("De: 10/03/2021 até 10/03/2021", CStr(dados("Variáveis").Select("[Variável] = 'subtitulo'")(0)("Valor")))
                Assert.True(frm.btnIMP_OK.Enabled)

                frm.optREL_PRESENCA.Checked = True
                frm.btnIMP_OK.PerformClick()
                Assert.Equal({"02:30:00"}, Cenario.Coluna(Relatorio()("datatable"), "Total"))
            End Using
        End Using
    End Sub

    ''' <summary>The tables of the report window the stand-in opened last (by tab), which is closed.</summary>
    Private Shared Function Relatorio() As Dictionary(Of String, DataTable)
        Dim janela = Application.OpenForms.Cast(Of Form).Last(Function(f) TypeOf f.Controls(0) Is TabControl)
        Dim abas = DirectCast(janela.Controls(0), TabControl).TabPages.Cast(Of TabPage)
        Dim tabelas = abas.ToDictionary(Function(a) a.Text, Function(a) DirectCast(DirectCast(a.Controls(0), DataGridView).DataSource, DataTable))
        janela.Close()
        Return tabelas
    End Function

    ''' <summary>
    ''' Answers the message boxes a handler opens: a timer on the test's thread gives each one, once,
    ''' the answer and keeps what it said in Textos.
    ''' </summary>
    Private Class Janelas
        Implements IDisposable

        Private WithEvents mTimer As New Timer With {.Interval = 50}
        Private ReadOnly mResposta As DialogResult
        Private ReadOnly mVistas As New List(Of Form)
        Public ReadOnly Textos As New List(Of String)

        Public Sub New(Optional ByVal Resposta As DialogResult = DialogResult.OK)
            mResposta = Resposta
            mTimer.Start()
        End Sub

        Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.Modal AndAlso f.Visible AndAlso Not mVistas.Contains(f) Then
                    mVistas.Add(f)
                    Dim campos = f.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Textos.Add(String.Join(" ", campos.Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) CStr(c.GetValue(f)))))
                    f.DialogResult = mResposta
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mTimer.Dispose()
        End Sub
    End Class
End Class
