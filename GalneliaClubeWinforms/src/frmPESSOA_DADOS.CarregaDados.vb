' Fills the person-editing form from stored data. Carrega_dados looks up one person by ID and,
' only when found, copies the record into text boxes, masked fields, checkboxes and combos. It
' then runs further queries for photos, function schedules, the titular or dependents, extra
' levels and classes, and finally applies edit restrictions; CalculaIdade and the cursor reset run
' whether or not the person was found. Carrega_Dados_Padroes instead seeds a subset of the same
' controls from stored defaults when the Padroes_Pessoas setting is on. Both write to shared form
' fields, and Carrega_dados sets xID_PESSOA before every step that reads it.
Imports Galnelia.Comum
Imports Galnelia.Clube

Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

#Region "Funções de Dados"

    ''' <summary>
    ''' Loads the person with the given ID into the form for editing and marks the form as being in
    ''' edit mode. Every control-filling step sits inside the found branch, so an unknown ID leaves
    ''' the controls as they were.
    ''' </summary>
    Public Sub Carrega_dados(xID As Integer)

        Cursor.Current = Cursors.WaitCursor

        Dim obj As New Comum.Pessoas(DLLSessao)
        Dim pessoa As New Comum.Pessoas.stuPESSOA
        Dim objUsuarios As New Usuarios(DLLSessao)
        Dim objConsultas As New Consultas(DLLSessao)

        Dim objHenry7x As New Henry7x(DLLSessao)
        ' This instance is replaced by the value returned from RetornaConfig7xPessoa before any of
        ' its members are read.
        Dim config7x As New Henry7x.Config7xPessoa

        ' LocalizarPessoa fills the pessoa structure passed to it and reports whether the record
        ' exists.
        If obj.LocalizarPessoa(xID, pessoa) = True Then

            ' Stored in the form field so the photo, schedule, dependent and vehicle steps below
            ' all query the same person.
            xID_PESSOA = xID

            txtMATRICULA.Text = pessoa.NIdentificador
            txtNOME.Text = pessoa.Nome

            ' IDs are passed to Procura_Item_Combo as text, for example ClassificacaoID 12 becomes
            ' "12".
            Procura_Item_Combo(cboCLASSIF, pessoa.ClassificacaoID.ToString)

            Procura_Item_Combo(cboEMPRESA, pessoa.EmpresaID.ToString)

            Procura_Item_Combo(cboHORARIO, pessoa.HorarioID.ToString)

            Procura_Item_Combo(cboNIVEL, pessoa.NivelID.ToString)

            txtFOLHA.Text = pessoa.NFolha

            ' Maps each of the four states to a fixed combo position, 0 to 3, so the combo's item
            ' order must match. Any other state value leaves the current selection untouched.
            Select Case pessoa.Estado
                Case TipoEstadoPessoa.Situação1
                    cboESTADO.SelectedIndex = 0
                Case TipoEstadoPessoa.Situação2
                    cboESTADO.SelectedIndex = 1
                Case TipoEstadoPessoa.Situação3
                    cboESTADO.SelectedIndex = 2
                Case TipoEstadoPessoa.Situação4
                    cboESTADO.SelectedIndex = 3
            End Select

            ' Keeps the state as it was loaded, independent of later changes the user makes in
            ' cboESTADO.
            estado_antigo = pessoa.Estado

            ' In Visual Basic a Date compared with Nothing is compared with the default date
            ' (01/01/0001 00:00:00), so an unset date leaves the mask as it was instead of showing
            ' that value.
            If pessoa.ValidadeDataIni <> Nothing Then
                mskDATA_INI.Text = pessoa.ValidadeDataIni.ToString("dd/MM/yyyy")
            End If

            If pessoa.ValidadeDataFim <> Nothing Then
                mskDATA_FIM.Text = pessoa.ValidadeDataFim.ToString("dd/MM/yyyy")
            End If

            ' The hour fields are strings and are checked only for Nothing, so an empty string is
            ' still copied into the mask.
            If pessoa.ValidadeHoraIni IsNot Nothing Then
                mskHORA_INI.Text = pessoa.ValidadeHoraIni
            End If

            If pessoa.ValidadeHoraFim IsNot Nothing Then
                mskHORA_FIM.Text = pessoa.ValidadeHoraFim
            End If

            txtOBS.Text = pessoa.Obs
            chkN_DIGITAL.Checked = pessoa.SemDigital
            chkMASTER.Checked = pessoa.Master

            txtINCLUIDO.Text = objUsuarios.RetornaNome(pessoa.ControleReg.CriacaoIDUsuario) & " - " & pessoa.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")
            ' A zero user ID leaves txtALTERADO unchanged, while the creation line is always
            ' written.
            If pessoa.ControleReg.AlteracaoIDUsuario <> 0 Then
                txtALTERADO.Text = objUsuarios.RetornaNome(pessoa.ControleReg.AlteracaoIDUsuario) & " - " & pessoa.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If

            txtENDERECO.Text = pessoa.Endereco
            txtBAIRRO.Text = pessoa.Bairro
            txtCIDADE.Text = pessoa.Cidade
            txtESTADO.Text = pessoa.UF
            mskCEP.Text = pessoa.Cep
            txtTELEFONE.Text = pessoa.Telefone
            txtCELULAR.Text = pessoa.Celular
            txtEMAIL.Text = pessoa.EMail
            txtRG.Text = pessoa.RG
            If pessoa.RGExped <> Nothing Then
                mskEXPEDICAO.Text = pessoa.RGExped.ToString("dd/MM/yyyy")
            End If
            txtSSP.Text = pessoa.RGSSP
            txtCPF.Text = pessoa.CPF
            txtPAI.Text = pessoa.NomePai
            txtMAE.Text = pessoa.NomeMae

            txtNOME_EMPRESA.Text = pessoa.EmpresaNome
            txtCARGO.Text = pessoa.Cargo
            txtEMPRESA_FONE.Text = pessoa.EmpresaFone
            txtEMPRESA_RAMAL.Text = pessoa.Ramal

            ' Any value other than masculine selects position 1.
            If pessoa.SexoMasculino Then
                cboSEXO.SelectedIndex = 0
            Else
                cboSEXO.SelectedIndex = 1
            End If

            If pessoa.Nascimento <> Nothing Then
                mskNASCIMENTO.Text = pessoa.Nascimento.ToString("dd/MM/yyyy")
            End If

            Procura_Item_Combo(cboESTADO_CIVIL, pessoa.EstadoCivilID.ToString)

            txtNACIONALIDADE.Text = pessoa.Pais
            txtNATURALIDADE.Text = pessoa.Naturalidade

            ' A filter combo is filled only when its label has text, so filters without a label
            ' keep their current selection.
            If lblFILTRO1.Text <> "" Then
                Procura_Item_Combo(cboFILTRO1, pessoa.Filtro1ID.ToString)
            End If
            If lblFILTRO2.Text <> "" Then
                Procura_Item_Combo(cboFILTRO2, pessoa.Filtro2ID.ToString)
            End If
            If lblFILTRO3.Text <> "" Then
                Procura_Item_Combo(cboFILTRO3, pessoa.Filtro3ID.ToString)
            End If
            If lblFILTRO4.Text <> "" Then
                Procura_Item_Combo(cboFILTRO4, pessoa.Filtro4ID.ToString)
            End If
            If lblFILTRO5.Text <> "" Then
                Procura_Item_Combo(cboFILTRO5, pessoa.Filtro5ID.ToString)
            End If

            txtPROVISORIO.Text = pessoa.NProvisorio
            If pessoa.ProvisorioInicio <> Nothing Then
                mskPROVISORIO_INICIO.Text = pessoa.ProvisorioInicio.ToString("dd/MM/yyyy")
            End If
            If pessoa.ProvisorioFim <> Nothing Then
                mskPROVISORIO_FIM.Text = pessoa.ProvisorioFim.ToString("dd/MM/yyyy")
            End If

            pnlUSUARIOS.Visible = True

            ' Turns the stored H7xConfig value into separate relay flags for the three checkboxes.
            config7x = objHenry7x.RetornaConfig7xPessoa(pessoa.H7xConfig)

            chk7XRELE1.Checked = config7x.Rele1
            chk7XRELE2.Checked = config7x.Rele2
            chk7XRELE3.Checked = config7x.Rele3
            Procura_Item_Combo(cboPROC_LIBERADO, pessoa.ProcessoLiberadoID.ToString)
            Procura_Item_Combo(cboPROC_NEGADO, pessoa.ProcessoNegadoID.ToString)

            chkNAO_UTILIZAR_TECLADO.Checked = pessoa.NaoUtilizarTeclado

            chkGERAR_AUTO_COBRANCA.Checked = pessoa.GerarBoletoAutomaticamente
            chkUSAR_ENDERECO_COBRANCA.Checked = pessoa.UsarEnderecoCobranca

            Procura_Item_Combo(cboCONTA_BOLETO, pessoa.ContaBoletoID.ToString)

            txtCOBRANCA_BAIRRO.Text = pessoa.CobrancaBairro
            txtCOBRANCA_CEP.Text = pessoa.CobrancaCEP
            txtCOBRANCA_CIDADE.Text = pessoa.CobrancaCidade
            txtCOBRANCA_ENDERECO.Text = pessoa.CobrancaEndereco
            txtCOBRANCA_ESTADO.Text = pessoa.CobrancaUF

            ' A stored consumption password checks the option, shows the password and disables the
            ' repeat box. An empty or missing one only clears the checkbox.
            If String.IsNullOrEmpty(pessoa.SenhaConsumo) Then
                chkEXIGIR_SENHA_CONSUMO.Checked = False
            Else
                chkEXIGIR_SENHA_CONSUMO.Checked = True
                txtSENHA_CONSUMO.Text = pessoa.SenhaConsumo
                txtREPETIR_SENHA_CONSUMO.Enabled = False
            End If

            Dim objFotos As DataTable
            ' The photo combo's DataTable drives the loop: row position n goes into arrFOTOS(n),
            ' loaded through that row's "id". The array therefore needs at least as many slots as
            ' the combo has rows.
            objFotos = cboFOTOS.DataSource()
            For intIndex As Integer = 0 To objFotos.Rows.Count() - 1
                arrFOTOS(intIndex) = obj.AbreFoto(xID_PESSOA, CInt(objFotos.Rows(intIndex).Item("id")))
            Next

            ' Calls the selection handler directly, with no sender or arguments, so the picture
            ' shown matches the combo's current item after the array has been filled.
            cboFOTOS_SelectedIndexChanged(Nothing, Nothing)

            ' Runs only when the grid already has one row per function; this step fills in the
            ' schedule name for each function but does not add rows.
            If dgvFUNCOES_HORARIOS.Rows.Count <> 0 Then
                Dim dtFuncoesHorarios As DataTable = objConsultas.RetornaTabela("select h.nome as horario, f.id as funcao_id" &
                                                        " from horarios h, pessoas p, equipamentos_funcoes f, pessoas_hor_funcoes phf" &
                                                        " where p.id = " & xID_PESSOA.ToString &
                                                        " and phf.pessoa_id = p.id and phf.horario_id = h.id" &
                                                        " and phf.funcao_id = f.id")

                Using dtFuncoesHorarios
                    For Each drFUNCOES As DataRow In dtFuncoesHorarios.Rows
                        For intIndex As Integer = 0 To dgvFUNCOES_HORARIOS.Rows.Count - 1
                            ' Matches on funcao_id and stops at the first grid row that matches.
                            ' Functions without a stored schedule keep whatever horario the grid
                            ' already holds.
                            If dgvFUNCOES_HORARIOS.Item("funcao_id", intIndex).Value = drFUNCOES("funcao_id") Then
                                dgvFUNCOES_HORARIOS.Item("horario", intIndex).Value = drFUNCOES("horario").ToString
                                Exit For
                            End If
                        Next
                    Next
                End Using

                ' The id column is needed only for the matching above, so it is hidden once the
                ' matching is done.
                dgvFUNCOES_HORARIOS.Columns("funcao_id").Visible = False
            End If

            ' Vehicle links are fetched only when the vehicles link is shown, so Me.veiculos keeps
            ' its previous value otherwise.
            If lnkVEICULOS.Visible = True Then
                Dim ObjVeiculos As New Veiculos(DLLSessao)
                Me.veiculos = ObjVeiculos.RetornaLigacoesVeiculos(xID_PESSOA)
            End If

            'SE FOR UMA PESSOA DEPENDENTE, ALTERA O LINK DO DEPENDENTES
            'PARA TITULAR SE FOR UMA PESSOA TITULAR, CARREGA GRID COM 
            'DEPENDENTE
            If lnkDEPENDENTES.Visible = True Then
                ' A row here means the current person is listed as someone's dependent, so the
                ' link switches to pointing at the titular.
                Dim dtDependentes As DataTable = objConsultas.RetornaTabela("select pessoa_id from pessoas_dependentes where dependente_id = " & xID_PESSOA.ToString)

                If dtDependentes.Rows.Count > 0 Then
                    lnkDEPENDENTES.Text = DLLSessao.TraduzPalavra("Ver titular")
                    ' Only the first titular found is kept in the Tag, along with the hidden
                    ' services and accounts links and the eh_dependente flag.
                    lnkDEPENDENTES.Tag = dtDependentes.Rows(0).Item("pessoa_id")
                    lnkSERVICOS.Visible = False
                    lnkVER_CONTAS.Visible = False

                    eh_dependente = True
                Else
                    ' The returned string is appended straight after "in", so it must already be a
                    ' parenthesised list such as "(4,7)". An empty result skips the dependents
                    ' grid entirely.
                    Dim strIDs As String = obj.DependentesRetornaIDs(xID_PESSOA)

                    If Not String.IsNullOrEmpty(strIDs) Then

                        ' Disposes the titular-lookup table before the variable is reused for the
                        ' dependents query, since the Dispose at the end of the block only reaches
                        ' the last table assigned.
                        dtDependentes.Dispose()
                        dtDependentes = objConsultas.RetornaTabela("select p.id, p.n_identificador, p.nome, c.descricao as classificacao" &
                                                                   " from pessoas p, classificacoes c" &
                                                                   " where p.classificacao_id = c.id and p.id in " & strIDs)

                        Dim objGrid As DataTable = dgvDEPENDENTES.DataSource()
                        Dim objGrausParentesco As New GrausParentesco(DLLSessao)
                        Dim drDepIns As DataRow

                        ' The grid's bound table is emptied before refilling, so reloading does
                        ' not duplicate dependents.
                        objGrid.Rows.Clear()

                        For Each drDep As DataRow In dtDependentes.Rows
                            drDepIns = objGrid.NewRow
                            drDepIns.Item("id") = drDep.Item("id")
                            drDepIns.Item("n_identificador") = drDep.Item("n_identificador")
                            drDepIns.Item("nome") = drDep.Item("nome")
                            drDepIns.Item("classificacao") = drDep.Item("classificacao")

                            ' Reads row 0 without checking the count, so each dependent in the
                            ' list needs its pessoas_dependentes row for this person. A NULL
                            ' grau_parentesco_id shows the translated "(Em Branco)" label.
                            Dim dtGrausParent As DataTable = objConsultas.RetornaTabela("select grau_parentesco_id from pessoas_dependentes where pessoa_id = " & xID_PESSOA.ToString & " and dependente_id = " & drDep.Item("id").ToString)

                            Using dtGrausParent
                                If dtGrausParent.Rows(0).Item(0) IsNot DBNull.Value Then
                                    drDepIns.Item("grau_parentesco") = objGrausParentesco.RetornaDescricao(CInt(dtGrausParent.Rows(0).Item(0)))
                                Else
                                    drDepIns.Item("grau_parentesco") = "(" & DLLSessao.TraduzPalavra("Em Branco") & ")"
                                End If
                            End Using

                            objGrid.Rows.Add(drDepIns)
                        Next

                        dgvDEPENDENTES.Columns("id").Visible = False
                    End If
                End If

                ' Disposes whichever table dtDependentes holds at this point: the titular lookup,
                ' or the dependents list that replaced it.
                dtDependentes.Dispose()
            End If

            'carrega outros niveis
            Dim strNIVEIS As String

            ' Like the dependent IDs, this string goes straight after "in" and is used as a
            ' parenthesised ID list.
            strNIVEIS = obj.RetornaLigacoesNiveis(xID)

            ' The level and class tables are cleared every time, even when the person has none, so
            ' entries from a previously loaded person do not remain.
            dtOUTROS_NIVEIS.Rows.Clear()

            If Not String.IsNullOrEmpty(strNIVEIS) Then
                chkOUTROS_NIVEIS.Checked = True

                Dim dtNiveis As DataTable = objConsultas.RetornaTabela("select id, descricao from niveis" &
                                                        " where id in " & strNIVEIS & " order by descricao")

                Using dtNiveis
                    For Each drNiveis As DataRow In dtNiveis.Rows
                        AdicionarOutroNivel(drNiveis.Item("descricao").ToString, drNiveis.Item("id"))
                    Next
                End Using

            Else
                chkOUTROS_NIVEIS.Checked = False
            End If

            'Carrega Turmas
            Dim objTurmas As New Turmas(DLLSessao)
            ' Classes are added in name order through AdicionarTurma, using the same ID-list
            ' pattern as the levels above.
            Dim strTurmas As String = objTurmas.RetornaTurmasPessoa(xID)

            dtTURMAS.Rows.Clear()

            If Not String.IsNullOrEmpty(strTurmas) Then
                Dim dtTurma As DataTable = objConsultas.RetornaTabela("select id, nome from turmas" &
                                                        " where id in " & strTurmas & " order by nome")
                Using dtTurma
                    For Each dr As DataRow In dtTurma.Rows
                        AdicionarTurma(CInt(dr("id")), dr("nome").ToString)
                    Next
                End Using
            End If

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
            txtMATRICULA.Focus()

            '=================VERIFICANDO RESTRIÇÕES SOBRE ALTERAR O CADASTROS PARA UM 
            '=================CLASSIFICAÇÃO NO EDITAR
            Dim objRestricoesCadastros As New RestricoesCadastros(DLLSessao)
            ' With a classification ID set, the restriction is checked for that classification;
            ' otherwise it is checked for the Pessoas screen as a whole. When restricted, the
            ' confirm button is disabled and restri_alt is set, and nothing here turns them back
            ' on.
            If xClassifID > 0 Then
                If objRestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, xClassifID, RestricoesCadastros.TiposAcao.Alterar) Then
                    btnCONCLUIR.Enabled = False
                    restri_alt = True
                End If
            Else
                If objRestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Pessoas, RestricoesCadastros.TiposAcao.Alterar) Then
                    btnCONCLUIR.Enabled = False
                    restri_alt = True
                End If
            End If

            ' Bank details are filled after the restriction check, still only for a person who was
            ' found.
            Procura_Item_Combo(cboBANCO, pessoa.BancoID.ToString)
            txtAGENCIA.Text = pessoa.Agencia
            txtAGENCIA_DIGITO.Text = pessoa.AgenciaDigito
            txtN_CONTA_CORRENTE.Text = pessoa.ContaCorrenteNumero
            txtCONTA_CORRENTE_DIGITO.Text = pessoa.ContaCorrenteDigito

        End If

        ' Runs even when no person was found, so the age is worked out from whatever the
        ' birth-date mask currently holds.
        CalculaIdade()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Pre-fills a new record with stored defaults, covering only classification, company, state,
    ''' schedule, level, validity, notes and the two flags. It does nothing unless the setting is on
    ''' and the defaults load.
    ''' </summary>
    Public Sub Carrega_Dados_Padroes()

        ' The setting is compared as text, so only the exact string "True" turns defaults on.
        If DLLSessao.LerConfig("Padroes_Pessoas") = "True" Then

            Dim objPessoas As New Comum.Pessoas(DLLSessao)
            Dim objPadroes As New Comum.Pessoas.stuPESSOA_PADRAO

            If objPessoas.CarregarPadroes(objPadroes) Then

                ' A disabled classification combo keeps its current choice, so the default cannot
                ' override a classification that has been locked in place.
                If cboCLASSIF.Enabled Then
                    Procura_Item_Combo(cboCLASSIF, objPadroes.ClassificacaoID.ToString)
                End If

                Procura_Item_Combo(cboEMPRESA, objPadroes.EmpresaID.ToString)

                ' Uses the same fixed state-to-position mapping as Carrega_dados, and leaves the
                ' combo alone for any other state.
                Select Case objPadroes.Estado
                    Case TipoEstadoPessoa.Situação1
                        cboESTADO.SelectedIndex = 0
                    Case TipoEstadoPessoa.Situação2
                        cboESTADO.SelectedIndex = 1
                    Case TipoEstadoPessoa.Situação3
                        cboESTADO.SelectedIndex = 2
                    Case TipoEstadoPessoa.Situação4
                        cboESTADO.SelectedIndex = 3
                End Select

                Procura_Item_Combo(cboHORARIO, objPadroes.HorarioID.ToString)

                Procura_Item_Combo(cboNIVEL, objPadroes.NivelID.ToString)

                If objPadroes.ValidadeDataIni <> Nothing Then
                    mskDATA_INI.Text = objPadroes.ValidadeDataIni.ToString("dd/MM/yyyy")
                End If
                If objPadroes.ValidadeDataFim <> Nothing Then
                    mskDATA_FIM.Text = objPadroes.ValidadeDataFim.ToString("dd/MM/yyyy")
                End If
                If objPadroes.ValidadeHoraIni IsNot Nothing Then
                    mskHORA_INI.Text = objPadroes.ValidadeHoraIni
                End If
                If objPadroes.ValidadeHoraFim IsNot Nothing Then
                    mskHORA_FIM.Text = objPadroes.ValidadeHoraFim
                End If

                txtOBS.Text = objPadroes.Obs
                chkN_DIGITAL.Checked = objPadroes.SemDigital
                chkMASTER.Checked = objPadroes.Master

            End If

        End If

    End Sub

#End Region

End Class
