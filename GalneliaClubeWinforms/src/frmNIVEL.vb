Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' The access levels (GalneliaClube Niveis) and their items: the devices of the level, each with its schedule
''' and its place in the route (table niveis_itens, written with the level).
''' </summary>
Public Class frmNIVEL
    ''' <summary>
    ''' Id of the level on screen. 0 means a new, unsaved level. Carrega sets it, and so does a
    ''' successful insert in btnSALVAR_Click.
    ''' </summary>
    Private mNivelID As Integer
    ''' <summary>
    ''' Items edited in memory and bound to dgvITENS. Changes reach niveis_itens only through
    ''' SalvaItens, after a successful save.
    ''' </summary>
    Private mItens As DataTable

    Private Sub frmNIVEL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim consulta As New Consultas(DLLSessao)
        DLLSessao.TraduzTela(Me)

        ' DisplayMember and ValueMember are set before DataSource, so the combos bind straight to
        ' the id and text columns.
        cboEQUIPAMENTO.DisplayMember = "descricao"
        cboEQUIPAMENTO.ValueMember = "id"
        cboEQUIPAMENTO.DataSource = consulta.RetornaTabela("select id, descricao from equipamentos order by descricao")
        cboHORARIO.DisplayMember = "nome"
        cboHORARIO.ValueMember = "id"
        cboHORARIO.DataSource = consulta.RetornaTabela("select id, nome from horarios order by id")

        Carrega(0)
        Atualiza_Lista()
    End Sub

    Private Sub Atualiza_Lista()
        ' The id is copied first. Rebinding the list raises SelectedIndexChanged, whose Carrega
        ' may change mNivelID. The copy lets the level that was on screen be selected again.
        Dim nivelID As Integer = mNivelID
        lstNIVEIS.DisplayMember = "descricao"
        lstNIVEIS.ValueMember = "id"
        lstNIVEIS.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao from niveis order by descricao")
        If nivelID <> 0 Then lstNIVEIS.SelectedValue = nivelID
    End Sub

    Private Sub lstNIVEIS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstNIVEIS.SelectedIndexChanged
        ' Only an Integer value loads a level. Nothing, as with an empty list, is ignored.
        If TypeOf lstNIVEIS.SelectedValue Is Integer Then Carrega(CInt(lstNIVEIS.SelectedValue))
    End Sub

    ''' <summary>Shows the level and its items; 0 empties the screen for a new one.</summary>
    Private Sub Carrega(ByVal NivelID As Integer)
        ' Integer.MinValue marks an empty numeric field. For NivelID 0 no lookup runs, and the
        ' default structure (ID 0) clears the screen. If the lookup fails, the screen is left as
        ' it was.
        Dim dados As New Clube.Niveis.stuNIVEL With {.TempoMaximo = Integer.MinValue, .FechamentoRota = Integer.MinValue}
        If NivelID <> 0 AndAlso Not New Clube.Niveis(DLLSessao).LocalizarNivel(NivelID, dados) Then Exit Sub

        mNivelID = dados.ID
        txtDESCRICAO.Text = dados.Descricao
        chkUSAR_ROTA.Checked = dados.UsarRota
        chkROTA_SEM_FUNCAO.Checked = dados.RotaSemFuncao
        txtTEMPO_MAXIMO.Text = If(dados.TempoMaximo = Integer.MinValue, "", dados.TempoMaximo.ToString)
        txtFECHAMENTO_ROTA.Text = If(dados.FechamentoRota = Integer.MinValue, "", dados.FechamentoRota.ToString)
        lblMENSAGEM.Text = ""

        ' With mNivelID 0 this returns no rows but still gives the column layout. The inner joins
        ' load only items whose device and schedule rows exist.
        mItens = New Consultas(DLLSessao).RetornaTabela("select i.equipamento_id, e.descricao as equipamento, i.horario_id, h.nome as horario, i.rota_ordem " &
                                                        "from niveis_itens i inner join equipamentos e on e.id = i.equipamento_id " &
                                                        "inner join horarios h on h.id = i.horario_id where i.nivel_id = " & mNivelID & " order by i.id")
        dgvITENS.DataSource = mItens
        ' The id columns are hidden but kept, because SalvaItens writes from them.
        dgvITENS.Columns("equipamento_id").Visible = False
        dgvITENS.Columns("horario_id").Visible = False
        dgvITENS.Columns("equipamento").HeaderText = "Equipamento"
        dgvITENS.Columns("horario").HeaderText = "Horário"
        dgvITENS.Columns("rota_ordem").HeaderText = "Ordem"
        DLLSessao.TraduzGrid(dgvITENS)
    End Sub

    Private Sub btnINCLUIR_ITEM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR_ITEM.Click
        Dim ordem As Integer
        ' Nothing is added unless both a device and a schedule are picked.
        If cboEQUIPAMENTO.SelectedValue Is Nothing OrElse cboHORARIO.SelectedValue Is Nothing Then Exit Sub

        ' One item per device: choosing the device again replaces its schedule and order.
        For Each linha As DataRow In mItens.Select("equipamento_id = " & CInt(cboEQUIPAMENTO.SelectedValue))
            ' Select returns an array, so rows can be removed from the table while it is looped
            ' over.
            mItens.Rows.Remove(linha)
        Next
        ' Values follow the query's column order: equipamento_id, equipamento, horario_id,
        ' horario, rota_ordem. Order text "3" stores 3, while "" or "3a" stores DBNull.
        mItens.Rows.Add(cboEQUIPAMENTO.SelectedValue, cboEQUIPAMENTO.Text, cboHORARIO.SelectedValue, cboHORARIO.Text,
                        If(Integer.TryParse(txtROTA_ORDEM.Text, ordem), CObj(ordem), DBNull.Value))
    End Sub

    Private Sub btnEXCLUIR_ITEM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR_ITEM.Click
        ' The grid is bound to a DataTable, so DataBoundItem is a DataRowView, and its Row is
        ' removed from mItens.
        If dgvITENS.CurrentRow IsNot Nothing Then mItens.Rows.Remove(CType(dgvITENS.CurrentRow.DataBoundItem, DataRowView).Row)
    End Sub

    Private Sub btnNOVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNOVO.Click
        ' Clears the screen for a new level; the list selection is not changed.
        Carrega(0)
        txtDESCRICAO.Focus()
    End Sub

    Private Sub btnSALVAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR.Click
        Dim niveis As New Clube.Niveis(DLLSessao)
        Dim dados As New Clube.Niveis.stuNIVEL
        Dim resultado As Clube.Niveis.ResultadoGravacaoNivelDeAcesso
        ' The action is chosen before saving, since a successful insert changes mNivelID.
        Dim acao As RestricoesCadastros.TiposAcao = If(mNivelID = 0, RestricoesCadastros.TiposAcao.Incluir, RestricoesCadastros.TiposAcao.Alterar)

        dados.Descricao = txtDESCRICAO.Text
        dados.UsarRota = chkUSAR_ROTA.Checked
        dados.RotaSemFuncao = chkROTA_SEM_FUNCAO.Checked
        ' TryParse leaves 0 on failure, so empty or non-numeric text is reset to Integer.MinValue,
        ' the marker Carrega shows as empty.
        If Not Integer.TryParse(txtTEMPO_MAXIMO.Text, dados.TempoMaximo) Then dados.TempoMaximo = Integer.MinValue
        If Not Integer.TryParse(txtFECHAMENTO_ROTA.Text, dados.FechamentoRota) Then dados.FechamentoRota = Integer.MinValue

        If mNivelID = 0 Then
            resultado = niveis.IncluirNivelDeAcesso(dados)
            ' Incluir returns only a result code, so the new id is looked up by the trimmed
            ' description.
            If resultado = Clube.Niveis.ResultadoGravacaoNivelDeAcesso.OK Then mNivelID = niveis.RetornaID(txtDESCRICAO.Text.Trim)
        Else
            resultado = niveis.AlterarNivelDeAcesso(mNivelID, dados)
        End If

        Select Case resultado
            Case Clube.Niveis.ResultadoGravacaoNivelDeAcesso.OK
                ' A user the register is closed to changes no item either (Niveis answers OK and writes nothing).
                If mNivelID <> 0 AndAlso Not New RestricoesCadastros(DLLSessao).VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Clube_Nivel_de_Acesso, acao) Then
                    ' Items need the level's id, so they are written only after the level row.
                    SalvaItens()
                End If
                ' Reselecting the saved id can reload the level through
                ' lstNIVEIS_SelectedIndexChanged, so the screen then shows what is in the
                ' database.
                Atualiza_Lista()
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Registro salvo", False, False)
            ' On this and the other refusals nothing is written and mNivelID keeps its value.
            Case Clube.Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoVazio
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Informe a descrição", False, False)
            Case Clube.Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoJaExistente
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Já existe um nível com esta descrição", False, False)
            Case Clube.Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoCaracsInvalidos
                lblMENSAGEM.Text = MsgCaracteresInvalidos()
            Case Clube.Niveis.ResultadoGravacaoNivelDeAcesso.RegistroNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Registro não encontrado", False, False)
            Case Clube.Niveis.ResultadoGravacaoNivelDeAcesso.UsuarioNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Usuário não encontrado", False, False)
        End Select
    End Sub

    ''' <summary>
    ''' Replaces the level's items wholesale. Every niveis_itens row of the level is deleted, then
    ''' each row of mItens is inserted on the same connection. An empty mItens leaves the level with
    ''' no items.
    ''' </summary>
    Private Sub SalvaItens()
        Dim bd As IDBConnection = Cria_Database(DLLSessao)

        bd.Inicia_Delete("niveis_itens")
        bd.Insere_Where("nivel_id", mNivelID, TiposCampos.Inteiro)
        bd.Atualiza()

        For Each linha As DataRow In mItens.Rows
            bd.Inicia_Insert("niveis_itens")
            bd.Insere_Campo("nivel_id", mNivelID, TiposCampos.Inteiro)
            bd.Insere_Campo("equipamento_id", linha("equipamento_id"), TiposCampos.Inteiro)
            bd.Insere_Campo("horario_id", linha("horario_id"), TiposCampos.Inteiro)
            ' A DBNull order from btnINCLUIR_ITEM_Click is passed on as it is.
            bd.Insere_Campo("rota_ordem", linha("rota_ordem"), TiposCampos.Inteiro)
            bd.Atualiza()
        Next
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        ' An unsaved level has nothing to delete.
        If mNivelID = 0 Then Exit Sub
        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir o registro?", False, False), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub

        ' After OK the screen is cleared and the list reloaded. A level still used by people is
        ' kept, and only the message changes.
        Select Case New Clube.Niveis(DLLSessao).ExcluirNivelDeAcesso(mNivelID)
            Case Clube.Niveis.ResultadoExclusaoNivelDeAcesso.OK
                Carrega(0)
                Atualiza_Lista()
            Case Clube.Niveis.ResultadoExclusaoNivelDeAcesso.RegistrosEmPessoas
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Há pessoas com este nível de acesso", False, False)
            Case Clube.Niveis.ResultadoExclusaoNivelDeAcesso.RegistroNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Registro não encontrado", False, False)
            Case Clube.Niveis.ResultadoExclusaoNivelDeAcesso.UsuarioNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Usuário não encontrado", False, False)
        End Select
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
