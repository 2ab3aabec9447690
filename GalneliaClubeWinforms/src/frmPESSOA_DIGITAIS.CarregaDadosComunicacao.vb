' Loads a biometric record from the grid into the editing panel, and sends the person's biometrics
' to access equipment or deletes them there on a background thread. CarregaDados fills the panel
' fields, the template list and melhor_template from the current grid row.
' PreparaComboEquipamentos builds the equipment list, whose first two rows are fixed choices.
' btnCOM_OK_Click turns the chosen row into equipment IDs and starts ProcessaComunicacao on a
' thread. The worker reaches the UI through Invoke-based helpers such as MensagemProcesso and
' clears comunicando when it ends. The capture-selection handlers share tipo_biometria_selecionada
' with the loading code to decide which capture equipment and images apply.
Imports System.Threading
Imports Galnelia.Comum
Imports Galnelia.Clube
Imports Galnelia.ControlsNet

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the edit panel from dgvGRADE's current row. It returns at once when there is no
    ''' current row, or when the panel is already visible, so an edit in progress is never
    ''' overwritten.
    ''' </summary>
    Private Sub CarregaDados()
        Dim i As Integer
        Dim x As New PessoasDigitais(DLLSessao)
        Dim newDig As New PessoasDigitais.stuDIGITAL
        Dim nTemplate As New ScannersDigitais.TemplateScanner
        Dim oUSUARIOS As New Comum.Usuarios(DLLSessao)

        ' **************************************************
        ' ********* Carrega tela com dados da digital ******
        ' **************************************************
        If IsNothing(dgvGRADE.CurrentRow) Then
            Return
        End If
        If pnlDIGITAL.Visible Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve terminar a tarefa atual antes de alterar uma biometria", False, False), MsgBoxStyle.Exclamation)
            Return
        End If

        ' Clears the panel before loading, so values from a previously opened record cannot remain
        ' in fields this method does not set.
        LimpaPrimeiraDigital()

        With dgvGRADE.CurrentRow
            cmbIMAGENS.Enabled = True
            cmdABRIR_IMAGEM.Enabled = True
            txtDEDO.Text = .Cells("dedo_nome").Value.ToString

            Dim usando_BioIT As Boolean

            ' TryParse leaves usando_BioIT False when the setting is missing or is not a boolean,
            ' so in that case the code text is shown exactly as stored.
            Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), usando_BioIT)

            If usando_BioIT Then
                ' The replacement of one brand word by the other applies only to the text box; the
                ' grid cell keeps its stored value.
                txtCODIGO.Text = .Cells("template_codigo").Value.ToString.Replace("Anviz", "BioIT")
            Else
                txtCODIGO.Text = .Cells("template_codigo").Value.ToString
            End If

            chkMASTER.Checked = .Cells("master").Value
            chkPANICO.Checked = .Cells("panico").Value
            If IsDBNull(.Cells("texto_qualidade").Value) Then
                txtQUALIDADE.Text = ""
            Else
                txtQUALIDADE.Text = .Cells("texto_qualidade").Value.ToString
            End If

            ' LocalizarDigital fills newDig by reference from the row's ID. Its images feed
            ' lstTEMPLATES, and its template and quality feed melhor_template further down.
            x.LocalizarDigital(CInt(.Cells("ID").Value), newDig)

            lstTEMPLATES.Clear()
            ' Each stored image adds one entry to lstTEMPLATES, for example three images give
            ' passes i = 0 to 2. With no image array the list stays empty after the Clear above.
            If Not IsNothing(newDig.ImagensDigitais) Then
                Dim length As Integer = newDig.ImagensDigitais.Length - 1
                For i = 0 To length
                    nTemplate.Imagem = newDig.ImagensDigitais(i)
                    lstTEMPLATES.Add(nTemplate)
                Next
            End If

            ' EncheCombos runs before the type search below, which walks the items of
            ' cboTIPO_BIOMETRIA.
            EncheCombos()

            ' -1 means "no type". A record that already has a type locks the combo, so its type
            ' cannot be changed here; a record without a type leaves the combo free. When no combo
            ' row's id matches the stored type, the combo ends with no selection.
            tipo_biometria_selecionada = -1
            If Not String.IsNullOrEmpty(.Cells("tipo_biometria").Value.ToString) Then
                cboTIPO_BIOMETRIA.Enabled = False
                ' The cell text is converted to Short; for example "3" is compared with each row's
                ' id column until one equals 3.
                tipo_biometria_selecionada = CShort(.Cells("tipo_biometria").Value.ToString)
                Dim achou As Boolean = False

                For i = 0 To cboTIPO_BIOMETRIA.Items.Count - 1
                    If CShort(DirectCast(cboTIPO_BIOMETRIA.Items(i), DataRowView)("id")) = tipo_biometria_selecionada Then
                        cboTIPO_BIOMETRIA.SelectedIndex = i
                        achou = True
                        Exit For
                    End If
                Next

                If Not achou Then
                    cboTIPO_BIOMETRIA.SelectedIndex = -1
                End If
            Else
                cboTIPO_BIOMETRIA.Enabled = True
            End If

            ' The image is cleared so that melhor_template carries only the saved template and its
            ' quality, and not the last image copied in the loop above.
            nTemplate.Imagem = Nothing
            nTemplate.Template = newDig.Template
            nTemplate.Qualidade = newDig.TemplateQualidade
            melhor_template = nTemplate

            ' The creation line is always filled. The alteration line is filled only when the
            ' altering user ID is not 0; otherwise txtALTERADO is left as it is.
            txtINCLUIDO.Text = oUSUARIOS.RetornaNome(newDig.ControleReg.CriacaoIDUsuario) & " - " & newDig.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")
            If newDig.ControleReg.AlteracaoIDUsuario <> 0 Then
                txtALTERADO.Text = oUSUARIOS.RetornaNome(newDig.ControleReg.AlteracaoIDUsuario) & " - " & newDig.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If
            pnlUSUARIOS.Visible = True

            ' The Tag keeps the record ID, which lnkVER_DATAS_ENVIOS_LinkClicked reads back with
            ' CInt to list that record's send dates.
            pnlDIGITAL.Tag = .Cells("ID").Value
            pnlDIGITAL.Height = 345
            CentralizaObjeto(pnlDIGITAL, Me)
            pnlDIGITAL.Visible = True
            pnlDIGITAL.BringToFront()

            ' A hand record shows a fixed picture and disables image selection. An iris record
            ' does the same only while the capture equipment value is 0, which is the value of the
            ' "Scanner USB" row built in cmbSEL_EQUIP_SelectedIndexChanged.
            If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Hand Then
                imgDIG_PRINC.Image = My.Resources.mao
                cmbIMAGENS.Enabled = False
                cmdABRIR_IMAGEM.Enabled = False
            ElseIf tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Iris And CInt(cmbCAP_EQUIP.SelectedValue) = 0 Then
                imgDIG_PRINC.Image = My.Resources.biometria
                cmbIMAGENS.Enabled = False
                cmdABRIR_IMAGEM.Enabled = False
            End If
        End With
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        CarregaDados()
    End Sub

    ''' <summary>
    ''' Beeps when no row is selected, instead of doing nothing silently.
    ''' </summary>
    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            CarregaDados()
        End If
    End Sub

    Private Sub btnCOM_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCOM_FECHAR.Click
        pnlCOMUNICAR.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by btnCOM_OK_Click, and objARRAY must be the Integer() of
    ''' equipment IDs passed there. Every grid row is first gathered, into DADOS in update mode or
    ''' into templates_excluir in delete mode. The gathered data then goes to each equipment in
    ''' turn.
    ''' </summary>
    Private Sub ProcessaComunicacao(ByVal objARRAY As Object)
        ' ************************************
        ' ************ Comunica ******************
        ' ************************************
        Dim EQUIPS() As Integer = CType(objARRAY, Integer())
        Dim DADOS As New DataTableListaDigitais With {.minhaSESSAO = DLLSessao}
        Dim i As Integer
        Dim ERRO As New Comum.stuRESPOSTA_OFFLINE
        ' The array is sized to the grid's row count, so index i holds row i's template code. In
        ' update mode all its entries stay Nothing.
        Dim templates_excluir(dgvGRADE.Rows.Count - 1) As String
        Dim tb As ScannersDigitais.TiposBiometrias

        Cursor.Current = Cursors.WaitCursor
        ' Invoke is needed because this method runs off the UI thread; here it hides the
        ' communication panel.
        Invoke(New dlgCONTROLE_Visivel(AddressOf CONTROLE_Visivel), pnlCOMUNICAR, False)

        ' ******************************************
        ' ************ Dados digitais ******************
        ' ******************************************
        With dgvGRADE
            If optCOM_ATUALIZAR.Checked Then
                MensagemProcesso(True, DLLSessao.TraduzPalavra("Atualizando biometrias", False, False))
            Else
                MensagemProcesso(True, DLLSessao.TraduzPalavra("Excluindo biometrias", False, False))
            End If

            For i = 0 To .Rows.Count - 1
                ' **************************************
                ' ********** Dados Digitais ************
                ' **************************************
                If optCOM_ATUALIZAR.Checked Then
                    ' -1 is passed when a row has no biometric type, the same rule CarregaDados
                    ' uses.
                    tb = -1
                    If Not String.IsNullOrEmpty(.Rows(i).Cells("tipo_biometria").Value.ToString) Then
                        tb = CShort(.Rows(i).Cells("tipo_biometria").Value.ToString)
                    End If
                    DADOS.IncluirLinha(PessoaNIdentificador,
                                       .Rows(i).Cells("dedo_nome").Value,
                                       .Rows(i).Cells("master").Value,
                                       .Rows(i).Cells("panico").Value,
                                       .Rows(i).Cells("template_codigo").Value,
                                       tb)
                Else
                    templates_excluir(i) = .Rows(i).Cells("template_codigo").Value
                End If
            Next
        End With

        ERRO.MensagemErro = ""
        ' Each equipment gets its own ComunicacaoOffline, which Using disposes at the end of that
        ' pass. For example, EQUIPS {5, 8} in update mode calls EnviaDigitais twice with the same
        ' DADOS.
        For i = 0 To EQUIPS.Length - 1
            Using comm As New ComunicacaoOffline(DLLSessao)
                Dim RESP As New Comum.stuRESPOSTA_OFFLINE
                If optCOM_ATUALIZAR.Checked Then
                    RESP = comm.EnviaDigitais(EQUIPS(i), DADOS, False)
                Else
                    ' In delete mode, equipment for which the brand test returns True gets no
                    ' delete call. A warning box is shown once for each such equipment instead.
                    If Tem_Anviz(EQUIPS(i)) Then
                        Dim char_marca As String = "Anviz"
                        Dim usando_BioIT As Boolean

                        Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), usando_BioIT)

                        If usando_BioIT Then char_marca = "BioIT"
                        MsgBox(DLLSessao.TraduzPalavra("Para equipamentos " & char_marca & ", utilize a tela de manutenção de biometrias para excluir a biometria", False, False), MsgBoxStyle.Exclamation)
                    Else
                        RESP = comm.ApagarDigitais(EQUIPS(i), templates_excluir, False)
                    End If
                End If
                If RESP.ErroComunicacao Then
                    ERRO.ErroComunicacao = True
                    ' Failure messages are joined by line breaks, with none before the first one;
                    ' "A" and then "B" give "A" & vbCrLf & "B".
                    ERRO.MensagemErro &= If(ERRO.MensagemErro = "", "", vbCrLf) & RESP.MensagemErro
                End If
            End Using
        Next

        Cursor.Current = Cursors.Default
        ' ERRO gathers the failures of every equipment that returned one, and Anviz equipment
        ' in delete mode leave it untouched, so all gathered failures are shown.
        If ERRO.ErroComunicacao Then
            MsgBox(ERRO.MensagemErro, MsgBoxStyle.Critical)
        End If
        ' These are the last steps, so the progress panel is hidden and comunicando is cleared
        ' only after every equipment has been handled.
        MensagemProcesso(False)
        comunicando = False
    End Sub

    ''' <summary>
    ''' Looks up the equipment by ID, then asks the equipment list for the brand of its type.
    ''' ToUpper makes the comparison independent of letter case.
    ''' </summary>
    Public Function Tem_Anviz(ByVal idEQUIP As Integer) As Boolean
        Dim oEQUIP As New Comum.Equipamentos(DLLSessao)
        Dim newEQUIP As New Comum.Equipamentos.stuEQUIPAMENTO
        Dim oLISTA As New Comum.ListaEquipamentosDisponiveis(DLLSessao, False)

        oEQUIP.LocalizarEquipamento(idEQUIP, newEQUIP)

        If oLISTA.RetornaMarca(newEQUIP.Tipo, False, False).ToUpper = "ANVIZ" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rows 0 and 1 are fixed choices that both have id 0, so btnCOM_OK_Click tells them apart by
    ''' index, not by value. The rows that follow come only from equipment whose type UsaDigital
    ''' accepts, leaving out type 19. Each is shown as "codigo - descricao", for example "003 -
    ''' Portaria".
    ''' </summary>
    Private Sub PreparaComboEquipamentos()
        Dim DT1 As DataTable
        Dim DT2 As DataTable
        Dim i As Integer
        Dim mCon As New Comum.Consultas(DLLSessao)
        Dim lEq As New Comum.ListaEquipamentosDisponiveis(DLLSessao, False)
        DT1 = New DataTable
        With DT1
            With .Columns
                .Add("id", GetType(Integer))
                .Add("nome", GetType(String))
            End With
            With .Rows
                .Add(0, DLLSessao.TraduzPalavra("Todos", False, False))
                .Add(0, DLLSessao.TraduzPalavra("Todos que permitem acesso", False, False))
            End With
        End With
        DT2 = mCon.RetornaTabela("SELECT ID, CODIGO, descricao, tipo from equipamentos order by codigo", 0, False)
        For i = 0 To DT2.Rows.Count - 1
            If lEq.UsaDigital(CInt(DT2.Rows(i)("tipo"))) And CInt(DT2.Rows(i)("tipo")) <> 19 Then
                DT1.Rows.Add(DT2.Rows(i)("id"), CStr(DT2.Rows(i)("codigo")) & " - " & CStr(DT2.Rows(i)("descricao")))
            End If
        Next

        With cmbEQUIPAMENTO
            .DisplayMember = "nome"
            .ValueMember = "id"
            .DataSource = DT1
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' The list is rebuilt each time the panel opens, so it reflects the current equipment table.
    ''' Update mode is preselected.
    ''' </summary>
    Private Sub btnCOM_ABRIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCOM_ABRIR.Click
        PreparaComboEquipamentos()

        pnlCOMUNICAR.Visible = True
        optCOM_ATUALIZAR.Checked = True
    End Sub

    ''' <summary>
    ''' Index 0 sends to every listed equipment, and index 1 chooses by the person's state; any
    ''' other index sends to that single equipment. comunicando is set before the thread starts and
    ''' is cleared by the worker when it finishes.
    ''' </summary>
    Private Sub btnCOM_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCOM_OK.Click
        ' *************************************
        ' ********* Dispara Thread **********
        ' *************************************
        Dim itens_array As New Generic.List(Of Integer)
        Dim todos_equip As Boolean = False
        Dim i As Integer

        comunicando = True
        If cmbEQUIPAMENTO.SelectedIndex = 0 Then
            ' ************************************************************
            ' ************* Envio de digitais para todos equipamentos *********
            ' ************************************************************
            todos_equip = True
        ElseIf cmbEQUIPAMENTO.SelectedIndex = 1 Then
            ' *********************************************************************************************
            ' ************* Envio de digitais para os equipamentos que permitem acesso *********
            ' *********************************************************************************************
            Dim x As New Clube.Pessoas(DLLSessao)
            Dim Pessoa As New Clube.Pessoas.stuPESSOA
            Dim mCon As New Comum.Consultas(DLLSessao)
            Dim n As Integer

            ' When the person is not found, itens_array stays empty, so the thread still starts
            ' but receives no equipment and sends nothing.
            If x.LocalizarPessoa(PessoaID, Pessoa) Then
                ' Dismissed persons, and normal persons whose HorarioID is above 1, go to every
                ' equipment. Other normal persons go only to the equipment in their access level.
                ' Any other state leaves the list empty.
                If Pessoa.Estado = Comum.TipoEstadoPessoa.Demitido Then
                    ' ******************************************
                    ' ************* Demitido *******************
                    ' ******************************************
                    todos_equip = True
                ElseIf Pessoa.Estado = Comum.TipoEstadoPessoa.Normal AndAlso Pessoa.HorarioID > 1 Then
                    ' ********************************************************************
                    ' ************* Envio de digitais para os equipamentos que permitem acesso *********
                    ' ************* Pessoa E/S Flex *******************************
                    ' ********************************************************************
                    todos_equip = True
                ElseIf Pessoa.Estado = Comum.TipoEstadoPessoa.Normal Then
                    For i = 2 To cmbEQUIPAMENTO.Items.Count - 1
                        n = CInt(DirectCast(cmbEQUIPAMENTO.Items(i), DataRowView)("id"))
                        ' The level is looked up for each person and equipment pair, then
                        ' niveis_itens is queried for that pair. For example, level 3 and
                        ' equipment 7 query "nivel_id = 3 and equipment_id = 7".
                        Pessoa.NivelID = Comum.modPUBLICO.RetornaNivelIDPorPessoaEquipamento(PessoaID, n, DLLSessao)
                        If mCon.TemRegistros("select equipamento_id from niveis_itens where nivel_id = " & Pessoa.NivelID.ToString & " and equipamento_id = " & n.ToString, 0) Then
                            itens_array.Add(n)
                        End If
                    Next
                End If
            End If
        Else
            ' *********************************************************************************************
            ' ************* Envio de digitais para um único equipamento ***********************************
            ' *********************************************************************************************
            itens_array.Add(CInt(cmbEQUIPAMENTO.SelectedValue))
        End If

        ' Starting at index 2 skips the two fixed rows, so only real equipment IDs are added.
        If todos_equip Then
            For i = 2 To cmbEQUIPAMENTO.Items.Count - 1
                itens_array.Add(CInt(DirectCast(cmbEQUIPAMENTO.Items(i), DataRowView)("id")))
            Next
        End If

        ' t is kept in a field so that btnCANCELAR_Click can reach the thread. The ID array
        ' travels as the thread's Object parameter.
        t = New Thread(AddressOf ProcessaComunicacao)
        t.Start(itens_array.ToArray())
    End Sub

    ''' <summary>
    ''' Safe to call from the worker thread because every control change goes through Invoke. The
    ''' panel helper receives an array of {visivel, mensagem}, and showing the panel also enables
    ''' the cancel button.
    ''' </summary>
    Private Sub MensagemProcesso(ByVal visivel As Boolean, Optional ByVal mensagem As String = "")
        Dim objDADOS() As Object
        objDADOS = New Object() {visivel, mensagem}
        Invoke(New dlgPROCESSANDO_Ativar(AddressOf pnlPROCESSANDO_Ativar), objDADOS)
        If visivel Then
            Invoke(New dlgCONTROLE_Ativar(AddressOf CONTROLE_Ativar), btnCANCELAR, True)
        End If
    End Sub

    ''' <summary>
    ''' The button is disabled and DoEvents runs first, so the disabled state is drawn before the
    ''' abort attempt. Any exception from Abort is swallowed, and the cursor and progress panel are
    ''' restored either way.
    ''' </summary>
    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        ' *******************************
        ' ******** Cancela********
        ' *******************************
        btnCANCELAR.Enabled = False
        Application.DoEvents()

        ' ********** Cancela Thread **********
        If Not IsNothing(t) Then
            Try
                t.Abort()
            Catch ex As Exception
                ' não deu para cancelar
            End Try
        End If
        Cursor.Current = Cursors.Default
        MensagemProcesso(False)
    End Sub

    Private Sub SecBOTAO1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecBOTAO1.Click
        Me.Close()
    End Sub

    Private Sub btnDATAS_ENVIOS_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATAS_ENVIOS_FECHAR.Click
        pnlDATAS_ENVIOS.Visible = False
    End Sub

    ''' <summary>
    ''' Relies on pnlDIGITAL.Tag as set by CarregaDados, and on RetornaDatasEnvio returning at least
    ''' three columns. The headers and widths are set before TraduzGrid is applied to the grid.
    ''' </summary>
    Private Sub lnkVER_DATAS_ENVIOS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVER_DATAS_ENVIOS.LinkClicked
        Dim oPessoasDigitais As New Comum.PessoasDigitais(DLLSessao)

        dgvDATAS_ENVIOS.DataSource = oPessoasDigitais.RetornaDatasEnvio(CInt(pnlDIGITAL.Tag))
        dgvDATAS_ENVIOS.Columns(0).HeaderText = "Código"
        dgvDATAS_ENVIOS.Columns(1).HeaderText = "Descrição"
        dgvDATAS_ENVIOS.Columns(2).HeaderText = "Data de Envio"
        dgvDATAS_ENVIOS.Columns(0).Width = 70
        dgvDATAS_ENVIOS.Columns(1).Width = 140
        dgvDATAS_ENVIOS.Columns(2).Width = 115

        pnlDATAS_ENVIOS.Visible = True
        pnlDATAS_ENVIOS.BringToFront()

        DLLSessao.TraduzGrid(dgvDATAS_ENVIOS, False)
    End Sub

    ''' <summary>
    ''' When cmbSEL_EQUIP is enabled, a new type is being chosen: the type is stored and mirrored
    ''' into cboTIPO_BIOMETRIA. The method then stops if VerificaLimiteMaximoCadastro returns False,
    ''' before the finger name is set or any panel changes.
    ''' </summary>
    Private Sub cmdOK_SEL_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK_SEL_EQUIP.Click
        If cmbSEL_EQUIP.Enabled Then
            tipo_biometria_selecionada = CShort(cmbSEL_EQUIP.SelectedValue)
            cboTIPO_BIOMETRIA.SelectedValue = CInt(tipo_biometria_selecionada)

            If Not VerificaLimiteMaximoCadastro() Then
                Exit Sub
            End If

            txtDEDO.Text = RetornaNomeDedo()

            LimparDigitais()
        End If

        ' For iris, the chosen capture equipment is saved, so that
        ' cmbSEL_EQUIP_SelectedIndexChanged can reselect it the next time.
        If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Iris Then
            DLLSessao.SalvarConfig("IHM_Bio_Ult_Equip_Sel", cmbCAP_EQUIP.SelectedValue.ToString)
        End If

        pnlSELECIONAR_EQUIP.Visible = False

        pnlDIGITAL.Visible = True
        pnlDIGITAL.BringToFront()

        ' Face capture goes straight to CapturaSagem; every other type shows the capture panel
        ' instead.
        If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Face Then
            CapturaSagem()
        Else
            pnlCAPTURA.Visible = True
            pnlCAPTURA.BringToFront()
        End If

        If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Hand Then
            imgDIG_PRINC.Image = My.Resources.Resources.mao
        ElseIf tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Iris And CInt(cmbCAP_EQUIP.SelectedValue) <> 0 Then
            imgDIG_PRINC.Image = My.Resources.Resources.biometria
        End If
    End Sub

    Private Sub cmdFECHAR_SEL_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFECHAR_SEL_EQUIP.Click
        pnlSELECIONAR_EQUIP.Visible = False
    End Sub

    ''' <summary>
    ''' Hand type asks for the hand; every other type, including -1, asks for a finger.
    ''' </summary>
    Private Function MSG_Insira_Biometria() As String
        If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Hand Then
            MSG_Insira_Biometria = "Coloque a mão no scanner"
        Else
            MSG_Insira_Biometria = "Coloque o dedo no scanner"
        End If
    End Function

    ''' <summary>
    ''' An empty selection maps to -1. The master option stays available only for fingerprint, iris
    ''' or no type; any other type unchecks it and locks it.
    ''' </summary>
    Private Sub cboTIPO_BIOMETRIA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTIPO_BIOMETRIA.SelectedIndexChanged
        If cboTIPO_BIOMETRIA.SelectedValue Is Nothing Then
            tipo_biometria_selecionada = -1
        Else
            tipo_biometria_selecionada = CShort(cboTIPO_BIOMETRIA.SelectedValue)
        End If

        If tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.FingerPrint Or tipo_biometria_selecionada = ScannersDigitais.TiposBiometrias.Iris Or tipo_biometria_selecionada = -1 Then
            chkMASTER.Enabled = True
        Else
            chkMASTER.Checked = False
            chkMASTER.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills cmbCAP_EQUIP according to the chosen type. Hand lists equipment of tipo 14. Iris lists
    ''' an optional "Scanner USB" row with id 0, present only when a scanner is connected, followed
    ''' by equipment of tipo 12. Any other type empties the combo and disables it.
    ''' </summary>
    Private Sub cmbSEL_EQUIP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSEL_EQUIP.SelectedIndexChanged
        Dim objSCAN As New ScannersDigitais(DLLSessao)
        Dim DT1 As New DataTable
        Dim oCON As New Comum.Consultas(DLLSessao)
        Dim i As Integer

        Dim tb As ScannersDigitais.TiposBiometrias = CType(CShort(cmbSEL_EQUIP.SelectedValue), ScannersDigitais.TiposBiometrias)

        If tb = ScannersDigitais.TiposBiometrias.Hand Then
            Dim rs As Data.DataTable = oCON.RetornaTabela("SELECT ID, CODIGO, descricao from equipamentos where tipo = 14 order by codigo", 0, False)

            With DT1
                .Columns.Add("id", GetType(Integer))
                .Columns.Add("nome", GetType(String))
            End With

            For i = 0 To rs.Rows.Count - 1
                DT1.Rows.Add(rs.Rows(i)("id"), CStr(rs.Rows(i)("codigo")) & " - " & CStr(rs.Rows(i)("descricao")))
            Next

            With cmbCAP_EQUIP
                .DisplayMember = "nome"
                .ValueMember = "id"
                .DataSource = DT1
                .SelectedIndex = 0
            End With

            cmbCAP_EQUIP.Enabled = True
            lblCAP_EQUIP.Enabled = True
        ElseIf tb = ScannersDigitais.TiposBiometrias.Iris Then
            ' ****** Íris *******
            Dim rs As Data.DataTable = oCON.RetornaTabela("SELECT ID, CODIGO, descricao from equipamentos where tipo = 12 order by codigo", 0, False)

            With DT1
                .Columns.Add("id", GetType(Integer))
                .Columns.Add("nome", GetType(String))
            End With

            If objSCAN.ScannerConectado(tb) Then
                DT1.Rows.Add(0, "Scanner USB")
            End If
            For Each row As DataRow In rs.Rows
                DT1.Rows.Add(row("id"), row("codigo").ToString & " - " & row("descricao").ToString)
            Next

            With cmbCAP_EQUIP
                .DisplayMember = "nome"
                .ValueMember = "id"
                .DataSource = DT1
                .SelectedIndex = 0
            End With

            cmbCAP_EQUIP.Enabled = True
            lblCAP_EQUIP.Enabled = True

            ' The saved setting is compared as text with each row's id. When nothing matches,
            ' index 0 stays selected; a saved "0" reselects the USB row if that row is present.
            Dim id_equip As String = DLLSessao.LerConfig("IHM_Bio_Ult_Equip_Sel")

            For i = 0 To cmbCAP_EQUIP.Items.Count - 1
                If DirectCast(cmbCAP_EQUIP.Items(i), DataRowView)("id").ToString.Equals(id_equip) Then
                    cmbCAP_EQUIP.SelectedIndex = i
                    Exit For
                End If
            Next
        Else
            cmbCAP_EQUIP.DataSource = Nothing
            cmbCAP_EQUIP.Items.Clear()

            cmbCAP_EQUIP.Enabled = False
            lblCAP_EQUIP.Enabled = False
        End If

    End Sub

End Class
