Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.DBA

Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

    ''' <summary>The access pnlREGISTRO changes; 0 while it includes a new one.</summary>
    Private mAcessoID As Integer

    ''' <summary>True while Lista_pessoas rebuilds cboNOME, whose selection then moves by itself.</summary>
    Private mListando As Boolean

#Region "Listas"

    ''' <summary>Pairs of value and text (translated) for a list of fixed choices.</summary>
    Private Function Lista(ByVal ParamArray ValoresTextos() As Object) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("descricao", GetType(String))
        For i = 0 To ValoresTextos.Length - 1 Step 2
            dt.Rows.Add(ValoresTextos(i), DLLSessao.TraduzPalavra(CStr(ValoresTextos(i + 1))))
        Next
        Return dt
    End Function

    ''' <summary>
    ''' The second column is shown, whatever its name, and the column named "id" gives the value.
    ''' Both members are set before DataSource, so the first binding already uses them.
    ''' </summary>
    Private Sub Liga(ByVal Controle As ListControl, ByVal Dados As DataTable)
        Controle.DisplayMember = Dados.Columns(1).ColumnName
        Controle.ValueMember = "id"
        Controle.DataSource = Dados
    End Sub

    ''' <summary>The rows (id and a text) of SQL, headed by Todos with id 0: no filter.</summary>
    Private Sub EncheCombo(ByVal Combo As ComboBox, ByVal SQL As String, ByVal Todos As String)
        Dim dt As DataTable = New Consultas(DLLSessao).RetornaTabela(SQL)
        Dim linha As DataRow = dt.NewRow
        linha(0) = 0
        linha(1) = DLLSessao.TraduzPalavra(Todos)
        dt.Rows.InsertAt(linha, 0)
        Liga(Combo, dt)
    End Sub

    ''' <summary>The user's restriction (a bracketed list, or "") as a condition on id.</summary>
    Private Shared Function Restricao(ByVal Lista As String, Optional ByVal Prefixo As String = " where id in ") As String
        ' An empty list gives no condition at all. Otherwise "(3,7)" becomes " where id in (3,7)".
        ' Lista_pessoas passes " and empresa_id in ", because its query already has a where.
        Return If(Lista = "", "", Prefixo & Lista)
    End Function

    ''' <summary>
    ''' Fills every filter control once, each limited by the restrictions of the logged-in user
    ''' where the query applies them.
    ''' </summary>
    Private Sub Enche_combos()
        Dim usu As New Usuarios(DLLSessao)
        Dim UsuarioID As Integer = DLLSessao.DadosUsuario.ID
        Dim filtros() As ComboBox = {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5}

        EncheCombo(cboEMPRESA, "select id, nome from empresas" & Restricao(usu.RetornaRestricoesEmpresas(UsuarioID)) & " order by nome", "(Todas)")
        EncheCombo(cboCLASSIF, "select id, descricao from classificacoes" & Restricao(usu.RetornaRestricoesClassif(UsuarioID)) & " order by descricao", "(Todas)")
        EncheCombo(cboFUNCAO, "select id, descricao from equipamentos_funcoes order by descricao", "(Todas)")
        For i = 0 To filtros.Length - 1
            ' Control i reads table filtro(i+1). For example, i = 0 gives "select id, descricao
            ' from filtro1 order by descricao".
            EncheCombo(filtros(i), "select id, descricao from filtro" & (i + 1) & " order by descricao", "(Todos)")
        Next

        ' The list gets the table and the combo gets a copy. Two controls bound to the same table
        ' on one form share a position, so picking a device in one would move the other.
        Dim equipamentos As DataTable = New Consultas(DLLSessao).RetornaTabela("select id, descricao from equipamentos" & Restricao(usu.RetornaRestricoesEquipamentos(UsuarioID)) & " order by descricao")
        Liga(lstEQUIPAMENTOS, equipamentos)
        Liga(cboEQUIPAMENTO, equipamentos.Copy)

        ' 255 is every peripheral (Relatorios.DtAcessosPessoal); the names are those btnIMP_OK prints.
        Liga(cboPERIFERICO, Lista(255, "(Todos)", 0, "Não informado", 1, "Teclado", 2, "Barras", 3, "Proximidade", 4, "Mifare", 5, "Biometria", 6, "Outros"))
        ' Read by position: 1 blocked only, 2 released only; 1 entries, 2 exits, 3 registrations.
        Liga(cboTIPO, Lista(0, "(Todos)", 1, "Somente bloqueados", 2, "Somente liberados"))
        Liga(cboSENTIDO, Lista(0, "(Todos)", 1, "Somente entradas", 2, "Somente saídas", 3, "Somente registros"))
        ' The value is the access's tipo_acesso.
        Liga(cboREG_SENTIDO, Lista(1, "Entrada", 2, "Saída", 0, "Registro"))
    End Sub

    Private Shared Sub Filtra(ByVal SQL As StringBuilder, ByVal Valores As List(Of Integer), ByVal Campo As String, ByVal Valor As Object)
        SQL.Append(" and " & Campo & " = @p" & Valores.Count)
        Valores.Add(CInt(Valor))
    End Sub

    ''' <summary>
    ''' cboNOME lists the people (not switched off) of the company, classification and filtros of
    ''' pnlFILTROS, within the user's restrictions; those btnPROCURAR added stay, and so does the
    ''' person chosen while still listed.
    ''' </summary>
    Private Sub Lista_pessoas()
        Dim usu As New Usuarios(DLLSessao)
        Dim consulta As New Consultas(DLLSessao)
        ' Every person except those with the Excluido status is a candidate; the filters below
        ' narrow this.
        Dim SQL As New StringBuilder("select id, nome from pessoas where estado <> " & CInt(modPUBLICO.enumSTATUS.Excluido))
        Dim valores As New List(Of Integer)
        Dim filtros() As ComboBox = {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5}
        ' Read before the rows are removed, since removing them drops the combo's selection.
        Dim escolhida As Object = cboNOME.SelectedValue

        ' CInt of Nothing is 0, so no selection counts like "(Todas)". In that case the user's own
        ' restriction on companies applies instead of one company.
        If CInt(cboEMPRESA.SelectedValue) > 0 Then
            Filtra(SQL, valores, "empresa_id", cboEMPRESA.SelectedValue)
        Else
            SQL.Append(Restricao(usu.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID), " and empresa_id in "))
        End If
        If CInt(cboCLASSIF.SelectedValue) > 0 Then
            Filtra(SQL, valores, "classificacao_id", cboCLASSIF.SelectedValue)
        Else
            SQL.Append(Restricao(usu.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID), " and classificacao_id in "))
        End If
        For i = 0 To filtros.Length - 1
            If filtros(i).SelectedIndex > 0 Then Filtra(SQL, valores, "filtro" & (i + 1) & "_id", filtros(i).SelectedValue)
        Next

        consulta.PreparaSelectComando(SQL.ToString, 0)
        For i = 0 To valores.Count - 1
            consulta.Insere_Parametro("@p" & i, valores(i), TiposCampos.Inteiro)
        Next

        ' While this is True, cboNOME_SelectedIndexChanged ignores the selection changes that
        ' removing and adding rows cause.
        mListando = True
        ' Only the rows of the previous listing go; people with AdManual true stay. Select returns
        ' an array, so removing inside the loop does not disturb it.
        For Each linha As DataRow In dtPESSOAS.Select("AdManual = false")
            dtPESSOAS.Rows.Remove(linha)
        Next
        For Each linha As DataRow In consulta.RetornaSelectComando().Rows
            ' A person already present, such as one added by btnPROCURAR, is not added a second
            ' time.
            If dtPESSOAS.Select("ID = " & CInt(linha("id"))).Length = 0 Then IncluiPessoa(CStr(linha("nome")), CInt(linha("id")), False)
        Next
        ' The binding is made only on the first call. Later calls change the bound table in place,
        ' and the view keeps it sorted by name.
        If cboNOME.DataSource Is Nothing Then
            dtPESSOAS.DefaultView.Sort = "Nome"
            cboNOME.DisplayMember = "Nome"
            cboNOME.ValueMember = "ID"
            cboNOME.DataSource = dtPESSOAS
        End If
        ' The selection is cleared first. The earlier choice is then looked up again by its value
        ' as text.
        cboNOME.SelectedIndex = -1
        If escolhida IsNot Nothing Then Procura_Item_Combo(cboNOME, escolhida.ToString)
        cboNOME.Enabled = True
        mListando = False
    End Sub

    ''' <summary>No person chosen: nothing listed, nothing to print, export or change.</summary>
    Private Sub LimpaCampos()
        ' Called when there is no person: the grid, counts and empty notice are reset, and
        ' AtivarDados(False) turns the data actions off.
        dgvGRADE.DataSource = Nothing
        pnlVAZIO.Visible = False
        lblTOTAL.Text = "0"
        lblNEGADOS.Text = "0"
        AtivarDados(False)
    End Sub

    Private Sub cboNOME_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboNOME.SelectedIndexChanged
        ' Loads the accesses of the new person. The rebuilds in Lista_pessoas are skipped so data
        ' are loaded once, not for every row.
        If Not mListando Then Carrega_dados(True)
    End Sub

    ''' <summary>The record of the person chosen.</summary>
    Private Sub lnkCONSULTA_CADASTRO_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkCONSULTA_CADASTRO.LinkClicked
        Dim frm As New frmPESSOA_DADOS()
        Abre_Form(frm)
        frm.Carrega_dados(CInt(cboNOME.SelectedValue))
    End Sub

    Private Sub btnATUALIZAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnATUALIZAR.Click
        Carrega_dados()
    End Sub

#End Region

#Region "Painéis"

    ''' <summary>The floating panels stay in the middle of the screen, the empty notice in the middle of the grid.</summary>
    Private Sub frmACESSOPESSOAL_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' The same centring applies to each floating panel, whether or not it is visible.
        For Each painel As Control In {pnlFILTROS, pnlIMPRIMIR, pnlARQUIVO, pnlREGISTRO}
            CentralizaObjeto(painel, Me)
        Next
        CentralizaObjeto(pnlVAZIO, dgvGRADE)
        ' Adding the grid's location shifts the notice by where the grid sits on the form. With
        ' the grid at (10, 50), the notice moves 10 right and 50 down.
        pnlVAZIO.Location += New Size(dgvGRADE.Location)
    End Sub

    Private Sub btnFILTRAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFILTRAR.Click
        pnlFILTROS.Visible = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        pnlFILTROS.Visible = False
        ' The people are listed first, so cboNOME already holds the filtered names when the data
        ' load.
        Lista_pessoas()
        Carrega_dados(True)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        pnlFILTROS.Visible = False
    End Sub

    Private Sub btnIMPRIMIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIMPRIMIR.Click
        pnlIMPRIMIR.Visible = True
    End Sub

    Private Sub btnIMP_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIMP_FECHAR.Click
        pnlIMPRIMIR.Visible = False
    End Sub

    ''' <summary>One calendar serves the three date fields: it opens under the button and keeps in Tag the field it fills.</summary>
    Private Sub MostraCalendario(ByVal Botao As Control, ByVal Campo As MaskedTextBox)
        ' Placed just under the button, measured from the button's parent. With the parent at
        ' (100, 40) and the button at left 20, bottom 30, the calendar opens at (120, 70).
        mc.Location = New Point(Botao.Parent.Left + Botao.Left, Botao.Parent.Top + Botao.Bottom)
        ' A field without a valid date leaves the calendar on the date it last showed.
        If IsDate(Campo.Text) Then mc.SetDate(CDate(Campo.Text))
        ' mc_DateSelected reads this Tag to know which field to fill.
        mc.Tag = Campo
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_INI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDATA_INI.Click
        MostraCalendario(btnDATA_INI, mskDATA_INI)
    End Sub

    Private Sub btnDATA_FIM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDATA_FIM.Click
        MostraCalendario(btnDATA_FIM, mskDATA_FIM)
    End Sub

    Private Sub btnDATA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDATA.Click
        MostraCalendario(btnDATA, mskDATA)
    End Sub

    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles mc.DateSelected
        ' Written as dd/MM/yyyy, the same form btnREG_OK reads back with IsDate and CDate.
        DirectCast(mc.Tag, MaskedTextBox).Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        mc.Visible = False
    End Sub

#End Region

#Region "Acesso manual"

    Private Sub lnkINCLUIR_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkINCLUIR.LinkClicked
        ' An id of 0 tells btnREG_OK to insert. The device and direction keep their last choice;
        ' only the texts are cleared.
        mAcessoID = 0
        mskDATA.Clear()
        mskHORA.Clear()
        txtDESC.Clear()
        pnlREGISTRO.Visible = True
    End Sub

    ''' <summary>pnlREGISTRO shows the access of the grid's current row.</summary>
    Private Sub lnkALTERAR_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkALTERAR.LinkClicked
        ' Without a current row there is nothing to change, so the panel stays closed.
        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub

        With dgvGRADE.CurrentRow
            mAcessoID = CInt(.Cells("id").Value)
            mskDATA.Text = CDate(.Cells("data").Value).ToString("dd/MM/yyyy")
            mskHORA.Text = CStr(.Cells("hora_c").Value)
            ' The device is found by its displayed name. If no name matches, FindStringExact gives
            ' -1 and btnREG_OK asks for a device.
            cboEQUIPAMENTO.SelectedIndex = cboEQUIPAMENTO.FindStringExact(CStr(.Cells("nome_equipamento").Value))
            ' The stored tipo_acesso selects the direction directly, because cboREG_SENTIDO uses
            ' it as its value (1, 2 or 0).
            cboREG_SENTIDO.SelectedValue = CInt(.Cells("tipo_acesso").Value)
            txtDESC.Text = .Cells("descricao").Value.ToString
        End With
        pnlREGISTRO.Visible = True
    End Sub

    Private Sub dgvGRADE_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgvGRADE.DoubleClick
        ' The double-click follows the link's own state, so it acts only when the link itself
        ' could be clicked.
        If lnkALTERAR.Visible AndAlso lnkALTERAR.Enabled Then lnkALTERAR_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub lnkEXCLUIR_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkEXCLUIR.LinkClicked
        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub
        ' Only a Yes answer deletes; any other answer leaves the access untouched.
        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir o acesso selecionado?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

        Dim bd As IDBConnection = modPUBLICO.Cria_Database(DLLSessao)
        bd.Inicia_Delete("eventos_acessos")
        bd.Insere_Where("id", CInt(dgvGRADE.CurrentRow.Cells("id").Value), TiposCampos.Inteiro)
        bd.Atualiza()
        Carrega_dados(True)
    End Sub

    ''' <summary>
    ''' Writes the access of pnlREGISTRO: a new one of the chosen person, confirmed and released with
    ''' no peripheral informed, or the changes to the one chosen; then lists again.
    ''' </summary>
    Private Sub btnREG_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnREG_OK.Click
        ' The checks run in order: date, time, then device. The first failure shows its message,
        ' nothing is written and the panel stays open.
        If IsDate(mskDATA.Text) = False Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve informar a data corretamente"), MsgBoxStyle.Exclamation)
        ElseIf IsDate(mskHORA.Text) = False Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve informar a hora corretamente"), MsgBoxStyle.Exclamation)
        ElseIf cboEQUIPAMENTO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione um equipamento"), MsgBoxStyle.Exclamation)
        Else
            Dim bd As IDBConnection = modPUBLICO.Cria_Database(DLLSessao)
            ' A new access takes the person chosen in cboNOME. An update leaves person, confirmado
            ' and periferico as stored and changes only the fields below.
            If mAcessoID = 0 Then
                bd.Inicia_Insert("eventos_acessos")
                bd.Insere_Campo("pessoa_id", CInt(cboNOME.SelectedValue), TiposCampos.Inteiro)
                bd.Insere_Campo("confirmado", True, TiposCampos.Logico)
                bd.Insere_Campo("periferico", CInt(TiposPerifericos.Nenhum), TiposCampos.Inteiro)
            Else
                bd.Inicia_Update("eventos_acessos")
                bd.Insere_Where("id", mAcessoID, TiposCampos.Inteiro)
            End If
            ' These fields are written in both cases. The time is stored as the integer that
            ' modPUBLICO.Segundos returns for the typed text.
            bd.Insere_Campo("data", CDate(mskDATA.Text), TiposCampos.Data)
            bd.Insere_Campo("hora", modPUBLICO.Segundos(mskHORA.Text), TiposCampos.Inteiro)
            bd.Insere_Campo("equipamento_id", CInt(cboEQUIPAMENTO.SelectedValue), TiposCampos.Inteiro)
            bd.Insere_Campo("tipo_acesso", CInt(cboREG_SENTIDO.SelectedValue), TiposCampos.Inteiro)
            bd.Insere_Campo("descricao", txtDESC.Text, TiposCampos.Texto)
            bd.Atualiza()

            ' The panel closes only after the write, then the grid is loaded again so it shows the
            ' new or changed access.
            pnlREGISTRO.Visible = False
            Carrega_dados(True)
        End If
    End Sub

    Private Sub btnREG_CANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnREG_CANCELAR.Click
        pnlREGISTRO.Visible = False
    End Sub

#End Region

End Class
