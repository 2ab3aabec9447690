' Ajusta_Tela prepares the person form before it is filled: it positions and translates the form,
' then shows or hides controls based on the equipment types in the database and on configuration
' values read through DLLSessao. It binds fresh DataTables to the function/schedule grid, the
' dependents grid and the two lists, so these must exist before any code loads rows into them. It
' also sets the form field PermiteLetrasNIdentificador and replaces dtOUTROS_NIVEIS and dtTURMAS.
' Finally it applies user permissions from the session user's menu and registration restrictions.
Imports Galnelia.Comum

Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Rotinas"
    ''' <summary>
    ''' Controls driven by the equipment loop are only ever switched on here, so their hidden state
    ''' comes from the designer defaults.
    ''' </summary>
    Private Sub Ajusta_Tela()
        Dim consulta As New Galnelia.Comum.Consultas(DLLSessao)
        Dim Eqto As Integer
        Dim Tipo As Integer
        Dim Marca As String
        Dim Tabela As DataTable
        Dim linha As DataRow

        Dim tabOpcoes As DataTable
        Dim col_combo As DataGridViewComboBoxColumn
        ' Two separate list instances are used: Equipamentos answers capability questions and
        ' Equipamentos_aux answers brand lookups.
        Dim Equipamentos As New Galnelia.Comum.ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim tbUsuario As New Galnelia.Comum.Usuarios(DLLSessao)

        Dim Equipamentos_aux As New Galnelia.Comum.ListaEquipamentosDisponiveis(DLLSessao, False)

        Dim Restricoes As RestricoesCadastros

        ' The fixed position is applied only when not adding a dependent; otherwise the form's
        ' position is left unchanged.
        If incluindo_dependente = False Then
            Me.Top = 15
            Me.Left = 110
        End If


        ' The configured field names assigned below come after this translation pass, so they take
        ' precedence over whatever it sets on those labels.
        DLLSessao.TraduzTela(Me, ToolTipPessoas, False, False)

        'Tab Adicionais
        pnlADICIONAIS.Left = 80
        pnlADICIONAIS.Top = 20

        'Tab Dependentes
        pnlDEPENDENTES_ACAO.Left = 394
        pnlDEPENDENTES_ACAO.Top = 166

        'Tab Funções e Horários
        pnlFUNCOES_HORARIOS.Location = New System.Drawing.Point(125, 125)
        pnlHENRY7X.Location = New System.Drawing.Point(428, 405)

        ' Each panel is centred on the container given second; pnlDEPENDENTES_ACAO is re-centred
        ' inside pnlDEPENDENTES below, which replaces the Left/Top set above.
        CentralizaObjeto(pnlDEPENDENTES, Me)
        CentralizaObjeto(pnlPROCESSO, Me)

        CentralizaObjeto(pnlCOBRANCA, pnlADICIONAIS)
        CentralizaObjeto(pnlCONSUMO, pnlADICIONAIS)

        CentralizaObjeto(pnlOUTROS_NIVEIS, Me)
        CentralizaObjeto(pnlADD_OUTRO_NIVEL, pnlOUTROS_NIVEIS)

        CentralizaObjeto(pnlTURMA, Me)
        CentralizaObjeto(pnlTURMA_ADD, pnlTURMA)

        CentralizaObjeto(pnlDEPENDENTES_ACAO, pnlDEPENDENTES)

        ' RetornaNomeCampo takes a configuration key plus the fallback text to show.
        lblN_IDENTIFICADOR.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador")
        lblN_FOLHA.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Folha")
        lnkUSAR_SUGESTAO.Text = String.Concat(DLLSessao.TraduzPalavra("Novo", False, False), " ", DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador"))


        lnkPROVISORIO.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")
        lblPROVISORIO.Text = lnkPROVISORIO.Text
        lblPROVISORIO_TITULO.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Provisório")

        ' One row per registered equipment, so a single equipment of a given kind is enough to
        ' switch its option on; with no rows, every flag keeps its prior value.
        Tabela = consulta.RetornaTabela("select tipo from equipamentos", 0, False)

        Marca = ""

        For Eqto = 0 To Tabela.Rows.Count - 1
            Tipo = CInt(Tabela.Rows(Eqto).Item(0))

            If Equipamentos.UsaDigital(Tipo) Then
                Me.lnkDIGITAIS.Visible = True
                Me.chkN_DIGITAL.Visible = True
            End If

            ' Lower-casing makes the brand checks below match the lower-case literals regardless
            ' of stored case.
            Marca = Equipamentos_aux.RetornaMarca(Tipo, False, False).ToLower()

            If Marca = "henry" Then pnlHENRY7X.Visible = True
            If Marca = "tecnibra" Then chkNAO_UTILIZAR_TECLADO.Visible = True
            If Marca = "digicon" Then chkMASTER.Visible = True

            ' Only set to True, never reset here, so any one type allowing letters enables it.
            If Equipamentos.UsaNIdentificadorComLetras(Tipo) Then PermiteLetrasNIdentificador = True
        Next

        ' A second pass compares the brand without lower-casing, using a case-sensitive substring
        ' test; the first match shows chkMASTER and stops.
        For Eqto = 0 To Tabela.Rows.Count - 1
            If Equipamentos_aux.RetornaMarca(CInt(Tabela.Rows(Eqto).Item(0)), False, False).Contains("Henry") Then
                chkMASTER.Visible = True
                Exit For
            End If
        Next
        ' The variable is reused for the later queries, so this table is released first.
        Tabela.Dispose()

        ' Config values are compared as the string "True"; in automatic mode the identifier box
        ' becomes read-only and shows a translated placeholder.
        If DLLSessao.LerConfig("NIdentificadorAutomatico") = "True" Then
            txtMATRICULA.ReadOnly = True
            txtMATRICULA.Text = "(" & DLLSessao.TraduzPalavra("Automático", False, False) & ")"
        End If

        ' The aliases funcao_id and funcao_descricao become the grid column names used further
        ' down.
        Tabela = consulta.RetornaTabela("select id as funcao_id, descricao as funcao_descricao from equipamentos_funcoes order by descricao", 0, False)

        ' With no equipment functions the link is hidden and the grid is left unconfigured.
        If Tabela.Rows.Count = 0 Then
            Me.lnkFUNCOES_HORARIOS.Visible = False
        Else
            Me.lnkFUNCOES_HORARIOS.Visible = True

            ' The schedule column exists only in memory; each row starts at NENHUM_HORARIO so the
            ' combo has a listed value to show.
            Tabela.Columns.Add("horario", System.Type.GetType("System.String"))

            For Each linha In Tabela.Rows
                linha("horario") = NENHUM_HORARIO
            Next

            Me.dgvFUNCOES_HORARIOS.DataSource = Tabela

            col_combo = New DataGridViewComboBoxColumn
            col_combo.Name = "combo_horario"
            col_combo.HeaderText = "Horário"
            ' Binding the combo to the hidden horario column makes the user's choice write back
            ' into the table.
            col_combo.DataPropertyName = dgvFUNCOES_HORARIOS.Columns("horario").DataPropertyName

            ' Schedules with id up to 2 are left out of the choices; NENHUM_HORARIO is added as
            ' the first option.
            tabOpcoes = consulta.RetornaTabela("select nome from horarios where id > 2 order by nome", 0, False)

            col_combo.Items.Add(NENHUM_HORARIO)

            For Each linha In tabOpcoes.Rows
                col_combo.Items.Add(linha("nome"))
            Next

            With dgvFUNCOES_HORARIOS
                .Columns.Add(col_combo)
                .Columns("funcao_descricao").HeaderText = "Função do equipamento"
                .Columns("funcao_descricao").ReadOnly = True
                ' Each visible column gets half the grid width less 10, e.g. a 600-pixel grid
                ' gives 290 and 290.
                .Columns("funcao_descricao").Width = (.Width \ 2) - 10
                .Columns("combo_horario").Width = (.Width \ 2) - 10
                .Columns("funcao_id").Visible = False
                .Columns("horario").Visible = False
            End With
        End If


        ' The dependents grid starts from an empty in-memory table; its columns become the grid
        ' columns.
        Tabela = New DataTable

        Tabela.Columns.Add("id", GetType(Integer))
        Tabela.Columns.Add("n_identificador", GetType(String))
        Tabela.Columns.Add("nome", GetType(String))
        Tabela.Columns.Add("classificacao", GetType(String))
        Tabela.Columns.Add("grau_parentesco", GetType(String))

        Me.dgvDEPENDENTES.DataSource = Tabela

        Me.dgvDEPENDENTES.Columns("id").Visible = False
        Me.dgvDEPENDENTES.Columns("n_identificador").HeaderText = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador")
        ' Widths are in sixths of the grid: identifier 1/6, name 2/6, classification 1/6,
        ' relationship combo 2/6 less 20; for 600 pixels that is 100, 200, 100 and 180.
        Me.dgvDEPENDENTES.Columns("n_identificador").Width = Me.dgvDEPENDENTES.Width \ 6
        Me.dgvDEPENDENTES.Columns("n_identificador").ReadOnly = True

        Me.dgvDEPENDENTES.Columns("nome").HeaderText = "Nome"
        Me.dgvDEPENDENTES.Columns("nome").Width = (Me.dgvDEPENDENTES.Width \ 6) * 2
        Me.dgvDEPENDENTES.Columns("nome").ReadOnly = True

        Me.dgvDEPENDENTES.Columns("classificacao").HeaderText = "Classificação"
        Me.dgvDEPENDENTES.Columns("classificacao").Width = (Me.dgvDEPENDENTES.Width \ 6)
        Me.dgvDEPENDENTES.Columns("classificacao").ReadOnly = True

        ' The raw text column is hidden and edited through the combo bound to it below.
        Me.dgvDEPENDENTES.Columns("grau_parentesco").Visible = False

        col_combo = New DataGridViewComboBoxColumn
        col_combo.Name = "combo_grau_parentesco"
        col_combo.HeaderText = "Grau de Parentesco"
        col_combo.DataPropertyName = Me.dgvDEPENDENTES.Columns("grau_parentesco").DataPropertyName
        col_combo.Width = ((Me.dgvDEPENDENTES.Width \ 6) * 2) - 20

        ' The first option is a translated blank placeholder.
        col_combo.Items.Add("(" & DLLSessao.TraduzPalavra("Em Branco", False, False) & ")")
        tabOpcoes = consulta.RetornaTabela("select descricao from grau_parentesco order by descricao", 0, False)

        ' Finally releases the options table even if filling the combo fails.
        Try
            For Each linha In tabOpcoes.Rows
                col_combo.Items.Add(linha("descricao"))
            Next
        Finally
            If tabOpcoes IsNot Nothing Then tabOpcoes.Dispose()
        End Try

        Me.dgvDEPENDENTES.Columns.Add(col_combo)

        ' Grid translation runs after the combo column exists.
        DLLSessao.TraduzGrid(Me.dgvDEPENDENTES, False)

        ' The state combo is locked when the session user's data says so.
        Me.cboESTADO.Enabled = Not DLLSessao.DadosUsuario.BloquearEstadoPessoas

        If DLLSessao.LerConfig("SugestaoNIdentificador") = "True" Then
            Me.lnkUSAR_SUGESTAO.Visible = True
        Else
            Me.lnkUSAR_SUGESTAO.Visible = False
        End If

        If DLLSessao.LerConfig("Henry7x_Usa_Leitora_Mesa_Mifare") = "True" Then
            Me.pnlMIFARE.Visible = True
        Else
            Me.pnlMIFARE.Visible = False
        End If

        ' When enabled, the identifier box masks its text with the system password character.
        If DLLSessao.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            Me.txtMATRICULA.UseSystemPasswordChar = True
        Else
            Me.txtMATRICULA.UseSystemPasswordChar = False
        End If

        If DLLSessao.LerConfig("UsarControleVeiculos").Equals("True") Then
            lnkVEICULOS.Visible = True
        Else
            lnkVEICULOS.Visible = False
        End If

        Me.Text &= (" " & DLLSessao.TraduzPalavra("Pessoas", False, False))
        ' Places the status label 8 pixels to the right of Label1.
        Me.lblSTATUS.Left = Me.Label1.Left + Me.Label1.Width + 8

        Me.chk7XRELE1.Text = DLLSessao.TraduzPalavra("Rele", False, False) & "1"
        Me.chk7XRELE2.Text = DLLSessao.TraduzPalavra("Rele", False, False) & "2"
        Me.chk7XRELE3.Text = DLLSessao.TraduzPalavra("Rele", False, False) & "3"

        Me.lblFILTRO1.Text &= "1"
        Me.lblFILTRO2.Text &= "2"
        Me.lblFILTRO3.Text &= "3"
        Me.lblFILTRO4.Text &= "4"
        Me.lblFILTRO5.Text &= "5"

        ' Each filter label takes its name from configuration.
        Me.lblFILTRO1.Text = DLLSessao.LerConfig("Nome_Filtro1")
        Me.lblFILTRO2.Text = DLLSessao.LerConfig("Nome_Filtro2")
        Me.lblFILTRO3.Text = DLLSessao.LerConfig("Nome_Filtro3")
        Me.lblFILTRO4.Text = DLLSessao.LerConfig("Nome_Filtro4")
        Me.lblFILTRO5.Text = DLLSessao.LerConfig("Nome_Filtro5")

        ' A filter combo is shown only when its configured name is not empty.
        Me.cboFILTRO1.Visible = (lblFILTRO1.Text <> "")
        Me.cboFILTRO2.Visible = (lblFILTRO2.Text <> "")
        Me.cboFILTRO3.Visible = (lblFILTRO3.Text <> "")
        Me.cboFILTRO4.Visible = (lblFILTRO4.Text <> "")
        Me.cboFILTRO5.Visible = (lblFILTRO5.Text <> "")

        ' New tables replace the form fields; the lists display the text column and use id as the
        ' value.
        Me.dtOUTROS_NIVEIS = New DataTable
        Me.dtOUTROS_NIVEIS.Columns.Add("id", GetType(Integer))
        Me.dtOUTROS_NIVEIS.Columns.Add("descricao", GetType(String))

        Me.lstOUTROS_NIVEIS.DataSource = dtOUTROS_NIVEIS
        Me.lstOUTROS_NIVEIS.DisplayMember = "descricao"
        Me.lstOUTROS_NIVEIS.ValueMember = "id"

        Me.dtTURMAS = New DataTable
        Me.dtTURMAS.Columns.Add("id", GetType(Integer))
        Me.dtTURMAS.Columns.Add("nome", GetType(String))


        Me.lstTURMA.DataSource = dtTURMAS
        Me.lstTURMA.DisplayMember = "nome"
        Me.lstTURMA.ValueMember = "id"

        ' Or evaluates both checks; restriction on either menu hides the registration-form report
        ' link.
        If tbUsuario.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu1RELATORIO") Or tbUsuario.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu2RELPESSOAS") Then
            lnkREL_FICHA_INSCRICAO.Visible = False
        End If

        ' Only direct children of Panel1 are scanned; their link labels are removed from the tab
        ' order.
        For Each c As Control In Panel1.Controls
            If TypeOf c Is LinkLabel Then
                c.TabStop = False
            End If
        Next

        Restricoes = New RestricoesCadastros(DLLSessao)

        ' With a classification chosen, the restriction is checked for that classification,
        ' otherwise for the generic Pessoas screen; if inclusion is restricted, adding a new
        ' dependent is disabled and the existing-dependent option is forced.
        If xClassifID > 0 Then
            If Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, xClassifID, RestricoesCadastros.TiposAcao.Incluir) Then
                Me.optDEPENDENTE_INCLUIR.Enabled = False
                Me.optDEPENDENTE_EXISTENTE.Checked = True
            End If
        Else
            If Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Pessoas, RestricoesCadastros.TiposAcao.Incluir) Then
                Me.optDEPENDENTE_INCLUIR.Enabled = False
                Me.optDEPENDENTE_EXISTENTE.Checked = True
            End If
        End If

        ' The age label starts empty.
        lblIDADE.Text = ""

    End Sub
#End Region

End Class
