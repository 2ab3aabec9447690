' Sets up and fills a form that lists the access records of one person over a date range.
' Ajusta_tela prepares the screen: translation, the columns of dtPESSOAS, controls hidden by user
' rights and filter settings, and the last period used. The search button can add a person who is
' not yet in the combo. Carrega_dados checks the inputs, asks Relatorios for the records and binds
' them to the grid, then calls PintarCelulas and AtivarDados. Carrega_dados saves the period it
' used to My.Settings, and Ajusta_tela reads it back on the next opening.
Imports Galnelia.ClubeWinforms.modPRINCIPAL
Imports Galnelia.Comum
Imports Galnelia.Clube
Imports System.Linq

Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form


    Private Sub Ajusta_tela()

        DLLSessao.TraduzTela(Me, Me.ToolTip)

        ' dtPESSOAS gets its ID, Nome and AdManual columns here, so anything that fills or reads
        ' that table has to run after Ajusta_tela.
        With dtPESSOAS
            .Columns.Add("ID", GetType(Int32))
            .Columns.Add("Nome", GetType(String))
            .Columns.Add("AdManual", GetType(Boolean))
        End With


        'Se não for administrador não pode incluir, alterar ou excluir as rotinas
        If (DLLSessao.DadosUsuario.Administrador = False) Then
            lnkINCLUIR.Visible = False
            lnkALTERAR.Visible = False
            lnkEXCLUIR.Visible = False
        End If

        'Ajusta para os nomes dos filtros que o cliente usará
        lblFILTRO1.Text = DLLSessao.LerConfig("Nome_Filtro1")
        ' A filter whose name is empty in the configuration keeps its combo hidden. Only its text
        ' label stays.
        If lblFILTRO1.Text = "" Then cboFILTRO1.Visible = False

        lblFILTRO2.Text = DLLSessao.LerConfig("Nome_Filtro2")
        If lblFILTRO2.Text = "" Then cboFILTRO2.Visible = False

        lblFILTRO3.Text = DLLSessao.LerConfig("Nome_Filtro3")
        If lblFILTRO3.Text = "" Then cboFILTRO3.Visible = False

        lblFILTRO4.Text = DLLSessao.LerConfig("Nome_Filtro4")
        If lblFILTRO4.Text = "" Then cboFILTRO4.Visible = False

        lblFILTRO5.Text = DLLSessao.LerConfig("Nome_Filtro5")
        If lblFILTRO5.Text = "" Then cboFILTRO5.Visible = False

        ' Se tem o filtro número 5
        If (lblFILTRO5.Text <> "") Then
            pnlFILTROS.Height = 481

            ' Se tem filtros 3 e 4
        ElseIf (lblFILTRO4.Text <> "") Or (lblFILTRO3.Text <> "") Then
            pnlFILTROS.Height = 435

            ' Se tem filtros 1 e 2
        ElseIf (lblFILTRO2.Text <> "") Or (lblFILTRO1.Text <> "") Then
            pnlFILTROS.Height = 385
        Else
            pnlFILTROS.Height = 333
        End If

        Me.Location = New Point(0, 0)
        ' The form is sized from the main window, minus a fixed margin of 30 in width and 130 in
        ' height.
        Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)

        Dim usu As New Usuarios(DLLSessao)

        ' The link is hidden if either the specific menu or its parent menu is restricted for the
        ' current user.
        If usu.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu2PESSOA") = True OrElse
           usu.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu1CADASTRO") = True Then

            lnkCONSULTA_CADASTRO.Visible = False
        End If

        If usu.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu2REL_IMAGENS") = True OrElse
            usu.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu1RELATORIO") = True Then

            lnkCONSULTAR_IMAGENS.Visible = False
        End If


        Try
            ' The setting is stored as "start;end" by Carrega_dados. If the stored text has no
            ' semicolon, valores(1) throws after the start box is already filled, so only the end
            ' stays blank.
            Dim valores = My.Settings.UltimoPeriodoAcessoPessoal.Split(";"c)
            mskDATA_INI.Text = valores(0)
            mskDATA_FIM.Text = valores(1)
        Catch ex As Exception
            'Nâoconsegue ler o último período. Apenas deixa em branco
        End Try

    End Sub

    Private Sub btnPROCURAR_Click(sender As Object, e As EventArgs) Handles btnPROCURAR.Click
        Dim idPessoa As Integer
        Dim NomePessoa As String
        Dim obj As New Comum.Pessoas(DLLSessao)
        idPessoa = AbrePessoasProcura(False, False, 0)

        ' For an Integer, comparing with Nothing is the same as comparing with 0, so a return
        ' value of 0 counts as no person chosen.
        If idPessoa <> Nothing Then
            Procura_Item_Combo(cboNOME, idPessoa.ToString)
            If cboNOME.SelectedIndex = -1 Then
                'pessoa não consta no combo pode fazer parte do relogio e síndico
                cboNOME.Enabled = True
                NomePessoa = obj.RetornaNome(idPessoa)
                ' A person found by the search but missing from the combo is added with AdManual
                ' set to True. The combo is then searched again so the new entry becomes the
                ' selected one.
                IncluiPessoa(NomePessoa, idPessoa, True)
                Procura_Item_Combo(cboNOME, idPessoa.ToString)
            End If
        End If

    End Sub

    Private Sub Carrega_dados(Optional ByVal Silencioso As Boolean = False)
        Dim obj As New Relatorios(DLLSessao)
        Dim equipamentos As New System.Text.StringBuilder()

        ' Only the first failing check is handled. Silencioso hides the messages and the focus
        ' change. Only a missing person clears the fields; a bad date keeps the grid as it was.
        If cboNOME.SelectedIndex = -1 Then
            If Silencioso = False Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione uma pessoa corretamente"), MsgBoxStyle.Critical)
            End If
            LimpaCampos()
        ElseIf (IsDate(mskDATA_INI.Text) = False) Then
            If (Silencioso = False) Then
                MsgBox(DLLSessao.TraduzPalavra("Você deve informar a data de início corretamente"), MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()
            End If

        ElseIf (IsDate(mskDATA_FIM.Text) = False) Then
            If (Silencioso = False) Then
                MsgBox(DLLSessao.TraduzPalavra("Você deve informar a data final corretamente"), MsgBoxStyle.Exclamation)
                mskDATA_FIM.Focus()
            End If

            ' Se a data inicial for maior que a data final
        ElseIf CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            If (Silencioso = False) Then
                MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor que a data final"), MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()
            End If
        Else
            For nI = 0 To lstEQUIPAMENTOS.Items.Count - 1
                If lstEQUIPAMENTOS.GetItemChecked(nI) = True Then
                    ' SelectedValue can only be read for the selected item, so each checked item
                    ' is selected in turn. As a side effect, the last checked item stays selected.
                    lstEQUIPAMENTOS.SelectedIndex = nI
                    equipamentos.Append(lstEQUIPAMENTOS.SelectedValue)
                    equipamentos.Append(", ")
                End If
            Next

            ' This drops the trailing ", ". For example, checked values 3 and 7 build "3, 7, ",
            ' which becomes "3, 7". If nothing is checked, the string stays empty.
            If equipamentos.Length <> 0 Then
                equipamentos.Remove(equipamentos.Length - 2, 2)
            End If

            Dim relatorio As Relatorios.stuRELATORIO
            relatorio = obj.DtAcessosPessoal(CDate(mskDATA_INI.Text),
                                      CDate(mskDATA_FIM.Text),
                                      cboNOME.SelectedValue,
                                      mskHORA_INI.Text,
                                      mskHORA_FIM.Text,
                                      cboTIPO.SelectedIndex,
                                      cboSENTIDO.SelectedIndex,
                                      equipamentos.ToString,
                                      cboFUNCAO.SelectedValue,
                                          False,
                                          chkPRIMEIRO_ULTIMO.Checked,
                                          cboPERIFERICO.SelectedValue)

            Dim DT As DataTable = relatorio.DT

            With dgvGRADE
                .DataSource = DT

                If (.Rows.Count = 0) Then
                    pnlVAZIO.Visible = True
                Else
                    pnlVAZIO.Visible = False
                End If

                ' Columns are hidden or renamed partly by position and partly by name. This
                ' depends on the column order of the table that DtAcessosPessoal returns. The Hora
                ' column (8) is moved to display position 2, next to Data.
                .Columns(0).Visible = False
                .Columns(1).HeaderText = "Data"
                .Columns(1).Width = 90
                .Columns("data").DefaultCellStyle.Format = "d"
                .Columns(2).Visible = False
                .Columns(3).HeaderText = "Equipamento"
                .Columns(3).Width = 180
                .Columns(4).Visible = False
                .Columns(5).Visible = False
                .Columns(6).HeaderText = "Descrição"
                .Columns(6).Width = 190
                .Columns(7).Visible = False
                .Columns(8).HeaderText = "Hora"
                .Columns(8).Width = 80
                .Columns(8).DisplayIndex = 2
                .Columns("pessoa_id").Visible = False
                .Columns("empresa_id").Visible = False
                .Columns("duracao").Visible = False
                'Traduz as colunas do Grid de acordo com o idioma selecionado.
                DLLSessao.TraduzGrid(dgvGRADE)
            End With

            lblTOTAL.Text = DT.Rows.Count.ToString
            Me.PintarCelulas()
            Me.AtivarDados(True)
            MsgTestaSistemaRegistrado()

            ' The period is saved only after a successful load, so Ajusta_tela restores the last
            ' period that was actually queried.
            Try
                My.Settings.UltimoPeriodoAcessoPessoal = mskDATA_INI.Text & ";" & mskDATA_FIM.Text
                My.Settings.Save()
            Catch ex As Exception
                'Não grava o último período. Não apresenta erro.
            End Try

        End If
    End Sub

    ''' <summary>
    ''' This only enables or disables the controls. Links hidden in Ajusta_tela for
    ''' non-administrators stay hidden when enabled.
    ''' </summary>
    Private Sub AtivarDados(ByVal acao As Boolean)
        btnIMPRIMIR.Enabled = acao
        btnEXPORTAR.Enabled = acao
        lnkCONSULTA_CADASTRO.Enabled = acao
        lnkCONSULTAR_IMAGENS.Enabled = acao
        lnkINCLUIR.Enabled = acao
        lnkALTERAR.Enabled = acao
        lnkEXCLUIR.Enabled = acao
    End Sub

    ''' <summary>
    ''' The "negado" cell value is used as a Boolean. Each row where it is true gets red text in
    ''' every cell and is added to the count shown in lblNEGADOS. It must run after the grid is
    ''' bound, because it reads the rows of the current DataSource.
    ''' </summary>
    Private Sub PintarCelulas()
        Dim iColunas As Integer
        Dim iLinhas As Integer
        Dim iLinhasTotal As Integer = 0
        With dgvGRADE
            For iLinhas = 0 To .Rows.Count - 1
                If .Rows(iLinhas).Cells("negado").Value Then
                    iLinhasTotal += 1
                    For iColunas = 0 To .Columns.Count - 1
                        .Rows(iLinhas).Cells(iColunas).Style.ForeColor = Color.Red
                    Next
                End If
            Next
        End With
        lblNEGADOS.Text = iLinhasTotal
    End Sub

End Class
