' Builds the personnel access report and the access export file from the filter controls on this
' form. The print button writes a subtitle describing the active filters, then picks the listing
' or the presence query and its matching report template. It binds the query's table to the report
' and shows it. The export button only opens a file panel; the generate button on that panel
' writes the export text to the chosen file. Both paths take their criteria from the same filter
' structure returned by RetornaFiltrosRelatorio, so printing and exporting use the same filters.
Imports System.IO
Imports System.Text
Imports Galnelia.Clube
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Stimulsoft.Report

Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bundles every filter value the query methods need, so the print and export handlers fill it
    ''' with one RetornaFiltrosRelatorio call and pass its fields on unchanged.
    ''' </summary>
    Private Structure stuFiltroRelatorio
        Dim DataInicio As Date
        Dim DataFim As Date
        Dim HoraInicio As String
        Dim HoraFim As String
        Dim TipoAcesso As Integer
        Dim SentidoAcesso As Integer
        Dim EmpresaID As Integer
        Dim ClassificacaoID As Integer
        Dim FuncaoID As Integer
        Dim Periferico As TiposPerifericos
        Dim Filtro1ID As Integer
        Dim Filtro2ID As Integer
        Dim Filtro3ID As Integer
        Dim Filtro4ID As Integer
        Dim Filtro5ID As Integer
        ''' <summary>
        ''' btnIMP_OK_Click reads this array's Length, so it must be an array (possibly empty) and
        ''' not Nothing; when it has elements, the subtitle shows only the date range.
        ''' </summary>
        Dim PessoasIDAdManual As Integer()
        ''' <summary>
        ''' Passed unchanged as the equipment argument of the query and export methods; nothing in
        ''' this file parses it.
        ''' </summary>
        Dim EquipamentosSQL_IN As String
        Dim QuemVisitarID As Integer
        Dim PrimeiraEUltima As Boolean
        Dim DiasEmBranco As Boolean
    End Structure

    ''' <summary>
    ''' The button is disabled and the wait cursor is set first, and both are restored only after
    ''' the report is shown and the registration message runs, so a second click cannot start a
    ''' parallel build.
    ''' </summary>
    Private Sub btnIMP_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIMP_OK.Click

        Me.btnIMP_OK.Enabled = False
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim ConsultaSQL As Galnelia.Clube.Relatorios.stuRELATORIO
        Dim FiltroRel As stuFiltroRelatorio
        Dim PessoaID As Integer = 0
        Dim objRel As New Relatorios(DLLSessao)
        Dim Rel As Stimulsoft.Report.StiReport
        Dim strTITULO As New StringBuilder

        Rel = New Stimulsoft.Report.StiReport

        FiltroRel = Me.RetornaFiltrosRelatorio()

        Dim TextoFiltro As StringBuilder
        ' Stays 0 when "all people" is checked; otherwise it takes the selected person's id from
        ' cboNOME.
        If Not Me.chkIMP_TODOS.Checked Then PessoaID = CInt(Me.cboNOME.SelectedValue)

        ' TextoFiltro is the same StringBuilder instance as strTITULO, so everything appended
        ' below ends up in the "subtitulo" report variable.
        TextoFiltro = strTITULO

        With TextoFiltro
            .Append(DLLSessao.TraduzPalavra("De"))
            .Append(": ")
            .Append(Me.mskDATA_INI.Text)
            .Append(" ")
            .Append(DLLSessao.TraduzPalavra("até"))
            .Append(" ")
            .Append(Me.mskDATA_FIM.Text)

            ' The filter descriptions are added only when no manual-admission ids are in the
            ' filter; with a non-empty list the subtitle holds just "De: <start> até <end>".
            If FiltroRel.PessoasIDAdManual.Length = 0 Then

                If CInt(Me.cboEMPRESA.SelectedValue) <> 0 Then
                    .Append(" - " & DLLSessao.TraduzPalavra("Empresa") & ": ")
                    .Append(Me.cboEMPRESA.Text)
                End If

                If CInt(Me.cboCLASSIF.SelectedValue) <> 0 Then
                    .Append(" - " & DLLSessao.TraduzPalavra("Classificação") & ": ")
                    .Append(Me.cboCLASSIF.Text)
                End If

                ' Both hour fields must parse as dates or times. If only one is filled, no hour
                ' range is printed.
                If IsDate(Me.mskHORA_INI.Text) And IsDate(Me.mskHORA_FIM.Text) Then
                    .Append(" - " & DLLSessao.TraduzPalavra("Hora entre") & ": ")
                    .Append(Me.mskHORA_INI.Text)
                    .Append(" ")
                    .Append(DLLSessao.TraduzPalavra("e"))
                    .Append(" ")
                    .Append(Me.mskHORA_FIM.Text)
                End If

                ' Index 0 of the combo is treated as "no filter": after subtracting 1, index 1
                ' gives case 0 (blocked only) and index 2 gives case 1 (released only). Index 0
                ' gives -1 and adds nothing.
                Select Case (Me.cboTIPO.SelectedIndex - 1)
                    Case 0
                        .Append(" - " & DLLSessao.TraduzPalavra("Somente Bloqueados"))
                    Case 1
                        .Append(" - " & DLLSessao.TraduzPalavra("Somente Liberados"))
                End Select

                ' Same offset as the type combo: indices 1, 2 and 3 map to entries only, exits
                ' only and records only; index 0 adds no text.
                Select Case (Me.cboSENTIDO.SelectedIndex - 1)
                    Case 0
                        .Append(" - " & DLLSessao.TraduzPalavra("Somente Entradas"))
                    Case 1
                        .Append(" - " & DLLSessao.TraduzPalavra("Somente Saídas"))
                    Case 2
                        .Append(" - " & DLLSessao.TraduzPalavra("Somente Registros"))
                End Select

                ' CByte throws if the selected value is not numeric or lies outside 0–255. Values
                ' 0 through 6 each add a peripheral caption, and any other byte value adds
                ' nothing.
                Select Case CByte(Me.cboPERIFERICO.SelectedValue)
                    Case 0
                        .Append(" - " & DLLSessao.TraduzPalavra("Periférico") & ": (" & DLLSessao.TraduzPalavra("Não informado") & ")")
                    Case 1
                        .Append(" - " & DLLSessao.TraduzPalavra("Periférico") & ": " & DLLSessao.TraduzPalavra("Teclado"))
                    Case 2
                        .Append(" - " & DLLSessao.TraduzPalavra("Periférico") & ": " & DLLSessao.TraduzPalavra("Barras"))
                    Case 3
                        .Append(" - " & DLLSessao.TraduzPalavra("Periférico") & ": " & DLLSessao.TraduzPalavra("Proximidade"))
                    Case 4
                        .Append(" - " & DLLSessao.TraduzPalavra("Periférico") & ": " & DLLSessao.TraduzPalavra("Mifare"))
                    Case 5
                        .Append(" - " & DLLSessao.TraduzPalavra("Periférico") & ": " & DLLSessao.TraduzPalavra("Biometria"))
                    Case 6
                        .Append(" - " & DLLSessao.TraduzPalavra("Periférico") & ": " & DLLSessao.TraduzPalavra("Outros"))
                End Select
                ' For each extra filter, index 0 means "not filtered", and the caption comes from
                ' the filter's own label so the subtitle matches what the user sees.
                If Me.cboFILTRO1.SelectedIndex > 0 Then
                    .Append(" - ")
                    .Append(Me.lblFILTRO1.Text)
                    .Append(": ")
                    .Append(Me.cboFILTRO1.Text)
                End If
                If Me.cboFILTRO2.SelectedIndex > 0 Then
                    .Append(" - ")
                    .Append(Me.lblFILTRO2.Text)
                    .Append(": ")
                    .Append(Me.cboFILTRO2.Text)
                End If
                If Me.cboFILTRO3.SelectedIndex > 0 Then
                    .Append(" - ")
                    .Append(Me.lblFILTRO3.Text)
                    .Append(": ")
                    .Append(Me.cboFILTRO3.Text)
                End If
                If Me.cboFILTRO4.SelectedIndex > 0 Then
                    .Append(" - ")
                    .Append(Me.lblFILTRO4.Text)
                    .Append(": ")
                    .Append(Me.cboFILTRO4.Text)
                End If
                If Me.cboFILTRO5.SelectedIndex > 0 Then
                    .Append(" - ")
                    .Append(Me.lblFILTRO5.Text)
                    .Append(": ")
                    .Append(Me.cboFILTRO5.Text)
                End If

                If Me.cboFUNCAO.SelectedIndex > 0 Then
                    .Append(" - " & DLLSessao.TraduzPalavra("Função") & ": ")
                    .Append(Me.cboFUNCAO.Text)
                End If

                ' This is the last description added, and it sits inside the same branch as the
                ' others, so it is skipped when the manual-admission list is non-empty.
                If Me.chkPRIMEIRO_ULTIMO.Checked Then
                    .Append(" - " & DLLSessao.TraduzPalavra("Somente primeiro e último acesso diário"))
                End If

            End If

        End With

        ' Both branches pass the same arguments; only the query method and the embedded report
        ' template differ, and each template expects the columns of its own query.
        If Me.optLISTAGEM.Checked Then

            ConsultaSQL = objRel.DtAcessosPessoal(FiltroRel.DataInicio,
                                                     FiltroRel.DataFim,
                                                     PessoaID,
                                                     FiltroRel.HoraInicio,
                                                     FiltroRel.HoraFim,
                                                     FiltroRel.TipoAcesso,
                                                     FiltroRel.SentidoAcesso,
                                                     FiltroRel.EquipamentosSQL_IN,
                                                     FiltroRel.FuncaoID,
                                                     True,
                                                     FiltroRel.PrimeiraEUltima,
                                                     FiltroRel.Periferico,
                                                     FiltroRel.DiasEmBranco,
                                                     FiltroRel.EmpresaID,
                                                     FiltroRel.ClassificacaoID,
                                                     FiltroRel.Filtro1ID,
                                                     FiltroRel.Filtro2ID,
                                                     FiltroRel.Filtro3ID,
                                                     FiltroRel.Filtro4ID,
                                                     FiltroRel.Filtro5ID,
                                                     FiltroRel.PessoasIDAdManual)

            Rel.Load(My.Resources.rel_acessos_pessoa_listagem)

        Else

            ConsultaSQL = objRel.DtAcessosPessoalRelPresenca(FiltroRel.DataInicio,
                                                                FiltroRel.DataFim,
                                                                PessoaID,
                                                                FiltroRel.HoraInicio,
                                                                FiltroRel.HoraFim,
                                                                FiltroRel.TipoAcesso,
                                                                FiltroRel.SentidoAcesso,
                                                                FiltroRel.EquipamentosSQL_IN,
                                                                FiltroRel.FuncaoID,
                                                                True,
                                                                FiltroRel.PrimeiraEUltima,
                                                                FiltroRel.Periferico,
                                                                FiltroRel.DiasEmBranco,
                                                                FiltroRel.EmpresaID,
                                                                FiltroRel.ClassificacaoID,
                                                                FiltroRel.Filtro1ID,
                                                                FiltroRel.Filtro2ID,
                                                                FiltroRel.Filtro3ID,
                                                                FiltroRel.Filtro4ID,
                                                                FiltroRel.Filtro5ID,
                                                                FiltroRel.PessoasIDAdManual)

            Rel.Load(My.Resources.rel_acessos_pessoa_presencas)

        End If

        With Rel

            ' Order matters here: the table is registered as "datatable", Synchronize builds the
            ' dictionary from it, and only then does DataSources(0) exist to be renamed and
            ' aliased to the name the template uses.
            .RegData("datatable", ConsultaSQL.DT)
            .Dictionary.Synchronize()
            .Dictionary.DataSources(0).Name = "datatable"
            .Dictionary.DataSources(0).Alias = "datatable"

            ' The template must define the variables "subtitulo" and "NomeNIdentificador". The
            ' subtitle is the text built above, and the identifier caption is the configured field
            ' name, defaulting to "Nº Provisório", in upper case.
            .Dictionary.Variables("subtitulo").Value = strTITULO.ToString
            .Dictionary.Variables("NomeNIdentificador").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToUpper()

            ' The last argument is True when the system is not registered, so the report setup can
            ' tell registered and unregistered installs apart.
            ConfiguraRelatorio(Rel, ConsultaSQL.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)

            ' Translation runs after configuration and before Show, so the displayed report
            ' already carries the translated texts.
            TraduzRelatorio(Rel, DLLSessao)

            .Show()

        End With

        MsgTestaSistemaRegistrado()

        Me.btnIMP_OK.Enabled = True
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Collects the id of each dtPESSOAS row whose AdManual is true, in table order. A DBNull
    ''' AdManual counts as false, and when no row qualifies the result is an empty array, not
    ''' Nothing.
    ''' </summary>
    Private Function MontarListaPessoasAdManual() As Integer()

        Dim Lista As New List(Of Integer)

        For Each Rw As DataRow In dtPESSOAS.Rows
            If Not IsDBNull(Rw("AdManual")) AndAlso CBool(Rw("AdManual")) Then
                Lista.Add(CInt(Rw.Item("id")))
            End If
        Next
        Return Lista.ToArray()

    End Function

    ''' <summary>
    ''' Resets the optional filters to their "no filter" first entry and unchecks all equipment. The
    ''' date range and the selected person are left as they are.
    ''' </summary>
    Private Sub btnLIMPAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLIMPAR.Click

        Me.cboEMPRESA.SelectedIndex = 0
        Me.cboCLASSIF.SelectedIndex = 0

        Me.mskHORA_INI.Clear()
        Me.mskHORA_FIM.Clear()

        Me.cboSENTIDO.SelectedIndex = 0
        Me.cboTIPO.SelectedIndex = 0
        Me.chkPRIMEIRO_ULTIMO.Checked = False

        ' Called directly with Nothing arguments; the handler does not use its sender or event
        ' arguments.
        Me.btnDESMARCAR_Click(Nothing, Nothing)

        ' Only filters whose caption label has text are reset, so a filter left without a caption
        ' keeps its current index.
        If (Me.lblFILTRO1.Text <> "") Then
            Me.cboFILTRO1.SelectedIndex = 0
        End If

        If (Me.lblFILTRO2.Text <> "") Then
            Me.cboFILTRO2.SelectedIndex = 0
        End If

        If (Me.lblFILTRO3.Text <> "") Then
            Me.cboFILTRO3.SelectedIndex = 0
        End If

        If (Me.lblFILTRO4.Text <> "") Then
            Me.cboFILTRO4.SelectedIndex = 0
        End If

        If (Me.lblFILTRO5.Text <> "") Then
            Me.cboFILTRO5.SelectedIndex = 0
        End If

        Me.cboFUNCAO.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Each item is selected before it is checked. Afterwards the selection is cleared (-1) and
    ''' focus moves back to the list, so no item stays highlighted.
    ''' </summary>
    Private Sub btnMARCAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMARCAR.Click
        With Me.lstEQUIPAMENTOS
            For i As Integer = 0 To .Items.Count - 1
                .SelectedIndex = i
                .SetItemChecked(.SelectedIndex, True)
            Next
            .SelectedIndex = -1
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Mirrors btnMARCAR_Click but unchecks each item; btnLIMPAR_Click also relies on it to clear
    ''' the equipment choice.
    ''' </summary>
    Private Sub btnDESMARCAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDESMARCAR.Click
        With Me.lstEQUIPAMENTOS
            For i As Integer = 0 To .Items.Count - 1
                .SelectedIndex = i
                .SetItemChecked(.SelectedIndex, False)
            Next
            .SelectedIndex = -1
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Opens the export panel with the last path saved under "ArquivoAcessoPessoal", which
    ''' btnGERAR_Click saves back before writing. Generating is enabled only on a registered system.
    ''' </summary>
    Private Sub btnEXPORTAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEXPORTAR.Click

        AtualizaExemploLayout()
        Me.txtARQUIVO.Text = DLLSessao.LerConfig("ArquivoAcessoPessoal")
        Me.pnlARQUIVO.Visible = True
        MsgTestaSistemaRegistrado()
        Me.btnGERAR.Enabled = DLLSessao.EhSistemaRegistrado

    End Sub

    Private Sub btnARQ_CANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnARQ_CANCELAR.Click
        Me.pnlARQUIVO.Visible = False
    End Sub

    ''' <summary>
    ''' The dialog starts from the current path, and the text box changes only when the user
    ''' confirms with OK. The dialog is disposed in both cases.
    ''' </summary>
    Private Sub btnABRIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnABRIR.Click
        Dim objArquivoSEL As New System.Windows.Forms.SaveFileDialog

        objArquivoSEL.FileName = Me.txtARQUIVO.Text
        objArquivoSEL.Filter = DLLSessao.TraduzPalavra("Arquivos Texto") & " (*.txt)|*.txt|" & DLLSessao.TraduzPalavra("Todos os arquivos") & "(*.*)|*.*"
        If objArquivoSEL.ShowDialog() = DialogResult.OK Then
            Me.txtARQUIVO.Text = objArquivoSEL.FileName
        End If
        objArquivoSEL.Dispose()
    End Sub

    Private Sub btnGERAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGERAR.Click

        Dim UsuarioID As Integer
        Dim PastaSaida As String = ""
        ' Length is an Integer used as a condition, so any non-zero length counts as True. The
        ' folder is the text before the last backslash, for example "C:\pasta\arq.txt" has its
        ' last "\" at index 8 and gives "C:\pasta".
        If Me.txtARQUIVO.Text.Length Then
            If Me.txtARQUIVO.Text.LastIndexOf("\") > 0 Then
                PastaSaida = Me.txtARQUIVO.Text.Substring(0, Me.txtARQUIVO.Text.LastIndexOf("\"))
            End If
        End If

        ' Rejects an empty path, a path with no folder part (no backslash, or one only at index 0)
        ' and a folder that does not exist. After that, a person is required only when the
        ' per-person export is checked.
        If Me.txtARQUIVO.Text.Length = 0 OrElse PastaSaida.Length = 0 OrElse Not Directory.Exists(PastaSaida) Then

            MsgBox(DLLSessao.TraduzPalavra("Preencha o caminho e nome do arquivo corretamente"), MsgBoxStyle.Exclamation)

        ElseIf Me.chkARQ_PESSOA.Checked AndAlso Me.cboNOME.SelectedIndex = -1 Then

            MsgBox(DLLSessao.TraduzPalavra("Selecione uma pessoa corretamente corretamente"), MsgBoxStyle.Exclamation)

        Else

            Dim objArquivoSW As StreamWriter
            Dim FiltroRel As stuFiltroRelatorio

            Dim i As Integer
            Dim Equipamento_SELECIONADOS As StringBuilder
            Dim objEx As Exception

            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Me.btnGERAR.Enabled = False

            ' The path is saved before the file is opened, so it is remembered even if opening the
            ' file fails.
            DLLSessao.SalvarConfig("ArquivoAcessoPessoal", Me.txtARQUIVO.Text)

            Dim objAcessos As New Galnelia.Clube.Relatorios(DLLSessao)

            Try
                ' The True argument opens the file in append mode: an existing file keeps its
                ' content and the new export goes after it, and a missing file is created. On
                ' failure the cursor and button are restored and nothing is written.
                objArquivoSW = New StreamWriter(Me.txtARQUIVO.Text, True)
            Catch ex As Exception
                objEx = ex
                MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao criar o arquivo no caminho indicado") & vbCrLf & Me.txtARQUIVO.Text, MsgBoxStyle.Critical)
                Windows.Forms.Cursor.Current = Cursors.Default

                Me.btnGERAR.Enabled = True
                Exit Sub
            End Try

            Equipamento_SELECIONADOS = New StringBuilder
            For i = 0 To Me.lstEQUIPAMENTOS.Items.Count - 1
                If Me.lstEQUIPAMENTOS.GetItemChecked(i) Then
                    Me.lstEQUIPAMENTOS.SelectedIndex = i
                    Equipamento_SELECIONADOS.Append(Me.lstEQUIPAMENTOS.SelectedValue)
                    Equipamento_SELECIONADOS.Append(", ")
                End If
            Next

            If Equipamento_SELECIONADOS.Length Then
                Equipamento_SELECIONADOS.Remove(Equipamento_SELECIONADOS.Length - 2, 2)
            End If

            ' The filters are read again here, so the export uses the control values at the moment
            ' Generate is clicked, not those of the last printed report.
            FiltroRel = RetornaFiltrosRelatorio()

            ' UsuarioID keeps its default 0 unless the per-person export is checked.
            If Me.chkARQ_PESSOA.Checked Then
                UsuarioID = CInt(Me.cboNOME.SelectedValue)
            End If

            ' The export method returns the whole text, and WriteLine adds a line break after it,
            ' so appended exports stay on separate lines. The denied-access checkbox goes straight
            ' to the method and is not part of the filter structure.
            objArquivoSW.WriteLine(objAcessos.ArquivoExportacaoAcessosPessoal(FiltroRel.DataInicio,
                                                                                 FiltroRel.DataFim,
                                                                                 UsuarioID,
                                                                                 FiltroRel.HoraInicio,
                                                                                 FiltroRel.HoraFim,
                                                                                 FiltroRel.TipoAcesso,
                                                                                 FiltroRel.SentidoAcesso,
                                                                                 FiltroRel.EquipamentosSQL_IN,
                                                                                 FiltroRel.FuncaoID,
                                                                                 FiltroRel.PrimeiraEUltima,
                                                                                 Me.chkNEGADOS.Checked,
                                                                                 FiltroRel.Periferico,
                                                                                 FiltroRel.EmpresaID,
                                                                                 FiltroRel.ClassificacaoID,
                                                                                 FiltroRel.Filtro1ID,
                                                                                 FiltroRel.Filtro2ID,
                                                                                 FiltroRel.Filtro3ID,
                                                                                 FiltroRel.Filtro4ID,
                                                                                 FiltroRel.Filtro5ID,
                                                                                 FiltroRel.PessoasIDAdManual))

            ' Close flushes the buffered text to disk. The success message is shown only after the
            ' file is closed and the button is re-enabled.
            objArquivoSW.Close()
            objArquivoSW.Dispose()

            Cursor.Current = Cursors.Default

            Me.btnGERAR.Enabled = True

            MsgBox(DLLSessao.TraduzPalavra("Arquivo gerado com êxito"), MsgBoxStyle.Information)

        End If

    End Sub

    ''' <summary>
    ''' The layout dialog is modal, so the sample layout is refreshed only after the user closes it.
    ''' </summary>
    Private Sub btnCONFIG_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCONFIG.Click
        frmCONFIG_LAYOUT.ShowDialog()
        AtualizaExemploLayout()
    End Sub

    ''' <summary>
    ''' A start date that is not a valid date deactivates the data controls; a valid date does not
    ''' re-enable them here.
    ''' </summary>
    Private Sub mskDATA_INI_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mskDATA_INI.TextChanged
        If IsDate(Me.mskDATA_INI.Text) = False Then AtivarDados(False)
    End Sub

    Private Sub mskDATA_FIM_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mskDATA_FIM.TextChanged
        If IsDate(Me.mskDATA_FIM.Text) = False Then AtivarDados(False)
    End Sub

    ''' <summary>
    ''' Does nothing without a selected person. Otherwise it opens the image form first and then
    ''' passes it the current date range, person name, id and hour range as they appear in the
    ''' controls.
    ''' </summary>
    Private Sub lnkCONSULTAR_IMAGENS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONSULTAR_IMAGENS.LinkClicked

        If Me.cboNOME.SelectedIndex = -1 Then Exit Sub

        Abre_Form(frmREL_IMAGENS)

        frmREL_IMAGENS.InformaFiltros(Me.mskDATA_INI.Text,
                                      Me.mskDATA_FIM.Text,
                                       Me.cboNOME.Text,
                                       Me.cboNOME.SelectedValue,
                                       Me.mskHORA_INI.Text,
                                       Me.mskHORA_FIM.Text)
    End Sub

    ''' <summary>
    ''' The blank-days option is available only for the presence report. Leaving that mode also
    ''' unchecks it, so the listing report never receives a stale True for DiasEmBranco.
    ''' </summary>
    Private Sub optREL_PRESENCA_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optREL_PRESENCA.CheckedChanged
        If optREL_PRESENCA.Checked = True Then
            chkINCLUIR_DIAS_EM_BRANCO.Enabled = True
        Else
            chkINCLUIR_DIAS_EM_BRANCO.Enabled = False
            chkINCLUIR_DIAS_EM_BRANCO.Checked = False
        End If
    End Sub

End Class
