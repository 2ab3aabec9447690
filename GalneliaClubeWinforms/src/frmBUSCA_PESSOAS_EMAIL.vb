''' <summary>
''' A dialog where the user picks one way to select people for an email: a single person, a
''' classification, a company, or a set of checked services. Choosing a radio button resets every
''' input and enables only the controls for that mode. On OK, ConsistirDados checks the active mode,
''' then PreencherFiltros writes the result into FiltroPessoas and FiltroServicos, and the form
''' closes so the caller can read both properties. The user's classification and company
''' restrictions limit both the lists shown and the filter produced. Closing with btnFECHAR leaves
''' both properties untouched.
''' </summary>
Public Class frmBUSCA_PESSOAS_EMAIL
    ''' <summary>
    ''' SQL condition text built only by PreencherFiltros. After OK it starts with a space, for
    ''' example " pessoas.empresa_id = 7 and pessoas.estado &lt;&gt; …". It stays empty only in
    ''' service mode with inactive people included and no user restrictions.
    ''' </summary>
    Public Property FiltroPessoas As New Text.StringBuilder

    ''' <summary>
    ''' Ids of the checked services. It is filled only in service mode and stays empty in every
    ''' other mode.
    ''' </summary>
    Public Property FiltroServicos As New List(Of Integer)

#Region "Subs/Funcs"

    ''' <summary>
    ''' One handler serves all four radio buttons, so a switch fires it for both the unchecked and
    ''' the checked button. Each run first clears and disables every mode's inputs, so values from
    ''' an earlier mode cannot reach PreencherFiltros.
    ''' </summary>
    Private Sub optFILTROS_CheckedChanged() Handles optEMPRESA.CheckedChanged, optCLASSIFICACAO.CheckedChanged, optPESSOA.CheckedChanged, optSERVICO.CheckedChanged

        btnBUSCA.Enabled = False
        btnPESSOA_LIMPAR.Enabled = False
        txtPESSOA.Text = ""
        txtPESSOA.Tag = Nothing
        cboCLASSIF.SelectedIndex = -1
        cboCLASSIF.Enabled = False
        cboEMPRESA.SelectedIndex = -1
        cboEMPRESA.Enabled = False

        lstSERVICOS.Enabled = False
        MarcarTodosServicos(False)
        btnMARCAR_SERVICOS.Enabled = False
        btnDESMARCAR_SERVICOS.Enabled = False

        'Habilita o filtro selecionado e limpa os dados dos outros filtros
        chkINCLUIR_DESLIGADOS.Enabled = True
        If optPESSOA.Checked Then
            btnBUSCA.Enabled = True
            btnPESSOA_LIMPAR.Enabled = True

            ' In person mode the include-inactive box is forced off and disabled, so the
            ' excluded-status condition is always appended for a single person.
            chkINCLUIR_DESLIGADOS.Enabled = False
            chkINCLUIR_DESLIGADOS.Checked = False

        ElseIf optCLASSIFICACAO.Checked Then
            cboCLASSIF.Enabled = True

        ElseIf optEMPRESA.Checked Then
            cboEMPRESA.Enabled = True

        ElseIf optSERVICO.Checked Then
            btnMARCAR_SERVICOS.Enabled = True
            btnDESMARCAR_SERVICOS.Enabled = True

            lstSERVICOS.Enabled = True

        End If

    End Sub

    Private Sub btnBUSCA_Click(sender As Object, e As EventArgs) Handles btnBUSCA.Click

        Dim pessoas As New Clube.Pessoas(DLLSessao)
        Dim PessoaId As Integer

        ' A return of 0 means no person was picked, and the previous selection is kept. The Tag,
        ' not the Text, is what validation and filtering read.
        PessoaId = AbrePessoasProcura(False, False, 0)
        If PessoaId <> 0 Then
            txtPESSOA.Text = pessoas.RetornaNome(PessoaId)
            txtPESSOA.Tag = PessoaId
        End If

    End Sub

    Private Sub btnPESSOA_LIMPAR_Click(sender As Object, e As EventArgs) Handles btnPESSOA_LIMPAR.Click
        txtPESSOA.Text = ""
        txtPESSOA.Tag = Nothing
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        'Sai, caso não esteja correto
        If Not ConsistirDados() Then Exit Sub

        'Preenche o filtro
        PreencherFiltros()

        'Fecha a tela
        Me.Close()

    End Sub

    Private Sub frmBUSCA_PESSOAS_EMAIL_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DLLSessao.TraduzTela(Me, ToolTip, False, False)

        EncherCombos()

    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnMARCAR_SERVICOS_Click(sender As Object, e As EventArgs) Handles btnMARCAR_SERVICOS.Click
        MarcarTodosServicos(True)
    End Sub

    Private Sub btnDESMARCAR_SERVICOS_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR_SERVICOS.Click
        MarcarTodosServicos(False)
    End Sub

    ''' <summary>
    ''' Binds the three lists to query results. The restriction text returned for the user is pasted
    ''' directly after " in ". An empty string means no restriction, so no where clause is added.
    ''' </summary>
    Private Sub EncherCombos()

        Dim strSql As String
        Dim strWhere As String
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        Dim consultas As New Comum.Consultas(DLLSessao)

        strWhere = usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If strWhere <> "" Then
            strWhere = " where id in " & strWhere
        Else
            strWhere = ""
        End If
        strSql = "select id, descricao from classificacoes" & strWhere & " order by descricao"
        cboCLASSIF.DataSource = consultas.RetornaTabela(strSql, 0, False)
        cboCLASSIF.DisplayMember = "descricao"
        cboCLASSIF.ValueMember = "id"

        strWhere = usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If strWhere <> "" Then
            strWhere = " where id in " & strWhere
        Else
            strWhere = ""
        End If
        strSql = "select id, nome from empresas" & strWhere & " order by nome"
        cboEMPRESA.DataSource = consultas.RetornaTabela(strSql, 0, False)
        cboEMPRESA.DisplayMember = "nome"
        cboEMPRESA.ValueMember = "id"

        strSql = "select id, descricao as descricao from servicos order by descricao"
        ' Items bound this way are DataRowView rows, which is why PreencherFiltros casts checked
        ' items to read the "id" column.
        lstSERVICOS.DataSource = consultas.RetornaTabela(strSql, 0, False)
        lstSERVICOS.DisplayMember = "descricao"
        lstSERVICOS.ValueMember = "id"

    End Sub

    Private Sub MarcarTodosServicos(marcar As Boolean)

        For I As Integer = 0 To lstSERVICOS.Items.Count - 1
            lstSERVICOS.SetItemChecked(I, marcar)
        Next

    End Sub

    ''' <summary>
    ''' Only the active mode is checked. If no radio button is selected, it returns True and
    ''' PreencherFiltros adds no mode condition.
    ''' </summary>
    Private Function ConsistirDados() As Boolean

        If optPESSOA.Checked Then

            If txtPESSOA.Tag Is Nothing Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione uma pessoa corretamente", False, False), MsgBoxStyle.Exclamation)
                Return False
            End If

        ElseIf optCLASSIFICACAO.Checked Then

            ' SelectedValue is Nothing after the reset sets SelectedIndex to -1, so an untouched
            ' combo fails here.
            If cboCLASSIF.SelectedValue Is Nothing Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione uma classificação corretamente", False, False), MsgBoxStyle.Exclamation)
                cboCLASSIF.Focus()
                Return False
            End If

        ElseIf optEMPRESA.Checked Then

            If cboEMPRESA.SelectedValue Is Nothing Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione uma", False, False) & " " & DLLSessao.TraduzPalavra("empresa", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                cboEMPRESA.Focus()
                Return False
            End If

        ElseIf optSERVICO.Checked Then
            If lstSERVICOS.CheckedItems.Count = 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione ao menos um serviço para continuar", False, False), MsgBoxStyle.Exclamation)
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Every fragment begins with " and " so they can be appended in any order. Appending to the
    ''' existing contents means one successful OK per form instance is assumed.
    ''' </summary>
    Private Sub PreencherFiltros()

        Dim classif As String
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        Dim itemSelected As Object

        If optPESSOA.Checked Then 'Pessoa selecionada
            FiltroPessoas.Append(" and pessoas.id = " & txtPESSOA.Tag.ToString)

        ElseIf optCLASSIFICACAO.Checked Then 'Classificação selecionada
            FiltroPessoas.Append(" and pessoas.classificacao_id = " & cboCLASSIF.SelectedValue.ToString)

        ElseIf optEMPRESA.Checked Then
            FiltroPessoas.Append(" and pessoas.empresa_id = " & cboEMPRESA.SelectedValue.ToString)

        ElseIf optSERVICO.Checked Then 'Serviços selecionados
            For Each itemSelected In lstSERVICOS.CheckedItems
                ' Reads the id column of each checked row.
                FiltroServicos.Add(CInt(DirectCast(itemSelected, DataRowView).Item("id")))
            Next
        End If

        'Preenche o estado da pessoa
        If Not chkINCLUIR_DESLIGADOS.Checked Then
            ' Unless inactive people are included, people whose status equals the Excluido enum
            ' value are left out.
            FiltroPessoas.Append(" and pessoas.estado <> ")
            FiltroPessoas.Append(CInt(Comum.modPUBLICO.enumSTATUS.Excluido).ToString)
        End If

        'Verifica se o usuário conectado possui alguma restrição de classificação para as pessoas que podem ser
        'cadastradas. Caso possua, coloca essas restrições nas opções do filtro como regra default.
        classif = usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        ' User restrictions are added in every mode, so a chosen person, classification or company
        ' outside the allowed ids yields no match.
        If classif <> "" Then
            FiltroPessoas.Append(" and pessoas.classificacao_id in " & classif)
        End If

        'Verifica se o usuário conectado possui alguma restrição de empresa para as pessoas que podem ser
        'cadastradas. Caso possua, coloca essas restrições nas opções do filtro como regra default.
        classif = usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If classif <> "" Then
            FiltroPessoas.Append(" and pessoas.empresa_id in " & classif)
        End If

        'Se foi incluso algum dado no StringBuilder, limpa a 'clausula' inicial
        If FiltroPessoas.Length > 0 Then
            ' Removes the leading " and" (four characters) of the first fragment. For example, "
            ' and pessoas.id = 12 and pessoas.estado <> …" becomes " pessoas.id = 12 and
            ' pessoas.estado <> …".
            FiltroPessoas.Remove(0, 4)
        End If

    End Sub

#End Region

End Class
