Imports System.Windows.Forms
Imports Galnelia.ClubeWinforms
Imports Galnelia.Comum

''' <summary>
''' The fingerprints of a person (frmPESSOA_DIGITAIS) through its own handlers, as its
''' buttons run them, on a screen under Xvfb. The desk scanner reads what the test puts in the
''' folder scanner beside the program; what a device was sent is read back from its memory.
''' </summary>
Public Class PessoaDigitaisTests
    Implements IDisposable

    Private Const HENRY7X As Integer = 3, ANVIZ As Integer = 20
    Private ReadOnly c As New Cenario
    Private ReadOnly mNumero As String = New Random().Next(100000000, 999999999).ToString
    Private ReadOnly mPessoaID As Integer
    Private ReadOnly mPasta As String

    Public Sub New()
        c.Telas()
        mPessoaID = c.Pessoa("n_identificador", mNumero)
        c.AoFim("delete from pessoas_digitais where pessoa_id = " & mPessoaID)
        ' The desk scanner is plugged in (its input folder is there), empty until a finger is put on it.
        mPasta = IO.Path.Combine(c.Sessao.CaminhoApp, "scanner")
        IO.Directory.CreateDirectory(mPasta)
    End Sub

    ''' <summary>The screen of this test's person, its Load run.</summary>
    Private Function Tela() As frmPESSOA_DIGITAIS
        Dim frm As New frmPESSOA_DIGITAIS()
        frm.InformaPessoa(mPessoaID)
        frm.Show()
        Return frm
    End Function

    ''' <summary>A finger on the scanner: a template of its own and its picture.</summary>
    Private Sub PoeDedo()
        IO.File.WriteAllBytes(IO.Path.Combine(mPasta, "digital.bin"), Guid.NewGuid.ToByteArray)
        Using imagem As New Drawing.Bitmap(8, 10)
            imagem.Save(IO.Path.Combine(mPasta, "digital.png"), Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>Incluir, two captures (the minimum), OK on the captures and OK on the record.</summary>
    Private Sub IncluiDigital(ByVal frm As frmPESSOA_DIGITAIS)
        frm.btnINCLUIR.PerformClick()
        PoeDedo()
        frm.cmdCAPTURAR.PerformClick()
        frm.cmdCAPTURAR.PerformClick()
        frm.cmdCAP_OK.PerformClick()
        frm.btnDIG_OK.PerformClick()
    End Sub

    ''' <summary>Sends (or deletes) the listed fingerprints on one device and waits for the worker thread.</summary>
    Private Shared Sub Comunica(ByVal frm As frmPESSOA_DIGITAIS, ByVal EquipamentoID As Integer, ByVal Excluir As Boolean)
        frm.btnCOM_ABRIR.PerformClick()
        frm.cmbEQUIPAMENTO.SelectedValue = EquipamentoID
        frm.optCOM_EXCLUIR.Checked = Excluir
        frm.btnCOM_OK.PerformClick()
        Dim comunicando = GetType(frmPESSOA_DIGITAIS).GetField("comunicando", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim limite As Date = Now.AddSeconds(30)
        While CBool(comunicando.GetValue(frm)) AndAlso Now < limite
            Application.DoEvents()
        End While
    End Sub

    <Fact>
    Public Sub Inclui_duas_digitais_envia_ao_equipamento_e_exclui_uma()
        Dim equip As Integer = c.Equipamento("tipo", HENRY7X)
        Dim frm As frmPESSOA_DIGITAIS = Tela()
        Dim memoria As MemoriaEquipamento = MemoriaEquipamento.DoEquipamento(equip)

        Using msg As New Janelas()
            IncluiDigital(frm)
            IncluiDigital(frm)
            Assert.Equal({"A", "B"}, frm.dgvGRADE.Rows.Cast(Of DataGridViewRow).Select(Function(l) l.Cells("dedo_nome").Value.ToString))
            Assert.Equal(mNumero & "-0," & mNumero & "-1", Valor("select string_agg(template_codigo, ',' order by dedo) from pessoas_digitais where pessoa_id = " & mPessoaID))

            Comunica(frm, equip, False)
            Assert.True(memoria.Digitais.ContainsKey(mNumero & "-0") AndAlso memoria.Digitais.ContainsKey(mNumero & "-1"))
            Assert.Equal(2L, Valor("select count(*) from pessoas_digitais_envios where data is not null and equipamento_id = " & equip))

            Comunica(frm, equip, True)
            Assert.False(memoria.Digitais.ContainsKey(mNumero & "-0") OrElse memoria.Digitais.ContainsKey(mNumero & "-1"))

            frm.btnEXCLUIR.PerformClick()
            frm.btnEXC_OK.PerformClick()
            Assert.Empty(msg.Textos)
        End Using

        Assert.Equal(1, frm.dgvGRADE.Rows.Count)
        Assert.Equal(mNumero & "-0", Valor("select template_codigo from pessoas_digitais where pessoa_id = " & mPessoaID))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Limite_de_digitais_contado_por_tipo_de_biometria()
        c.Equipamento("tipo", HENRY7X)
        c.Equipamento("tipo", ANVIZ)
        Dim digitais As New PessoasDigitais(c.Sessao)
        For dedo As Byte = 0 To 1
            Assert.Equal(PessoasDigitais.ResultadoGravacaoDigital.Sucesso, digitais.IncluirDigital(New PessoasDigitais.stuDIGITAL With {
                .PessoaID = mPessoaID, .MatriculaDigital = mNumero, .Dedo = dedo, .Template = Guid.NewGuid.ToByteArray,
                .TemplateCodigo = "Anviz-" & mNumero & "-" & dedo, .TipoBiometria = CInt(ScannersDigitais.TiposBiometrias.Anviz)}))
        Next
        Dim frm As frmPESSOA_DIGITAIS = Tela()

        ' Two kinds of device: Incluir asks which one; the Anviz holds 2 per person, a Henry 7x 10.
        frm.btnINCLUIR.PerformClick()
        Assert.True(frm.pnlSELECIONAR_EQUIP.Visible)
        frm.cmbSEL_EQUIP.SelectedIndex = frm.cmbSEL_EQUIP.FindStringExact("Anviz")
        Using msg As New Janelas()
            frm.cmdOK_SEL_EQUIP.PerformClick()
            Assert.Contains(msg.Textos, Function(t) t.Contains("limite máximo permitido pelo equipamento foi atingido"))
        End Using
        Assert.False(frm.pnlCAPTURA.Visible)

        frm.cmbSEL_EQUIP.SelectedIndex = frm.cmbSEL_EQUIP.FindStringExact("Henry 7x")
        frm.cmdOK_SEL_EQUIP.PerformClick()
        Assert.True(frm.pnlCAPTURA.Visible)
        Assert.Equal("A", frm.txtDEDO.Text)
        frm.cmdCAP_FECHAR.PerformClick()
        frm.btnDIG_FECHAR.PerformClick()
        frm.Close()
    End Sub

    ''' <summary>Apagar Última after a better capture: the best of the captures left is enrolled.</summary>
    <Fact>
    Public Sub Apagar_ultima_captura_inclui_a_melhor_das_restantes()
        c.Equipamento("tipo", HENRY7X)
        Dim frm As frmPESSOA_DIGITAIS = Tela()
        Dim primeira As Byte()

        Using msg As New Janelas()
            frm.btnINCLUIR.PerformClick()
            PoeDedo()
            IO.File.WriteAllText(IO.Path.Combine(mPasta, "qualidade.txt"), "40")
            primeira = IO.File.ReadAllBytes(IO.Path.Combine(mPasta, "digital.bin"))
            frm.cmdCAPTURAR.PerformClick()
            frm.cmdCAPTURAR.PerformClick()
            PoeDedo()
            IO.File.WriteAllText(IO.Path.Combine(mPasta, "qualidade.txt"), "90")
            frm.cmdCAPTURAR.PerformClick()
            frm.btnAPAGAR_ULTIMA.PerformClick()
            frm.cmdCAP_OK.PerformClick()
            frm.btnDIG_OK.PerformClick()
            Assert.Empty(msg.Textos)
        End Using

        Assert.Equal(primeira, CType(Valor("select template from pessoas_digitais where pessoa_id = " & mPessoaID), Byte()))
        frm.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If IO.Directory.Exists(mPasta) Then IO.Directory.Delete(mPasta, True)
        c.Dispose()
    End Sub
End Class
