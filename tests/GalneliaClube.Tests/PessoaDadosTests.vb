Imports System.Windows.Forms
Imports Galnelia.ClubeWinforms

''' <summary>
''' The person record (frmPESSOA_DADOS) through its own handlers, as its buttons run
''' them, on a screen under Xvfb. Each test uses a classification and a level of its own.
''' </summary>
Public Class PessoaDadosTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own Cenario, classification
    ''' and level.
    ''' </summary>
    Private ReadOnly d As New Cenario
    ''' <summary>
    ''' Field initializers run in order, so the Cenario exists before the classification and the
    ''' level are created.
    ''' </summary>
    Private ReadOnly mClassifID As Integer = d.Classificacao()
    Private ReadOnly mNivelID As Integer = d.Novo("niveis", "descricao", Unico("Nível"))
    Private Shared ReadOnly mSorteio As New Random

    Public Sub New()
        d.Telas()
        ' The people the screen saves in this test's classification, and what it writes about them.
        d.AoFim("delete from pessoas where classificacao_id = " & mClassifID)
        For Each tabela In {"numeros_historico", "classificacao_historico", "pessoas_fotos", "pessoas_dependentes"}
            d.AoFim("delete from " & tabela & " where pessoa_id in (select id from pessoas where classificacao_id = " & mClassifID & ")")
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the instance after each test, and that is when the Cenario is disposed.
        d.Dispose()
    End Sub

    Private Shared Function NovoNumero() As String
        ' The Random is shared by every instance, so calls are locked; Random is not made for
        ' calls from several threads at once.
        SyncLock mSorteio
            ' The result is a nine-digit number from 100000000 to 999999998, because the upper
            ' bound is exclusive.
            Return mSorteio.Next(100000000, 999999999).ToString
        End SyncLock
    End Function

    ''' <summary>A person of this test's classification and level, to be found by the screen.</summary>
    Private Function NovaPessoa(ByVal NIdentificador As String) As Integer
        ' With this test's classification, the person is covered by the cleanups registered in the
        ' constructor.
        Return d.Pessoa("classificacao_id", mClassifID, "nivel_id", mNivelID, "n_identificador", NIdentificador)
    End Function

    ''' <summary>The record on screen, its Load run.</summary>
    Private Shared Function Ficha() As frmPESSOA_DADOS
        Dim frm As New frmPESSOA_DADOS()
        ' Show runs the form's Load, which fills the lists the tests select from.
        frm.Show()
        Return frm
    End Function

    ''' <summary>What a user types for a new person: name, number, this test's classification, active, by level.</summary>
    Private Sub Preenche(ByVal frm As frmPESSOA_DADOS, ByVal Nome As String, ByVal NIdentificador As String)
        frm.txtNOME.Text = Nome
        frm.txtMATRICULA.Text = NIdentificador
        frm.cboCLASSIF.SelectedValue = mClassifID
        frm.cboESTADO.SelectedIndex = 0
        frm.cboHORARIO.SelectedIndex = 0
        frm.cboNIVEL.SelectedValue = mNivelID
    End Sub

    <Fact>
    Public Sub Inclui_pessoa_com_dois_numeros_e_foto()
        Dim nome As String = Unico("Ana")
        ' The identifier and the provisional number are both expected in numeros_historico, which
        ' makes 2 rows.
        Dim numero As String = NovoNumero(), provisorio As String = NovoNumero()
        Dim frm As frmPESSOA_DADOS = Ficha()
        Preenche(frm, nome, numero)
        frm.txtPROVISORIO.Text = provisorio

        ' No capture program beside the test: the photo comes from frmFOTO, where the user picks a picture.
        frm.btnALTERAR.PerformClick()
        ' The handler answers frmFOTO as a user picking a picture would: a blank 16×12 bitmap and
        ' OK.
        Using New Janelas(Sub(f)
                               Dim foto = DirectCast(f, frmFOTO)
                               foto.picFOTO.Image = New Drawing.Bitmap(16, 12)
                               foto.DialogResult = DialogResult.OK
                           End Sub)
            frm.cmdFOTO_OK.PerformClick()
        End Using
        Assert.NotNull(frm.imgFOTO.Image)

        frm.btnCONCLUIR.PerformClick()

        ' The name is unique, so this finds the new person alone.
        Dim id As Integer = CInt(Valor("select id from pessoas where nome = '" & nome & "'"))
        Assert.Equal(provisorio, Valor("select n_provisorio from pessoas where id = " & id).ToString)
        Assert.Equal(numero, Valor("select n_identificador from pessoas where id = " & id).ToString)
        Assert.Equal(2L, CLng(Valor("select count(*) from numeros_historico where pessoa_id = " & id)))
        Assert.Equal(1L, CLng(Valor("select count(*) from pessoas_fotos where imagem is not null and pessoa_id = " & id)))
        ' A successful Concluir closes and disposes the record.
        Assert.True(frm.IsDisposed)
    End Sub

    <Fact>
    Public Sub Localiza_e_altera_pessoa()
        Dim numero As String = NovoNumero()
        Dim id As Integer = NovaPessoa(numero)
        Dim frm As frmPESSOA_DADOS = Ficha()
        ' Carrega_dados loads the person into the fields, so the number and the level show on
        ' screen.
        frm.Carrega_dados(id)
        Assert.Equal(numero, frm.txtMATRICULA.Text)
        Assert.Equal(mNivelID, CInt(frm.cboNIVEL.SelectedValue))

        Dim novoNome As String = Unico("Bruno Alterado")
        frm.txtNOME.Text = novoNome
        frm.btnCONCLUIR.PerformClick()

        Assert.Equal(novoNome, Valor("select nome from pessoas where id = " & id).ToString)
        ' The change is stamped with user id 1 in alteracao_usu_id.
        Assert.Equal(1, CInt(Valor("select alteracao_usu_id from pessoas where id = " & id)))
    End Sub

    <Fact>
    Public Sub Numero_repetido_recusado()
        Dim numero As String = NovoNumero()
        NovaPessoa(numero)
        Dim frm As frmPESSOA_DADOS = Ficha()
        ' The new person is given the number the existing person already holds.
        Preenche(frm, Unico("Outra Carla"), numero)

        Using msg As New Janelas()
            frm.btnCONCLUIR.PerformClick()
            Assert.Contains(msg.Textos, Function(t) t.Contains("Já existe uma pessoa cadastrada com este Nº Identificador"))
        End Using

        ' After the refusal, one person still holds the number and the record stays open for
        ' correction.
        Assert.Equal(1L, CLng(Valor("select count(*) from pessoas where n_identificador = '" & numero & "'")))
        Assert.False(frm.IsDisposed)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Dependente_incluido_fica_ligado_ao_titular()
        Dim titular As Integer = NovaPessoa(NovoNumero())
        Dim nomeDependente As String = Unico("Dependente")
        Dim frm As frmPESSOA_DADOS = Ficha()
        frm.Carrega_dados(titular)

        ' The link's handler is run by reflection with a null sender and null arguments; it must
        ' show the dependents panel.
        Janelas.Invoca(frm, "lnkDEPENDENTES_LinkClicked", Nothing, Nothing)
        Assert.True(frm.pnlDEPENDENTES.Visible)
        frm.btnDEPENDENTES_INCLUIR.PerformClick()
        frm.optDEPENDENTE_INCLUIR.Checked = True
        ' The new dependent is filled and saved in the record the button opens over this one.
        Using New Janelas(Sub(f)
                               Dim dependente = DirectCast(f, frmPESSOA_DADOS)
                               Preenche(dependente, nomeDependente, NovoNumero())
                               dependente.btnCONCLUIR.PerformClick()
                           End Sub)
            ' The button opens a second frmPESSOA_DADOS as a modal window, and the handler fills
            ' and concludes it there.
            frm.btnOK_DEPENDENTES_ACAO.PerformClick()
        End Using
        ' The saved dependent shows as the only row of the dependents grid.
        Assert.Equal(1, frm.dgvDEPENDENTES.Rows.Count)

        ' Concluding the holder's record writes the link that pessoas_dependentes is checked for
        ' below.
        frm.btnCONCLUIR.PerformClick()

        Dim dependenteID As Integer = CInt(Valor("select id from pessoas where nome = '" & nomeDependente & "'"))
        Assert.Equal(CLng(titular), CLng(Valor("select pessoa_id from pessoas_dependentes where dependente_id = " & dependenteID)))
    End Sub

    ''' <summary>With no photo types the record still loads (the lists after the photo list are filled).</summary>
    <Fact>
    Public Sub Ficha_abre_sem_tipos_de_foto()
        ' The current rows are kept as JSON, and an end action inserts them back with their own
        ' identity values, which OVERRIDING SYSTEM VALUE allows.
        d.AoFim("insert into fotos_cadastro overriding system value select * from json_populate_recordset(null::fotos_cadastro, " &
                Cenario.L(Valor("select coalesce(json_agg(f), '[]')::text from fotos_cadastro f")) & ")")
        ' The table is emptied before the record opens.
        Executa("delete from fotos_cadastro")
        Dim frm As frmPESSOA_DADOS = Ficha()
        Assert.Equal(0, frm.cboFOTOS.Items.Count)
        ' The sex list still has its two entries, so Load went on past the empty photo list.
        Assert.Equal(2, frm.cboSEXO.Items.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Ficha_de_inscricao_com_os_dados_da_pessoa()
        ' The template's <NOME> and <EMPRESA> placeholders are replaced with the person's data.
        d.Config("FichaInscricaoRTF", "{\rtf1 Ficha de <NOME> - <EMPRESA>}")
        Dim id As Integer = NovaPessoa(NovoNumero())
        Dim frm As frmPESSOA_DADOS = Ficha()
        frm.Carrega_dados(id)

        Using relatorio As New Janelas()
            Janelas.Invoca(frm, "lnkREL_FICHA_INSCRICAO_LinkClicked", Nothing, Nothing)
            ' The window's text must show the person's name, and "Clube" in place of the company.
            Assert.Contains(relatorio.Textos, Function(t) t.Contains("Ficha de " & d.Nome(id) & " - Clube"))
        End Using
        frm.Close()
    End Sub
End Class
