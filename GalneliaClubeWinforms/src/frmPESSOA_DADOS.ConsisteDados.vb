' Validates the person registration form before it is saved. Checks run in a fixed order, and the
' first failure shows a translated message, opens the panel that holds the field, focuses the
' control and returns False. Some checks also change data: a company, classification, civil status
' or filter value typed but not found is inserted through its class when the user's restrictions
' allow it, followed by a call to Enche_combos. The billing address box may be cleared silently.
' True comes back only when every check passes.
Imports Galnelia.ComunsInterface
Imports Galnelia.ComunsInterface.consts
Imports Galnelia.Comum
Imports Galnelia.Comum.utils

Partial Public Class frmPESSOA_DADOS
    Inherits Form

    ''' <summary>
    ''' Inserts happen midway through the checks, so a later failure can return False after new
    ''' company, classification, civil status or filter records were already written. Moving a check
    ''' changes which of those inserts can run before a rejection.
    ''' </summary>
    Private Function Consiste_Dados() As Boolean

        ' One restriction helper serves every insert below. A True result from
        ' VerificaRestricaoCadastro blocks the insert and turns into a validation error. A False
        ' result lets the insert go ahead.
        Dim restrito As New RestricoesCadastros(DLLSessao)

        'Verifica as informações de data e hora
        If mskDATA_INI.Text <> "__/__/____" Or mskDATA_FIM.Text <> "__/__/____" Then
            If Not IsDate(mskDATA_INI.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a data corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA_INI.Focus()
                Return False
            End If

            If Not IsDate(mskDATA_FIM.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a data corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA_FIM.Focus()
                Return False
            End If


            ' Equal dates pass here; only a start later than the end is rejected.
            If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("A data final deve ser maior que a data inicial"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA_INI.Focus()
                Return False
            End If
        End If

        ' Same rule for the times: typing either time makes both mandatory, judged against the
        ' empty mask "__:__".
        If mskHORA_INI.Text <> "__:__" Or mskHORA_FIM.Text <> "__:__" Then

            If Not IsDate(mskHORA_INI.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a hora corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskHORA_INI.Focus()
                Return False
            End If

            If Not IsDate(mskHORA_FIM.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a hora corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskHORA_FIM.Focus()
                Return False
            End If

            ' Time order is only compared when both dates are valid and equal. So 01/05 22:00 to
            ' 02/05 08:00 passes, and times with no dates are never ordered. Both times already
            ' parsed above, so CDate on them is not reached with bad text.
            If IsDate(mskDATA_INI.Text) And IsDate(mskDATA_FIM.Text) Then
                If CDate(mskDATA_INI.Text) = CDate(mskDATA_FIM.Text) And CDate(mskHORA_INI.Text) > CDate(mskHORA_FIM.Text) Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("A hora final deve ser maior que a hora inicial"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    mskHORA_FIM.Focus()
                    Return False
                End If
            End If

        End If

        ' FindStringExact gives -1 when the text matches no item. The state cannot be free text,
        ' and an empty text also fails unless an empty item exists.
        If cboESTADO.FindStringExact(cboESTADO.Text) = -1 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o estado corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboESTADO.Focus()
            Return False
        End If

        ' Going by its message, index 1 is the schedule taken from classes, which needs at least
        ' one class row in dtTURMAS. The class panel is shown with no focus change.
        If cboHORARIO.Enabled And cboHORARIO.SelectedIndex = 1 Then
            If dtTURMAS.Rows.Count = 0 Then
                MsgBox([String].Concat(DLLSessao.TraduzPalavra("Para usar o horário"), " '", DLLSessao.TraduzPalavra("Somente horários configurados em Turmas"), "' ", DLLSessao.TraduzPalavra("você deve incluir uma turma para a pessoa")), MsgBoxStyle.Exclamation)
                Me.pnlTURMA.Visible = True
                Return False
            End If
        End If

        ' An empty company is an error. Unknown non-empty text is treated as a new company to
        ' insert.
        If cboEMPRESA.FindStringExact(cboEMPRESA.Text) = -1 Then
            If cboEMPRESA.Text = "" Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a empresa corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The link handler is called with Nothing for sender and arguments to open the
                ' additional-data panel as a click would, so that handler must not rely on its
                ' parameters.
                lnkADICIONAIS_LinkClicked(Nothing, Nothing)
                cboEMPRESA.Focus()
                Return False
            Else
                Dim Empresa As New Clube.Empresas(DLLSessao), Dados As Clube.Empresas.stuEMPRESA
                Dados.Nome = cboEMPRESA.Text

                ' OrElse short-circuits, so IncluirEmpresa only runs when the restriction check
                ' returns False. A blocked or failed insert gives the same message as an empty
                ' field.
                If restrito.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.cadEMPRESA, RestricoesCadastros.TiposAcao.Inserir) _
                OrElse Empresa.IncluirEmpresa(Dados) <> Clube.Empresas.ResultadoGravacaoEmpresa.Sucesso Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a empresa corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    lnkADICIONAIS_LinkClicked(Nothing, Nothing)
                    cboEMPRESA.Focus()
                    Return False
                End If

                ' Enche_combos runs only after a successful insert.
                Enche_combos()
            End If
        End If

        ' Classification follows the company flow, but no extra panel is opened because the combo
        ' is on the main area.
        If cboCLASSIF.FindStringExact(cboCLASSIF.Text) = -1 Then
            If cboCLASSIF.Text = "" Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a classificação corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboCLASSIF.Focus()
                Return False
            Else
                Dim Classif As New Comum.Classificacoes(DLLSessao), Dados As Comum.Classificacoes.stuCLASSIF
                Dados.Descricao = cboCLASSIF.Text

                If restrito.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.cadCLASSIFICACAO, RestricoesCadastros.TiposAcao.Inserir) _
                OrElse Classif.IncluirClassificacao(Dados) <> Comum.Classificacoes.ResultadoGravacaoClassif.Sucesso Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a classificação corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    cboCLASSIF.Focus()
                    Return False
                End If

                Enche_combos()
            End If
        End If

        ' Civil status is checked with a database query rather than against the combo items.
        ' Single quotes are doubled for the SQL literal, so "a'b" is sent as 'a''b'. Empty text is
        ' not skipped here: with no matching row it goes down the insert path with an empty
        ' description.
        Dim consulta As New Consultas(DLLSessao), existe As Boolean = False
        If consulta.TemRegistros("select id from estado_civil where descricao = '" & cboESTADO_CIVIL.Text.Replace("'", "''") & "'") Then
            existe = True
        End If

        If existe = False Then
            If restrito.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.cadESTADO_CIVIL, RestricoesCadastros.TiposAcao.Inserir) = False Then

                Dim est_civ As New EstadosCivis(DLLSessao), Dados As EstadosCivis.stuESTADOCIVIL
                Dados.Descricao = cboESTADO_CIVIL.Text

                ' A failed insert only clears the text and validation goes on. It does not return
                ' False, unlike the restricted case below.
                If est_civ.IncluirEstadoCivil(Dados) = EstadosCivis.ResultadoGravacaoEstCivil.Sucesso Then
                    Enche_combos()
                Else
                    cboESTADO_CIVIL.Text = ""
                End If


            Else
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o estado civil corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Me.pnlADICIONAIS.Visible = True
                cboESTADO_CIVIL.Focus()
                Return False
            End If
        End If

        ' A filter block only applies when its label has text. An empty combo is allowed, and
        ' unknown text is inserted when not restricted or cleared when the insert fails. The error
        ' message uses the label text as the field name. Filters 2 to 5 repeat this pattern.
        If lblFILTRO1.Text <> "" Then
            If cboFILTRO1.Text.Length > 0 AndAlso cboFILTRO1.FindStringExact(cboFILTRO1.Text) = -1 Then
                If restrito.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.cadFILTRO1, RestricoesCadastros.TiposAcao.Inserir) = False Then

                    Dim Filtro1 As New Filtro1(DLLSessao), Dados As Filtro1.stuFILTRO1
                    Dados.Descricao = cboFILTRO1.Text

                    If Filtro1.IncluirFiltro1(Dados) = Comum.Filtro1.ResultadoGravacaoFiltro1.Sucesso Then
                        Enche_combos()
                    Else
                        cboFILTRO1.Text = ""
                    End If

                Else
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO1.Text & " " & _
                        DLLSessao.TraduzPalavra("corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Me.pnlADICIONAIS.Visible = True
                    cboFILTRO1.Focus()
                    Return False
                End If
            End If
        End If

        If lblFILTRO2.Text <> "" Then
            If cboFILTRO2.Text.Length > 0 AndAlso cboFILTRO2.FindStringExact(cboFILTRO2.Text) = -1 Then
                If restrito.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.cadFILTRO2, RestricoesCadastros.TiposAcao.Inserir) = False Then

                    Dim Filtro2 As New Filtro2(DLLSessao), Dados As Filtro2.stuFILTRO2
                    Dados.Descricao = cboFILTRO2.Text

                    If Filtro2.IncluirFiltro2(Dados) = Comum.Filtro2.ResultadoGravacaoFiltro2.Sucesso Then
                        Enche_combos()
                    Else
                        cboFILTRO2.Text = ""
                    End If

                Else
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO2.Text & " " & _
                        DLLSessao.TraduzPalavra("corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Me.pnlADICIONAIS.Visible = True
                    cboFILTRO2.Focus()
                    Return False
                End If
            End If
        End If

        If lblFILTRO3.Text <> "" Then
            If cboFILTRO3.Text.Length > 0 AndAlso cboFILTRO3.FindStringExact(cboFILTRO3.Text) = -1 Then
                If restrito.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.cadFILTRO3, RestricoesCadastros.TiposAcao.Inserir) = False Then

                    Dim Filtro3 As New Filtro3(DLLSessao), Dados As Filtro3.stuFILTRO3
                    Dados.Descricao = cboFILTRO3.Text

                    If Filtro3.IncluirFiltro3(Dados) = Comum.Filtro3.ResultadoGravacaoFiltro3.Sucesso Then
                        Enche_combos()
                    Else
                        cboFILTRO3.Text = ""
                    End If
                Else
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO3.Text & " " & _
                        DLLSessao.TraduzPalavra("corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Me.pnlADICIONAIS.Visible = True
                    cboFILTRO3.Focus()
                    Return False
                End If
            End If
        End If

        If lblFILTRO4.Text <> "" Then
            If cboFILTRO4.Text.Length > 0 AndAlso cboFILTRO4.FindStringExact(cboFILTRO4.Text) = -1 Then
                If restrito.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.cadFILTRO4, RestricoesCadastros.TiposAcao.Inserir) = False Then

                    Dim Filtro4 As New Filtro4(DLLSessao), Dados As Filtro4.stuFILTRO4
                    Dados.Descricao = cboFILTRO4.Text

                    If Filtro4.IncluirFiltro4(Dados) = Comum.Filtro4.ResultadoGravacaoFiltro4.Sucesso Then
                        Enche_combos()
                    Else
                        cboFILTRO4.Text = ""
                    End If
                Else
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO4.Text & " " & _
                        DLLSessao.TraduzPalavra("corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Me.pnlADICIONAIS.Visible = True
                    cboFILTRO4.Focus()
                    Return False
                End If
            End If
        End If

        If lblFILTRO5.Text <> "" Then
            ' This line uses And rather than AndAlso, so FindStringExact also runs on empty text.
            ' The result is the same because the length test is already False.
            If cboFILTRO5.Text.Length > 0 And cboFILTRO5.FindStringExact(cboFILTRO5.Text) = -1 Then
                If restrito.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.cadFILTRO5, RestricoesCadastros.TiposAcao.Inserir) = False Then

                    Dim Filtro5 As New Filtro5(DLLSessao), Dados As Filtro5.stuFILTRO5

                    Dados.Descricao = cboFILTRO5.Text

                    If Filtro5.IncluirFiltro5(Dados) = Comum.Filtro5.ResultadoGravacaoFiltro5.Sucesso Then
                        Enche_combos()
                    Else
                        cboFILTRO5.Text = ""
                    End If
                Else
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO5.Text & " " & _
                        DLLSessao.TraduzPalavra("corretamente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Me.pnlADICIONAIS.Visible = True
                    cboFILTRO5.Focus()
                    Return False
                End If
            End If
        End If

        ' When the first state item is selected, schedule and access level must match list items.
        ' The level is skipped when its combo is disabled.
        If cboESTADO.SelectedIndex = 0 Then

            If cboHORARIO.FindStringExact(cboHORARIO.Text) = -1 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o horário corretamente"), MsgBoxStyle.Exclamation)
                cboHORARIO.Focus()
                Return False
            End If

            If cboNIVEL.Enabled Then
                If cboNIVEL.FindStringExact(cboNIVEL.Text) = -1 Then
                    MsgBox(DLLSessao.TraduzPalavra("Preencha o nível de acesso corretamente"), MsgBoxStyle.Exclamation)
                    cboNIVEL.Focus()
                    Return False
                End If
            End If
        End If

        ' Process combos are only checked while their link is visible. Each may be empty, but
        ' typed text must match an item, and the processes panel is opened through its link
        ' handler.
        If lnkPROCESSOS.Visible Then
            If cboPROC_LIBERADO.Text.Length > 0 AndAlso cboPROC_LIBERADO.FindStringExact(cboPROC_LIBERADO.Text) = -1 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o processo corretamente"), MsgBoxStyle.Exclamation)
                lnkPROCESSOS_LinkClicked(Nothing, Nothing)
                cboPROC_LIBERADO.Focus()
                Return False
            End If

            If cboPROC_NEGADO.Text.Length > 0 AndAlso cboPROC_NEGADO.FindStringExact(cboPROC_NEGADO.Text) = -1 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o processo corretamente"), MsgBoxStyle.Exclamation)
                lnkPROCESSOS_LinkClicked(Nothing, Nothing)
                cboPROC_NEGADO.Focus()
                Return False
            End If
        End If

        ' The selected main level's value is looked up in the "id" column of dtOUTROS_NIVEIS. Any
        ' result other than -1 means it is already listed as an additional level, which is
        ' rejected. SelectedItem is tested first because SelectedValue is used.
        If chkOUTROS_NIVEIS.Checked And cboNIVEL.Enabled Then
            If cboNIVEL.SelectedItem IsNot Nothing Then
                If modPRINCIPAL.Procura_Item_Datatable(dtOUTROS_NIVEIS, "id", cboNIVEL.SelectedValue.ToString) <> -1 Then
                    MsgBox([String].Concat(DLLSessao.TraduzPalavra("Não é possível adicionar o nível"), " '", cboNIVEL.Text, "' ", DLLSessao.TraduzPalavra("nos níveis adicionais da pessoa pois ele já é o nível principal dela")), MsgBoxStyle.Exclamation)
                    Me.pnlOUTROS_NIVEIS.Visible = True
                    Return False
                End If
            End If
        End If

        ' Automatic billing needs a selected account. SelectedIndex -1 means none, whatever text
        ' is shown. Both panels are made visible so the combo can take focus.
        If chkGERAR_AUTO_COBRANCA.Checked And cboCONTA_BOLETO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente uma conta"), MsgBoxStyle.Exclamation)
            Me.pnlADICIONAIS.Visible = True
            Me.pnlCOBRANCA.Visible = True
            cboCONTA_BOLETO.Focus()
            Return False
        End If

        ' When every billing field is blank, and the ZIP still equals its mask "_____-___" after
        ' Trim, the box is unchecked instead of failing. One filled field, such as only the city,
        ' keeps it checked.
        If chkUSAR_ENDERECO_COBRANCA.Checked Then
            Dim Existe_Algum_Endereco As Boolean = False
            If txtCOBRANCA_BAIRRO.Text.Trim <> "" Then Existe_Algum_Endereco = True
            If txtCOBRANCA_CEP.Text.Trim <> "_____-___" Then Existe_Algum_Endereco = True
            If txtCOBRANCA_CIDADE.Text.Trim <> "" Then Existe_Algum_Endereco = True
            If txtCOBRANCA_ENDERECO.Text.Trim <> "" Then Existe_Algum_Endereco = True
            If txtCOBRANCA_ESTADO.Text.Trim <> "" Then Existe_Algum_Endereco = True

            If Not Existe_Algum_Endereco Then
                chkUSAR_ENDERECO_COBRANCA.Checked = False
            End If

        End If

        ' The confirmation is only compared while its box is enabled, as an exact, case-sensitive
        ' match. BringToFront on both panels puts the consumption panel on top before focus moves
        ' to the first password box.
        If txtREPETIR_SENHA_CONSUMO.Enabled Then
            If txtREPETIR_SENHA_CONSUMO.Text <> txtSENHA_CONSUMO.Text Then
                MsgBox(DLLSessao.TraduzPalavra("As senhas não conferem"), MsgBoxStyle.Exclamation)
                Me.pnlADICIONAIS.BringToFront()
                Me.pnlADICIONAIS.Visible = True
                Me.pnlCONSUMO.BringToFront()
                Me.pnlCONSUMO.Visible = True
                txtSENHA_CONSUMO.Focus()
                Return False
            End If
        End If

        ' Each class attached to the person is checked against its limit for xID_PESSOA, and the
        ' first full class stops validation. CInt requires every row's "id" to hold a number.
        Dim turm As New Turmas(DLLSessao)
        For Each cRow As DataRow In dtTURMAS.Rows
            If Not turm.VerificaLimiteTurma(CInt(cRow("id")), xID_PESSOA) Then
                MsgBox(DLLSessao.TraduzPalavra("O limite de alunos para a turma") & " '" & _
                       cRow("nome").ToString & "' " & _
                       DLLSessao.TraduzPalavra("já foi atingido"), _
                       MsgBoxStyle.Exclamation)
                Me.pnlTURMA.Visible = True
                Return False
            End If
        Next

        ' When adding a dependent, a classification value of 1 is refused, which the message calls
        ' visitors. With nothing selected, CInt(Nothing) gives 0 and the check passes.
        If (incluindo_dependente) AndAlso (CInt(cboCLASSIF.SelectedValue) = 1) Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível associar visitantes como dependentes"), MsgBoxStyle.Exclamation)
            cboCLASSIF.Focus()
            Return False
        End If

        ' The bank is optional, but typed text must match an item. Opening additional data first,
        ' then billing, brings the combo into view before focusing it.
        If Not String.IsNullOrEmpty(cboBANCO.Text) AndAlso cboBANCO.FindStringExact(cboBANCO.Text) = -1 Then
            MessageBox.Show([String].Concat(DLLSessao.TraduzPalavra("Preencha o"), " '", DLLSessao.TraduzPalavra("Banco"), "' ", DLLSessao.TraduzPalavra("corretamente")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            lnkADICIONAIS_LinkClicked(Nothing, Nothing)
            lnkCOBRANCA_LinkClicked(Nothing, Nothing)
            cboBANCO.Focus()
            Return False
        End If

        ' Reached only when no check above returned False.
        Return True

    End Function

End Class
