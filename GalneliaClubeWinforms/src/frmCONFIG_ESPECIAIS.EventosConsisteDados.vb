' Event handlers and one validation routine for the special settings form. Checkboxes enable or
' disable groups of controls and clear what they guard, and the status combo drives the schedule
' combo, which in turn drives the level combo. One month calendar serves two date fields, and its
' Tag records which field receives the picked date. The classification list edits rows of
' dtConfigTelasClassif in place. ConsisteDados checks inputs in a fixed order and stops at the
' first failure, and other links start external tools.
Imports System.Data.SqlClient
Imports Galnelia.Comum
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports Galnelia.Comum.Integradores.Samsung

Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the whole group of default person fields on or off together with their labels, then
    ''' wipes every value in the group whichever way the box was toggled.
    ''' </summary>
    Private Sub chkPessoas_Padroes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPessoas_Padroes.CheckedChanged
        ' Pessoas
        cboCLASSIF.Enabled = chkPessoas_Padroes.Checked
        cboEMPRESA.Enabled = chkPessoas_Padroes.Checked
        cboESTADO.Enabled = chkPessoas_Padroes.Checked
        cboHORARIO.Enabled = chkPessoas_Padroes.Checked
        btnM_HORA.Enabled = chkPessoas_Padroes.Checked
        cboNIVEL.Enabled = chkPessoas_Padroes.Checked
        btnM_NIVEL.Enabled = chkPessoas_Padroes.Checked
        mskDATA_INI.Enabled = chkPessoas_Padroes.Checked
        btnVALIDADE_INICIO.Enabled = chkPessoas_Padroes.Checked
        mskHORA_INI.Enabled = chkPessoas_Padroes.Checked
        mskDATA_FIM.Enabled = chkPessoas_Padroes.Checked
        btnVALIDADE_FIM.Enabled = chkPessoas_Padroes.Checked
        mskHORA_FIM.Enabled = chkPessoas_Padroes.Checked
        txtOBS.Enabled = chkPessoas_Padroes.Checked
        chkN_DIGITAL.Enabled = chkPessoas_Padroes.Checked
        chkMASTER.Enabled = chkPessoas_Padroes.Checked
        Label36.Enabled = chkPessoas_Padroes.Checked
        Label38.Enabled = chkPessoas_Padroes.Checked
        Label40.Enabled = chkPessoas_Padroes.Checked
        Label42.Enabled = chkPessoas_Padroes.Checked
        Label43.Enabled = chkPessoas_Padroes.Checked
        Label39.Enabled = chkPessoas_Padroes.Checked
        Label37.Enabled = chkPessoas_Padroes.Checked
        Label44.Enabled = chkPessoas_Padroes.Checked

        ' Clearing runs on both check and uncheck, so any defaults entered before unchecking are
        ' lost and re-checking starts from empty fields.
        cboCLASSIF.SelectedIndex = -1
        cboEMPRESA.SelectedIndex = -1
        cboESTADO.SelectedIndex = -1
        cboHORARIO.SelectedIndex = -1
        cboNIVEL.SelectedIndex = -1
        mskDATA_FIM.Clear()
        mskDATA_INI.Clear()
        mskHORA_FIM.Clear()
        mskHORA_INI.Clear()
        chkMASTER.Checked = False
        chkN_DIGITAL.Checked = False
        txtOBS.Text = ""
        ' Runs the status cascade explicitly, because setting SelectedIndex to -1 may not raise
        ' SelectedIndexChanged when it is already -1. With status now at -1 the handler takes its
        ' Else branch, so schedule and level stay disabled even right after the box is checked,
        ' until the first status entry is picked.
        cboESTADO_SelectedIndexChanged(Nothing, Nothing)

    End Sub

    Private Sub btnM_HORA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM_HORA.Click
        ' Both no selection (-1) and the first entry (index 0) skip the viewer, unlike the level
        ' button, which only rejects -1.
        If cboHORARIO.SelectedIndex <= 0 Then Exit Sub
        Dim mini_hor As New frmMINI_HOR

        ' SelectedValue is converted with CInt, so the combo's value member must hold an integer
        ' id.
        mini_hor.Carrega_horario(CInt(cboHORARIO.SelectedValue))
        mini_hor.ShowDialog()

    End Sub
    Private Sub btnM_NIVEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM_NIVEL.Click
        ' Only an empty selection is rejected here; index 0 is a valid level to show.
        If cboNIVEL.SelectedIndex = -1 Then Exit Sub
        Dim mini_niv As New frmMINI_NIVEL

        mini_niv.Carrega_nivel(CInt(cboNIVEL.SelectedValue))
        mini_niv.ShowDialog()
    End Sub
    Private Sub btnVALIDADE_INICIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVALIDADE_INICIO.Click
        ' The shared calendar always opens at the same fixed spot on the form, whichever button
        ' opened it.
        mc.Left = 212
        mc.Top = 157
        'posiciona-se na data do texto
        If IsDate(mskDATA_INI.Text) = True Then mc.SetDate(CDate(mskDATA_INI.Text))
        mc.Visible = True
        ' The Tag is the only link between this button and mc_DateSelected, so it must be set
        ' before the user can pick a date.
        mc.Tag = "ini"
    End Sub
    Private Sub btnVALIDADE_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVALIDADE_FIM.Click
        mc.Left = 212
        mc.Top = 157
        'posiciona-se na data do texto
        If IsDate(mskDATA_FIM.Text) = True Then mc.SetDate(CDate(mskDATA_FIM.Text))
        mc.Visible = True
        mc.Tag = "fim"
    End Sub
    ''' <summary>
    ''' Writes the picked date into whichever field the opening button named in the Tag, then hides
    ''' the calendar. A Tag other than "ini" or "fim" just hides it.
    ''' </summary>
    Private Sub mc_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        Select Case mc.Tag.ToString
            Case "ini"
                ' The format gives a two-digit day, a two-digit month and a four-digit year
                ' separated by slashes, matching the masked date boxes.
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select
        mc.Visible = False
    End Sub
    Private Sub mc_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mc.VisibleChanged
        ' Raises the calendar above overlapping controls each time it is shown; the call also runs
        ' on hide, where it does nothing visible.
        mc.BringToFront()
    End Sub
    ''' <summary>
    ''' Cascade root: only the first status entry (index 0) allows a schedule. Any other entry,
    ''' including -1 from the reset above, clears and disables both schedule and level.
    ''' </summary>
    Private Sub cboESTADO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboESTADO.SelectedIndexChanged
        If cboESTADO.SelectedIndex = 0 Then
            cboHORARIO.Enabled = True
            btnM_HORA.Enabled = True
            ' Re-evaluates the level combo, since enabling the schedule does not by itself decide
            ' whether a level may be chosen.
            Call cboHORARIO_SelectedIndexChanged(Nothing, Nothing)
        Else
            cboHORARIO.SelectedIndex = -1
            cboHORARIO.Enabled = False
            btnM_HORA.Enabled = False
            cboNIVEL.SelectedIndex = -1
            cboNIVEL.Enabled = False
            btnM_NIVEL.Enabled = False
        End If
    End Sub
    Private Sub cboHORARIO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHORARIO.SelectedIndexChanged
        ' Level is allowed only when both combos sit on their first entry. For example, status 0
        ' with schedule 2 clears and disables level.
        If cboHORARIO.SelectedIndex = 0 And cboESTADO.SelectedIndex = 0 Then
            cboNIVEL.Enabled = True
            btnM_NIVEL.Enabled = True
        Else
            cboNIVEL.SelectedIndex = -1
            cboNIVEL.Enabled = False
            btnM_NIVEL.Enabled = False
        End If
    End Sub
    Private Sub lnkINST_GER_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkINST_GER.LinkClicked
        ' Each link passes an executable name and an argument string to ExecutarPrograma; only the
        ' agent tool gets a non-empty argument.
        ExecutarPrograma("InstGerNet.exe", "")
    End Sub
    Private Sub lnkREM_GER_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkREM_GER.LinkClicked
        ExecutarPrograma("RemGerNet.exe", "")
    End Sub
    Private Sub lnkGER_AGENTE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGER_AGENTE.LinkClicked
        ExecutarPrograma("ClubeNetGerTarefas_Agente.exe", "1")
    End Sub
    Private Sub btnMODELOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMODELOS.Click
        Abre_Form(frmEQUIPAMENTOS_MODELOS)
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnINCLUIR.Click
        ' Brought to front before being shown so the inclusion panel is not drawn behind other
        ' panels.
        pnlINCLUIR_CLASSIF.BringToFront()
        pnlINCLUIR_CLASSIF.Visible = True
    End Sub

    Private Sub btnREMOVER_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnREMOVER.Click
        If lstCLASSIFICACOES.SelectedIndex < 0 Then Return
        ' Removes the row at the list's position, which relies on the list items following the row
        ' order of dtConfigTelasClassif.
        dtConfigTelasClassif.Rows.RemoveAt(lstCLASSIFICACOES.SelectedIndex)
    End Sub

    Private Sub lstCLASSIFICACOES_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles lstCLASSIFICACOES.SelectedIndexChanged
        If lstCLASSIFICACOES.SelectedIndex > -1 Then

            ' The background colour is stored as a single ARGB integer and rebuilt with FromArgb;
            ' for example -1 gives opaque white.
            Dim drv As DataRowView = lstCLASSIFICACOES.SelectedItem
            pnlCOR_FUNDO.BackColor = Color.FromArgb(CInt(drv("cor_fundo_tela")))

            ' Setting Checked raises each filter checkbox's handler, which writes the same value
            ' back into this row, so loading a row leaves it unchanged.
            chkBLOQUEIA_FILTRO1.Checked = CBool(drv("bloqueia_filtro1"))
            chkBLOQUEIA_FILTRO2.Checked = CBool(drv("bloqueia_filtro2"))
            chkBLOQUEIA_FILTRO3.Checked = CBool(drv("bloqueia_filtro3"))
            chkBLOQUEIA_FILTRO4.Checked = CBool(drv("bloqueia_filtro4"))
            chkBLOQUEIA_FILTRO5.Checked = CBool(drv("bloqueia_filtro5"))

            ' The settings panel is visible only while a classification is selected, so the
            ' editors below always have a row to write to.
            pnlCLASSIF_CONFIGS.Visible = True
        Else
            pnlCLASSIF_CONFIGS.Visible = False
        End If
    End Sub

    Private Sub btnSEL_COR_FUNDO_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnSEL_COR_FUNDO.Click

        ' Without a selected row there is nowhere to store the colour, so the dialog is not even
        ' opened.
        If lstCLASSIFICACOES.SelectedIndex < 0 Then Return

        Using colorDial As New ColorDialog

            If colorDial.ShowDialog() = DialogResult.OK Then
                pnlCOR_FUNDO.BackColor = colorDial.Color

                Dim drv As DataRowView = lstCLASSIFICACOES.SelectedItem
                ' Stored as ARGB so it round-trips through FromArgb above; for example opaque red
                ' is stored as -65536. Cancelling the dialog leaves both panel and row untouched.
                drv("cor_fundo_tela") = colorDial.Color.ToArgb()
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Each of the five filter checkboxes copies its state into the matching bloqueia_filtro column
    ''' of the selected row. The guard stops writes while nothing is selected.
    ''' </summary>
    Private Sub chkBLOQUEIA_FILTRO1_CheckedChanged(sender As Object, e As EventArgs) Handles chkBLOQUEIA_FILTRO1.CheckedChanged
        If lstCLASSIFICACOES.SelectedIndex < 0 Then Return
        Dim drv As DataRowView = lstCLASSIFICACOES.SelectedItem
        drv("bloqueia_filtro1") = chkBLOQUEIA_FILTRO1.Checked
    End Sub

    Private Sub chkBLOQUEIA_FILTRO2_CheckedChanged(sender As Object, e As EventArgs) Handles chkBLOQUEIA_FILTRO2.CheckedChanged
        If lstCLASSIFICACOES.SelectedIndex < 0 Then Return
        Dim drv As DataRowView = lstCLASSIFICACOES.SelectedItem
        drv("bloqueia_filtro2") = chkBLOQUEIA_FILTRO2.Checked
    End Sub

    Private Sub chkBLOQUEIA_FILTRO3_CheckedChanged(sender As Object, e As EventArgs) Handles chkBLOQUEIA_FILTRO3.CheckedChanged
        If lstCLASSIFICACOES.SelectedIndex < 0 Then Return
        Dim drv As DataRowView = lstCLASSIFICACOES.SelectedItem
        drv("bloqueia_filtro3") = chkBLOQUEIA_FILTRO3.Checked
    End Sub

    Private Sub chkBLOQUEIA_FILTRO4_CheckedChanged(sender As Object, e As EventArgs) Handles chkBLOQUEIA_FILTRO4.CheckedChanged
        If lstCLASSIFICACOES.SelectedIndex < 0 Then Return
        Dim drv As DataRowView = lstCLASSIFICACOES.SelectedItem
        drv("bloqueia_filtro4") = chkBLOQUEIA_FILTRO4.Checked
    End Sub

    Private Sub chkBLOQUEIA_FILTRO5_CheckedChanged(sender As Object, e As EventArgs) Handles chkBLOQUEIA_FILTRO5.CheckedChanged
        If lstCLASSIFICACOES.SelectedIndex < 0 Then Return
        Dim drv As DataRowView = lstCLASSIFICACOES.SelectedItem
        drv("bloqueia_filtro5") = chkBLOQUEIA_FILTRO5.Checked
    End Sub

    Private Sub btnINCLUIR_CLASSIF_FECHAR_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnINCLUIR_CLASSIF_FECHAR.Click
        pnlINCLUIR_CLASSIF.Visible = False
    End Sub

    Private Sub btnINCLUIR_CLASSIF_OK_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnINCLUIR_CLASSIF_OK.Click

        ' Closing with nothing chosen simply hides the panel without adding a row.
        If cboCLASSIFICACAO_INCLUIR.SelectedIndex > -1 Then

            ' Duplicates are found by comparing classificacao_id with each listed row. On a match
            ' the method returns early and leaves the inclusion panel open.
            For Each drvadded As DataRowView In lstCLASSIFICACOES.Items
                If CInt(drvadded("classificacao_id")) = CInt(cboCLASSIFICACAO_INCLUIR.SelectedValue) Then
                    MsgBox(DLLSessao.TraduzPalavra("Esta classificação já está selecionada", False, False), MsgBoxStyle.Exclamation)
                    Return
                End If
            Next

            ' The values must follow the column order of dtConfigTelasClassif: id, display text,
            ' the form's own BackColor as ARGB, then five filter flags all False.
            dtConfigTelasClassif.Rows.Add(New Object() {CInt(cboCLASSIFICACAO_INCLUIR.SelectedValue), cboCLASSIFICACAO_INCLUIR.Text, BackColor.ToArgb(), False, False, False, False, False})
            ' Selects the last item on the assumption that the new row appears at the end of the
            ' list.
            lstCLASSIFICACOES.SelectedIndex = lstCLASSIFICACOES.Items.Count - 1
            ' Called explicitly so the settings panel reloads even when the selected index did not
            ' change.
            lstCLASSIFICACOES_SelectedIndexChanged(Nothing, Nothing)
        End If

        pnlINCLUIR_CLASSIF.Visible = False
    End Sub

    Private Sub lnkLIB_EQUIP_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLIB_EQUIP.LinkClicked

        ' Asks for confirmation first, since the action affects equipment in use by other users;
        ' answering No leaves everything untouched.
        If MsgBox(DLLSessao.TraduzPalavra("Este procedimento irá desbloquear equipamentos que atualmente estão sendo utilizado por outros usuários. Deseja continuar?", False, False), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return

        ' The link is disabled while the call runs so it cannot be clicked twice. It is re-enabled
        ' after the Try block whether the call succeeds or fails.
        lnkLIB_EQUIP.Enabled = False

        Try
            Dim equip As New Equipamentos(DLLSessao)
            ' Passes 0 and False to MarcaComunicando on a fresh Equipamentos built from the
            ' session.
            equip.MarcaComunicando(0, False)
        Catch ex As Exception
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao executar o comando de desbloqueio", False, False), MsgBoxStyle.Critical)
            ' Failures are reported to the user and also logged through GravaErro; the exception
            ' is not rethrown.
            GravaErro(ex)
        End Try

        lnkLIB_EQUIP.Enabled = True

    End Sub

    Private Sub chkHABILITAR_SUGESTAO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHABILITAR_SUGESTAO.CheckedChanged
        chkSUGESTAO_N_DIGITOS.Enabled = chkHABILITAR_SUGESTAO.Checked
        chkSUGESTAO_COPIAR_N_FOLHA.Enabled = chkHABILITAR_SUGESTAO.Checked

        ' Unchecking the children also triggers their own handlers, so the digit count box is
        ' cleared through chkSUGESTAO_N_DIGITOS_CheckedChanged.
        If chkHABILITAR_SUGESTAO.Checked = False Then
            chkSUGESTAO_N_DIGITOS.Checked = False
            chkSUGESTAO_COPIAR_N_FOLHA.Checked = False
        End If

    End Sub
    Private Sub chkSUGESTAO_N_DIGITOS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSUGESTAO_N_DIGITOS.CheckedChanged
        txtSUGESTAO_N_DIGITOS.Enabled = chkSUGESTAO_N_DIGITOS.Checked

        ' Unchecked means an empty box; checking seeds "0" and moves focus there so a number can
        ' be typed at once.
        If chkSUGESTAO_N_DIGITOS.Checked = False Then
            txtSUGESTAO_N_DIGITOS.Text = ""
        Else
            txtSUGESTAO_N_DIGITOS.Text = "0"
            txtSUGESTAO_N_DIGITOS.Focus()
        End If

    End Sub
    Private Sub txtSUGESTAO_N_DIGITOS_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtSUGESTAO_N_DIGITOS.LostFocus
        Dim Val As Integer
        ' Any text that is not a whole Int32 falls back to "0" when focus leaves. For example "12"
        ' stays and "abc" becomes "0".
        If Int32.TryParse(txtSUGESTAO_N_DIGITOS.Text, Val) = False Then
            txtSUGESTAO_N_DIGITOS.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes. Checks run in the order written and the first
    ''' failure shows its message, moves lstOPCOES to the given value and focuses the field where
    ''' one is named, then returns False, so only one problem is reported per attempt.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        Dim Valor As Integer = 0
        ' An empty port is accepted; a non-empty one must parse as Int32. For example "587" passes
        ' and "587a" fails.
        If txtPORTA_SMTP.Text.Trim <> "" AndAlso Int32.TryParse(txtPORTA_SMTP.Text, Valor) = False Then
            MsgBox(DLLSessao.TraduzPalavra("Digite corretamente", False, False) & " " & DLLSessao.TraduzPalavra("a", False, False).ToLower & " '" & DLLSessao.TraduzPalavra("Porta SMTP", False, False) & "'", MsgBoxStyle.Exclamation)
            lstOPCOES.SelectedValue = 6
            txtPORTA_SMTP.Focus()
            Return False
        End If

        ' Automatic identifier registration and identifier suggestion are rejected together as
        ' conflicting, regardless of their other settings.
        If chkHABILITAR_SUGESTAO.Checked And chkIDENT_AUTO.Checked Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível utilizar as opções", False, False) & " '" & DLLSessao.TraduzPalavra("Cadastrar Nº Identificadores automaticamente", False, False) & "' " & DLLSessao.TraduzPalavra("e", False, False) & " '" & DLLSessao.TraduzPalavra("Habilitar sugestão de Nº Identificador", False, False) & "' " & DLLSessao.TraduzPalavra("pois em conjunto são conflitantes", False, False), MsgBoxStyle.Exclamation)
            lstOPCOES.SelectedValue = 0
            Return False
        End If

        ' The day count is required only while the before-due warning is enabled. The warnings
        ' panel is opened through its link handler so the text box is visible when it receives
        ' focus.
        If chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked = True AndAlso Int32.TryParse(txtAVISO_VENCIMENTO_ANTES_DIAS.Text, Valor) = False Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a quantidade de dias corretamente", False, False), MsgBoxStyle.Exclamation)
            lstOPCOES.SelectedValue = 2
            lnkCONFIGURAR_AVISOS_VENCIMENTO_LinkClicked(Nothing, Nothing)
            txtAVISO_VENCIMENTO_ANTES_DIAS.Focus()
            Return False
        End If

        ' Viewing permission needs an equipment choice. Unlike the other failures, this one does
        ' not move lstOPCOES or focus a control.
        If chkPERMITEVISUALIZAR.Checked = True And cboEQUIPAMENTOS.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione o equipamento corretamente", False, False), MsgBoxStyle.Exclamation)
            Return False
        End If

        Dim coDDD As Integer = 0
        ' An empty DDD is accepted; otherwise it must parse as Int32. For example "11" passes and
        ' "(11)" fails.
        If txtDDD.Text <> "" And Int32.TryParse(txtDDD.Text, coDDD) = False Then
            MsgBox(DLLSessao.TraduzPalavra("DDD Padrão deve conter somente números", False, False), MsgBoxStyle.Exclamation)
            txtDDD.Focus()
            Return False
        End If

        Return True
    End Function
    Private Sub txtMENSAGEM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMENSAGEM.TextChanged
        ' Any edit to the message, including programmatic ones, shows the tip panel; nothing here
        ' hides it again.
        pnlDICA.Visible = True
    End Sub

    Private Sub lnkCONFIGURAR_AVISOS_VENCIMENTO_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONFIGURAR_AVISOS_VENCIMENTO.LinkClicked
        pnlCONFIG_AVISOS_VENCIMENTO.Visible = True
        pnlCONFIG_AVISOS_VENCIMENTO.BringToFront()
    End Sub

    Private Sub btnAVISO_VENCIMENTO_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAVISO_VENCIMENTO_FECHAR.Click
        pnlCONFIG_AVISOS_VENCIMENTO.Visible = False
    End Sub

    Private Sub chkEXIBIR_AVISO_VENCIMENTO_ANTES_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEXIBIR_AVISO_VENCIMENTO_ANTES.CheckedChanged
        ' Enabling the before-due warning unlocks its day count and custom message options;
        ' disabling it clears both so no stale values remain.
        If chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked Then
            txtAVISO_VENCIMENTO_ANTES_DIAS.Enabled = True
            chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = True
        Else
            txtAVISO_VENCIMENTO_ANTES_DIAS.Enabled = False
            txtAVISO_VENCIMENTO_ANTES_DIAS.Text = ""
            chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = False
            chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Checked = False
        End If

        ' The dependents option is usable while at least one of the two warnings is on. The same
        ' test is repeated in the tolerance handler, so the result is the same whichever box
        ' changes last.
        If chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked Or chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Checked Then
            chkNAO_EXIBIR_AVISO_VENCIMENTO_DEPENDENTES.Enabled = True
        Else
            chkNAO_EXIBIR_AVISO_VENCIMENTO_DEPENDENTES.Checked = False
            chkNAO_EXIBIR_AVISO_VENCIMENTO_DEPENDENTES.Enabled = False
        End If
    End Sub

    Private Sub chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.CheckedChanged
        ' The custom text is cleared when its checkbox is unchecked. Unchecking can also be caused
        ' by the parent warning handler, which cascades here.
        If chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Checked Then
            txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = True
        Else
            txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = False
            txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Text = ""
        End If
    End Sub

    Private Sub chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.CheckedChanged
        ' Turning tolerance off unchecks its custom message option, which cascades into clearing
        ' that message text.
        If chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Checked Then
            chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = True
        Else
            chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = False
            chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Checked = False
        End If

        If chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked Or chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Checked Then
            chkNAO_EXIBIR_AVISO_VENCIMENTO_DEPENDENTES.Enabled = True
        Else
            chkNAO_EXIBIR_AVISO_VENCIMENTO_DEPENDENTES.Checked = False
            chkNAO_EXIBIR_AVISO_VENCIMENTO_DEPENDENTES.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the before-due custom message: unchecking disables the text box and empties it.
    ''' </summary>
    Private Sub chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.CheckedChanged
        If chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Checked Then
            txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = True
        Else
            txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = False
            txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Text = ""
        End If
    End Sub

    Private Sub chkPERMITEVISUALIZAR_CheckedChanged(sender As Object, e As EventArgs) Handles chkPERMITEVISUALIZAR.CheckedChanged
        ' The selection is cleared on every toggle, so re-enabling forces a fresh equipment
        ' choice, which ConsisteDados then requires.
        cboEQUIPAMENTOS.Enabled = chkPERMITEVISUALIZAR.Checked
        cboEQUIPAMENTOS.SelectedIndex = -1
    End Sub

#Region "GALNELIA BIOMETRIA"

    Private Sub nudSECBIO_MINIMO_CAPTURAS_Leave(sender As Object, e As EventArgs) Handles nudSECBIO_MINIMO_CAPTURAS.Leave
        ' Controls(1) of a NumericUpDown is its inner edit box. Emptied text leaves Value
        ' unchanged, so both the text and Value are restored to 3 when the field is left blank.
        If nudSECBIO_MINIMO_CAPTURAS.Controls(1).Text = "" Then
            nudSECBIO_MINIMO_CAPTURAS.Controls(1).Text = "3"
            nudSECBIO_MINIMO_CAPTURAS.Value = 3
        End If
    End Sub

    Private Sub nudSECBIO_TOLERANCIA_Leave(sender As Object, e As EventArgs) Handles nudSECBIO_TOLERANCIA.Leave
        If nudSECBIO_TOLERANCIA.Controls(1).Text = "" Then
            ' The same empty-text restore, with 70 as the fallback value.
            nudSECBIO_TOLERANCIA.Controls(1).Text = "70"
            nudSECBIO_TOLERANCIA.Value = 70
        End If
    End Sub

    Private Sub nudSECBIO_ROTACAO_MAXIMA_Leave(sender As Object, e As EventArgs) Handles nudSECBIO_ROTACAO_MAXIMA.Leave
        If nudSECBIO_ROTACAO_MAXIMA.Controls(1).Text = "" Then
            ' The same empty-text restore, with 90 as the fallback value.
            nudSECBIO_ROTACAO_MAXIMA.Controls(1).Text = "90"
            nudSECBIO_ROTACAO_MAXIMA.Value = 90
        End If
    End Sub

    Private Sub lnkREGISTRAR_BIO_GALNELIA_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkREGISTRAR_BIO_GALNELIA.LinkClicked
        ' Hands the typed key text as is to BiometriaGalnelia, built from the current session; any
        ' checking of the key happens there.
        Dim bio As New BiometriaGalnelia(DLLSessao)
        bio.InstalarLicenca(txtSECBIO_CHAVELICENCA.Text)
    End Sub

    Private Sub lnkGERENCIADOR_GRIAULE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkGERENCIADOR_GRIAULE.LinkClicked
        Dim pConfig As New ProcessStartInfo
        Try
            ' The path is a plain concatenation, so CaminhoApp must already end with a path
            ' separator.
            pConfig.FileName = DLLSessao.CaminhoApp & "GriauleLicenseManager.exe"

            ' Major version 6 and above is Windows Vista or later, where the "runas" verb asks for
            ' elevation through a UAC prompt; earlier systems start the tool normally.
            If Environment.OSVersion.Version.Major >= 6 Then
                pConfig.Verb = "runas"
            End If

            ' Every exception is swallowed, including a missing executable or a refused elevation
            ' prompt, so a failure here gives the user no message.
            Process.Start(pConfig)
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
