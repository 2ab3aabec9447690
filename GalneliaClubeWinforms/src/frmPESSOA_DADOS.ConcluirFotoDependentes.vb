' Backs the person record form's secondary actions: side panels, the linked status, schedule and
' level combos, date buttons, photo capture, the dependents list, card reading and the final save.
' Several actions that open related forms first call EnviaDados and stop when it returns False, so
' they act on the person whose id is in xID_PESSOA. Photos are kept in arrFOTOS, indexed in step
' with the cboFOTOS items, and mudouFoto flags each slot that was replaced. AtivarFiltroClassif,
' when called, ties the form to one classification, which btnCONCLUIR_Click later uses to pick
' which list form to refresh after saving.
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Comum

Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exibe uma mensagem de erro
    ''' </summary>
    ''' <param name="mensagem">A mensagem de erro</param>
    ''' <param name="adicionais">Indica se a aba de dados adicionais deve ser aberta ou não</param>
    ''' <param name="componente">O componente que receberá o foco após o fechamento da mensagem</param>
    Private Sub Mens_erro(ByVal mensagem As String, ByVal adicionais As Boolean, Optional ByVal componente As Control = Nothing)
        MessageBox.Show(mensagem, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        ' The panel is opened before the focus call, so a component inside it can take focus.
        If adicionais = True Then
            pnlADICIONAIS.Visible = True
        End If

        If IsNothing(componente) = False Then
            componente.Focus()
        End If
    End Sub

    Private Sub lnkADICIONAIS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkADICIONAIS.LinkClicked
        pnlADICIONAIS.Visible = True
        txtENDERECO.Focus()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        pnlADICIONAIS.Visible = False
        btnCONCLUIR.Focus()
    End Sub

    Private Sub lnkPROVISORIO_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPROVISORIO.LinkClicked
        pnlPROVISORIO.Location = New Point(380, 120)
        pnlPROVISORIO.Visible = True
        txtPROVISORIO.Focus()
    End Sub

    Private Sub mc_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mc.VisibleChanged
        mc.BringToFront()
    End Sub

    Private Sub btnPROV_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROV_FECHAR.Click
        pnlPROVISORIO.Visible = False
    End Sub

    ''' <summary>
    ''' Only the first status enables the schedule. Any other status clears and disables both
    ''' schedule and level, and disabling cboHORARIO also disables lnkFUNCOES_HORARIOS through
    ''' cboHORARIO_EnabledChanged.
    ''' </summary>
    Private Sub cboESTADO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboESTADO.SelectedIndexChanged
        If cboESTADO.SelectedIndex = 0 Then
            cboHORARIO.Enabled = True
            btnM_HORA.Enabled = True
            ' Re-runs the schedule rule so the level controls follow the current schedule. For
            ' example, status 0 with schedule 0 enables the level; status 0 with schedule 2 clears
            ' and disables it.
            Call cboHORARIO_SelectedIndexChanged(Nothing, Nothing)
        Else
            cboHORARIO.SelectedIndex = -1
            cboHORARIO.Enabled = False
            btnM_HORA.Enabled = False
            cboNIVEL.SelectedIndex = -1
            cboNIVEL.Enabled = False
            btnM_NIVEL.Enabled = False
            btnOUTROS_NIVEIS.Enabled = False
        End If
    End Sub

    Private Sub cboHORARIO_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHORARIO.EnabledChanged
        lnkFUNCOES_HORARIOS.Enabled = cboHORARIO.Enabled
    End Sub

    Private Sub cboHORARIO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHORARIO.SelectedIndexChanged
        ' Both combos must be on their first item to enable the level, because this handler is
        ' also called from cboESTADO_SelectedIndexChanged with the status already changed.
        If cboHORARIO.SelectedIndex = 0 And cboESTADO.SelectedIndex = 0 Then
            cboNIVEL.Enabled = True
            btnM_NIVEL.Enabled = True
            btnOUTROS_NIVEIS.Enabled = True
        Else
            cboNIVEL.SelectedIndex = -1
            cboNIVEL.Enabled = False
            btnM_NIVEL.Enabled = False
            btnOUTROS_NIVEIS.Enabled = False
        End If
    End Sub

    Private Sub lnkLIB_EXTRAS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLIB_EXTRAS.LinkClicked
        ' The record is saved first; if that fails, the extra-release form is not opened.
        If Me.EnviaDados = False Then Exit Sub

        Abre_Form(frmLIBERACAOEXTRA_ESPECIFICA)
        frmLIBERACAOEXTRA_ESPECIFICA.InformaPessoa(xID_PESSOA)
    End Sub

    Private Sub btnPERGUNTAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPERGUNTAS.Click
        ' An id of 0 means the record has never been saved. Unlike the other links, this one shows
        ' a message instead of saving automatically.
        If xID_PESSOA = 0 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Você deve salvar este cadastro antes de prosseguir"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Abre_Form(frmRESPOSTASADICIONAIS)
            frmRESPOSTASADICIONAIS.Carrega_dados(xID_PESSOA)
        End If
    End Sub

    ''' <summary>
    ''' Shows the photo stored for the selected slot. arrFOTOS is indexed by the combo position, so
    ''' the two must keep the same order and length.
    ''' </summary>
    Private Sub cboFOTOS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFOTOS.SelectedIndexChanged
        If cboFOTOS.Items.Count = 0 Then Exit Sub

        If IsNothing(arrFOTOS) Then Exit Sub
        If cboFOTOS.SelectedValue Is Nothing Then Exit Sub

        imgFOTO.Image = arrFOTOS(cboFOTOS.SelectedIndex)
    End Sub

    Private Sub btnM_HORA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM_HORA.Click
        ' Index 0 and no selection (-1) both exit, so only items after the first open the schedule
        ' details.
        If cboHORARIO.SelectedIndex <= 0 Then Exit Sub

        ' The detail form is modal and is disposed once it closes, so every click gets a fresh
        ' instance.
        Dim frmHOR As New frmMINI_HOR()
        frmHOR.Carrega_horario(cboHORARIO.SelectedValue)
        frmHOR.ShowDialog()
        frmHOR.Dispose()
    End Sub

    Private Sub btnM_NIVEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM_NIVEL.Click
        If cboNIVEL.SelectedIndex = -1 Then Exit Sub

        Dim frmNI As New frmMINI_NIVEL()
        frmNI.Carrega_nivel(cboNIVEL.SelectedValue)
        frmNI.ShowDialog()
        frmNI.Dispose()
    End Sub

    Private Sub btnVALIDADE_INICIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVALIDADE_INICIO.Click
        ' Each date button moves mc next to its field, preloads it with the field's date when the
        ' text parses as one, shows it, and sets a different Tag value ("ini", "fim", "exp",
        ' "nasc", "prov_ini", "prov_fim") to record which button opened it.
        mc.Left = 193
        mc.Top = 302
        If IsDate(mskDATA_INI.Text) = True Then
            mc.SetDate(mskDATA_INI.Text)
        End If
        mc.Visible = True
        mc.Tag = "ini"
    End Sub

    Private Sub btnVALIDADE_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVALIDADE_FIM.Click
        mc.Left = 193
        mc.Top = 302
        If IsDate(mskDATA_FIM.Text) = True Then
            mc.SetDate(mskDATA_FIM.Text)
        End If
        mc.Visible = True
        mc.Tag = "fim"
    End Sub

    Private Sub btnEXPEDICAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXPEDICAO.Click
        mc.Left = 193
        mc.Top = 202
        If IsDate(mskEXPEDICAO.Text) = True Then
            mc.SetDate(mskEXPEDICAO.Text)
        End If
        mc.Visible = True
        mc.Tag = "exp"
    End Sub

    Private Sub btnNASCIMENTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNASCIMENTO.Click
        mc.Left = 453
        mc.Top = 52
        If IsDate(mskNASCIMENTO.Text) = True Then
            mc.SetDate(mskNASCIMENTO.Text)
        End If
        mc.Visible = True
        mc.Tag = "nasc"
    End Sub

    Private Sub btnPROVISORIO_INICIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROVISORIO_INICIO.Click
        mc.Left = 393
        mc.Top = 142
        If IsDate(mskPROVISORIO_INICIO.Text) = True Then
            mc.SetDate(mskPROVISORIO_INICIO.Text)
        End If
        mc.Visible = True
        mc.Tag = "prov_ini"
    End Sub

    Private Sub btnPROVISORIO_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROVISORIO_FIM.Click
        mc.Left = 393
        mc.Top = 142
        If IsDate(mskPROVISORIO_FIM.Text) = True Then
            mc.SetDate(mskPROVISORIO_FIM.Text)
        End If
        mc.Visible = True
        mc.Tag = "prov_fim"
    End Sub

    Private Sub frmPESSOA_DADOS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtMATRICULA.Focus()
    End Sub

    Private Sub lnkDIGITAIS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDIGITAIS.LinkClicked
        If Me.EnviaDados = False Then Exit Sub

        Dim frmPDIG As New frmPESSOA_DIGITAIS()
        frmPDIG.InformaPessoa(xID_PESSOA, txtNOME.Text, txtMATRICULA.Text)
        Abre_Form(frmPDIG)
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' Taken before any save, so it reflects whether the record had an id when the button was
        ' pressed.
        Dim NovoCadastro As Boolean = (xID_PESSOA = 0)

        ' A failed password check cancels the whole save.
        If Not Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.Pessoas) Then Exit Sub

        Dim clTurmas As New Galnelia.Comum.Turmas(DLLSessao)

        ' The first class whose required service is not linked stops the save. A dependent gets a
        ' message about the holder; anyone else also has the services link opened so the service
        ' can be added.
        For Each rwTURMA As DataRow In dtTURMAS.Rows
            If clTurmas.VerificaServicoTurma(rwTURMA.Item("id"), xID_PESSOA) = False Then
                If eh_dependente = True Then
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível incluir a turma") & " '" & rwTURMA.Item("nome").ToString & "'. " &
                        DLLSessao.TraduzPalavra("O titular desta pessoa não está vinculado ao serviço exigido pela turma") & ".", MsgBoxStyle.Exclamation)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível incluir a turma") & " '" & rwTURMA.Item("nome").ToString & "'. " &
                        DLLSessao.TraduzPalavra("Esta pessoa não está vinculada ao serviço exigido pela turma") & ".", MsgBoxStyle.Exclamation)

                    lnkSERVICOS_LinkClicked(Nothing, Nothing)
                End If

                Exit Sub
            End If
        Next

        ' The button stays disabled and clicou_concluir stays True for the length of the save.
        ' Both are reset only when the form did not close.
        btnCONCLUIR.Enabled = False
        clicou_concluir = True

        If EnviaDados() = True Then
            ' With a classification set, only the list form named "frmPES_CLAS" plus that id is
            ' refreshed, and only if it is open; otherwise the default frmPESSOA instance is
            ' refreshed.
            If xClassifID <> Nothing Then
                Dim frmPESS As frmPESSOA = CType(Application.OpenForms("frmPES_CLAS" & xClassifID.ToString), frmPESSOA)
                If Not frmPESS Is Nothing Then frmPESS.Atualiza_Grade()
            Else
                frmPESSOA.Atualiza_Grade()
            End If

            ' The people-limit check runs only for a record that was new when the button was
            ' pressed.
            If NovoCadastro = True Then
                Me.TestaLimitePessoas()
            End If

            Me.Close()
        End If

        clicou_concluir = False
        btnCONCLUIR.Enabled = True
    End Sub

    Private Sub cmdFOTO_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFOTO_OK.Click

        pnlOPT_FOTO.Visible = False

        ' Every successful path below puts the image in imgFOTO, stores it in arrFOTOS at the
        ' selected slot and sets that slot's mudouFoto flag. A cancelled dialog leaves all three
        ' as they were.
        If optFOTO_WEBCAM.Checked = True Then
            Dim FTVW As DataRowView = CType(cboFOTOS.SelectedItem, DataRowView)

            ' A tipo_captura of 1 on the selected photo row captures from the camera given by
            ' camera_id, with imgFOTO handed to the capture form to receive the picture. A null or
            ' any other value uses the external program or frmFOTO.
            If Not FTVW("tipo_captura") Is DBNull.Value AndAlso CByte(FTVW("tipo_captura")) = 1 Then
                Dim FCamera As New frmDVR_CAPTURAR()
                FCamera.CapturarFoto = True
                FCamera.ControleFoto = imgFOTO

                With FCamera
                    .AbrirCamera(CInt(FTVW("camera_id")))

                    If .ShowDialog = DialogResult.OK Then
                        arrFOTOS(cboFOTOS.SelectedIndex) = imgFOTO.Image
                        mudouFoto(cboFOTOS.SelectedIndex) = True
                    End If
                End With
            Else
                If System.IO.File.Exists(DLLSessao.CaminhoApp & "CapturaFoto.exe") = True Then
                    Dim ProcessStart As New Process()
                    ' Users flagged as Administrador get the "admin" argument; everyone else gets
                    ' an empty argument.
                    ProcessStart.StartInfo = New System.Diagnostics.ProcessStartInfo(DLLSessao.CaminhoApp & "CapturaFoto.exe", If(DLLSessao.DadosUsuario.Administrador, "admin", ""))
                    ProcessStart.Start()

                    ' Polls every 50 ms and pumps messages while waiting, so the form keeps
                    ' repainting while the external program runs.
                    Do While ProcessStart.HasExited = False
                        Application.DoEvents()
                        System.Threading.Thread.Sleep(50)
                    Loop

                    If System.IO.File.Exists(DLLSessao.CaminhoApp & "foto.bmp") = True Then
                        ' The bytes are copied into a memory stream instead of opening the image
                        ' on the file. This leaves foto.bmp free to be deleted after the Using
                        ' block, so a later capture never picks up an old picture.
                        Using fsImage As New System.IO.FileStream(DLLSessao.CaminhoApp & "foto.bmp", System.IO.FileMode.Open)
                            Dim bytes(fsImage.Length - 1) As Byte
                            Call fsImage.Read(bytes, 0, fsImage.Length)
                            Dim MemoryStream As New System.IO.MemoryStream(bytes)
                            imgFOTO.Image = Image.FromStream(MemoryStream)
                            arrFOTOS(cboFOTOS.SelectedIndex) = imgFOTO.Image
                            mudouFoto(cboFOTOS.SelectedIndex) = True
                        End Using

                        System.IO.File.Delete(DLLSessao.CaminhoApp & "foto.bmp")
                    End If
                Else
                    ' Used when CapturaFoto.exe is not in CaminhoApp.
                    Dim FFOTO As New frmFOTO()

                    If FFOTO.ShowDialog() = DialogResult.OK Then
                        imgFOTO.Image = FFOTO.picFOTO.Image
                        arrFOTOS(cboFOTOS.SelectedIndex) = imgFOTO.Image
                        mudouFoto(cboFOTOS.SelectedIndex) = True
                    End If
                End If
            End If
        Else
            ' Any option other than webcam loads a single image file through the dialog and
            ' AbrirImagem.
            Dim OpenFileDialog As New OpenFileDialog()

            With OpenFileDialog
                .Multiselect = False
                .Filter = DLLSessao.TraduzPalavra("Arquivos de imagem") & " (*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png)|*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png"
                .Title = DLLSessao.TraduzPalavra("Selecione um arquivo") & "..."
            End With

            If OpenFileDialog.ShowDialog = DialogResult.OK Then
                imgFOTO.Image = AbrirImagem(OpenFileDialog.FileName)
                arrFOTOS(cboFOTOS.SelectedIndex) = imgFOTO.Image
                mudouFoto(cboFOTOS.SelectedIndex) = True
            End If
        End If
    End Sub

    Private Sub cmdFOTO_CANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFOTO_CANCELAR.Click

        pnlOPT_FOTO.Visible = False
    End Sub

    ''' <summary>
    ''' Binds the form to one classification: it renames the form to "frmPES_CLAS_DADOS" plus the
    ''' id, titles it with the classification description, and locks the classification combo to
    ''' that description.
    ''' </summary>
    Public Sub AtivarFiltroClassif(ByVal ClassificacaoID As Integer)
        xClassifID = ClassificacaoID

        Dim SecClass As New Galnelia.Comum.Classificacoes(DLLSessao)
        Dim ClassifDesc As String = SecClass.RetornaDescricao(ClassificacaoID)

        Dim clConfigTelas As New Galnelia.Comum.ConfigTelasPessoas(DLLSessao)
        Dim stuConfig As ConfigTelasPessoas.stuConfigTela = clConfigTelas.RetornaConfigTela(ClassificacaoID)

        ' The background color changes only when the configured color is set and is not ARGB 0, so
        ' an unconfigured screen keeps its default color.
        If stuConfig.CorFundoTela.IsEmpty = False And stuConfig.CorFundoTela.ToArgb <> 0 Then Me.BackColor = stuConfig.CorFundoTela

        cboFILTRO1.Enabled = Not stuConfig.BloqueiaFiltro1
        cboFILTRO2.Enabled = Not stuConfig.BloqueiaFiltro2
        cboFILTRO3.Enabled = Not stuConfig.BloqueiaFiltro3
        cboFILTRO4.Enabled = Not stuConfig.BloqueiaFiltro4
        cboFILTRO5.Enabled = Not stuConfig.BloqueiaFiltro5

        Me.Name = "frmPES_CLAS_DADOS" & ClassificacaoID.ToString
        Me.Text = DLLSessao.TraduzPalavra("Cadastro de") & " " & ClassifDesc
        Label1.Text = ClassifDesc & " |"
        ' Placed 5 pixels right of Label1, after Label1's text has changed, so the status follows
        ' the new width of the description.
        lblSTATUS.Left = Label1.Left + Label1.Width + 5

        Label13.Enabled = False
        cboCLASSIF.Enabled = False

        cboCLASSIF.Text = ClassifDesc
    End Sub

    Private Sub lnkFUNCOES_HORARIOS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFUNCOES_HORARIOS.LinkClicked
        pnlFUNCOES_HORARIOS.Visible = True
    End Sub

    Private Sub btnFUNCOES_HORARIOS_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFUNCOES_HORARIOS_FECHAR.Click
        pnlFUNCOES_HORARIOS.Visible = False
    End Sub

    Private Sub lnkDEPENDENTES_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDEPENDENTES.LinkClicked
        ' A tag on the link opens a new form for the person whose id is in the tag. Without a tag,
        ' the record is saved and the dependents panel is shown only if the save succeeded.
        If Not lnkDEPENDENTES.Tag Is Nothing Then
            Dim frmPD As New frmPESSOA_DADOS()
            Abre_Form(frmPD)
            frmPD.Carrega_dados(lnkDEPENDENTES.Tag)
        Else
            pnlDEPENDENTES.Visible = Me.EnviaDados()
            pnlDEPENDENTES_ACAO.Visible = False
        End If
    End Sub

    Private Sub btnDEPENDENTES_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDEPENDENTES_FECHAR.Click
        pnlDEPENDENTES.Visible = False
    End Sub

    Private Sub btnDEPENDENTES_EXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDEPENDENTES_EXCLUIR.Click
        If Not dgvDEPENDENTES.CurrentRow Is Nothing Then
            dgvDEPENDENTES.Rows.Remove(dgvDEPENDENTES.CurrentRow)
        End If
    End Sub

    Private Sub btnDEPENDENTES_INCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDEPENDENTES_INCLUIR.Click
        pnlDEPENDENTES_ACAO.Visible = True
    End Sub

    Private Sub AdicionaDependente(ByVal xID As Integer)
        ' For an Integer, comparing with Nothing is the same as comparing with 0, so an id of 0
        ' adds nothing.
        If xID <> Nothing Then
            Dim SecConsulta As New Galnelia.Comum.Consultas(DLLSessao)

            ' Four checks run in order, each stopping with a message: the person is not the
            ' current record, is not already a holder, is not already someone's dependent, and is
            ' not already in the grid.
            If xID = xID_PESSOA Then
                MsgBox(DLLSessao.TraduzPalavra("Não é possível adicionar uma pessoa como seu próprio dependente"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If SecConsulta.TemRegistros("select pessoa_id from pessoas_dependentes where pessoa_id = " & xID, 0) = True Then
                MsgBox(DLLSessao.TraduzPalavra("Esta pessoa já é titular de outra pessoa"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If SecConsulta.TemRegistros("select dependente_id from pessoas_dependentes where dependente_id = " & xID, 0) = True Then
                MsgBox(DLLSessao.TraduzPalavra("Esta pessoa já é dependente de outra pessoa"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            For Each LinhaTela As DataGridViewRow In dgvDEPENDENTES.Rows
                If CInt(LinhaTela.Cells("id").Value) = xID Then
                    MsgBox(DLLSessao.TraduzPalavra("Esta pessoa já está selecionada nos dependentes"), MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Next

            ' Copies id, identifier, name and classification description into a new row of the
            ' grid's bound table. Kinship starts as the translated "(Em Branco)" text until the
            ' user picks one.
            Dim Tabela As DataTable = SecConsulta.RetornaTabela("select p.id, p.n_identificador, p.nome, c.descricao as classificacao from pessoas p, classificacoes c where p.classificacao_id = c.id and p.id = " & xID.ToString, 0, False)

            Dim dadosDT As DataTable = CType(dgvDEPENDENTES.DataSource, DataTable)
            Dim rwNEW As DataRow = dadosDT.NewRow()

            rwNEW("id") = Tabela.Rows(0).Item("id")
            rwNEW("n_identificador") = Tabela.Rows(0).Item("n_identificador")
            rwNEW("nome") = Tabela.Rows(0).Item("nome")
            rwNEW("classificacao") = Tabela.Rows(0).Item("classificacao")
            rwNEW("grau_parentesco") = "(" & DLLSessao.TraduzPalavra("Em Branco") & ")"

            dadosDT.Rows.Add(rwNEW)

            Tabela.Dispose()
            ' The id column is hidden again after the row is added; the grid still reads it to
            ' find duplicates and to open a dependent.
            dgvDEPENDENTES.Columns.Item("id").Visible = False
        End If
    End Sub

    Private Sub dgvDEPENDENTES_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDEPENDENTES.CellDoubleClick
        ' Double-clicking a combo cell, such as kinship, edits the cell instead of opening the
        ' dependent's record.
        If TypeOf (dgvDEPENDENTES.CurrentCell) Is DataGridViewComboBoxCell Then Exit Sub

        Dim frmPD As frmPESSOA_DADOS
        Dim novoID As Integer
        Try
            frmPD = New frmPESSOA_DADOS()

            novoID = dgvDEPENDENTES.CurrentRow.Cells("id").Value

            Abre_Form(frmPD)
            frmPD.Carrega_dados(novoID)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lnkUSAR_SUGESTAO_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUSAR_SUGESTAO.LinkClicked
        Dim clPF As New Galnelia.Clube.Pessoas(DLLSessao)
        Dim stuRETORNO As Galnelia.Clube.Pessoas.stuSUGESTAO_N_IDENTIFICADOR = clPF.SugestaoNovoNIdentificador()

        ' On error only the message is shown and neither field changes. Otherwise the suggested
        ' number fills the registration field, and also the sheet field when CopiarNFolha is set.
        If stuRETORNO.Erro = True Then
            MsgBox(stuRETORNO.MsgErro, MsgBoxStyle.Exclamation)
        Else
            txtMATRICULA.Text = stuRETORNO.Numero

            If stuRETORNO.CopiarNFolha = True Then
                txtFOLHA.Text = stuRETORNO.Numero
            End If
        End If
    End Sub

    Private Sub lnkPROCESSOS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPROCESSOS.LinkClicked
        pnlPROCESSO.Visible = True
    End Sub

    Private Sub cmdPROC_FECHAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPROC_FECHAR.Click
        pnlPROCESSO.Visible = False
    End Sub

    Private Sub lnkLER_MIFARE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLER_MIFARE.LinkClicked
        ' The link is disabled during the card operation, so a second click cannot start another
        ' read before this one returns.
        lnkLER_MIFARE.Enabled = False
        Dim clsMifare As New Galnelia.Comum.CartoesMifare(DLLSessao)
        Dim sNumero As String = ""
        ' sNumero starts empty and is copied into the registration field only when the result
        ' reports SemErro.
        Dim stuRETORNO As CartoesMifare.stuRETORNO = clsMifare.HMifareLerGravar(Galnelia.Comum.CartoesMifare.TipoAcaoHMifare.Ler, sNumero)

        If stuRETORNO.Erro = CartoesMifare.ErroHMiFare.SemErro Then
            txtMATRICULA.Text = sNumero
        Else
            MsgBox(stuRETORNO.Mensagem, MsgBoxStyle.Exclamation)
        End If
        clsMifare = Nothing

        lnkLER_MIFARE.Enabled = True
    End Sub

    Private Sub lnkGRAVAR_MIFARE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGRAVAR_MIFARE.LinkClicked
        lnkGRAVAR_MIFARE.Enabled = False
        Dim clsMifare As New Galnelia.Comum.CartoesMifare(DLLSessao)
        ' Writes whatever is currently in the registration field to the card; success shows a
        ' confirmation, any other result shows the returned message.
        Dim stuRETORNO As Galnelia.Comum.CartoesMifare.stuRETORNO = clsMifare.HMifareLerGravar(Galnelia.Comum.CartoesMifare.TipoAcaoHMifare.Gravar, txtMATRICULA.Text)

        If stuRETORNO.Erro = CartoesMifare.ErroHMiFare.SemErro Then
            MsgBox(DLLSessao.TraduzPalavra("Os dados foram gravados com sucesso"), MsgBoxStyle.Information)
        Else
            MsgBox(stuRETORNO.Mensagem, MsgBoxStyle.Exclamation)
        End If
        clsMifare = Nothing

        lnkGRAVAR_MIFARE.Enabled = True
    End Sub

    Private Sub txtPROVISORIO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPROVISORIO.KeyPress
        ' When identifier letters are not allowed, any key that is neither a digit nor accepted by
        ' CharsPermitidos is marked handled, which keeps the character out of the text box.
        If Not PermiteLetrasNIdentificador Then
            If Char.IsDigit(e.KeyChar) = False And CharsPermitidos(e.KeyChar) = False Then e.Handled = True
        End If
    End Sub
End Class
