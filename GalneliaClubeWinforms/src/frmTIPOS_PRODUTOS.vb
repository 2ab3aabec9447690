Imports Galnelia.Comum

''' <summary>The product types (GalneliaClube TiposProdutos): the list, and the one picked added, changed or deleted.</summary>
Public Class frmTIPOS_PRODUTOS
    ''' <summary>
    ''' Id of the product type being edited. A value of 0 means a new record: Salvar then includes
    ''' instead of altering, and Excluir does nothing.
    ''' </summary>
    Private mTipoID As Integer

    Private Sub frmTIPOS_PRODUTOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        Atualiza_Lista()
    End Sub

    Private Sub Atualiza_Lista()
        ' Setting DataSource raises SelectedIndexChanged for whichever row the binding selects,
        ' and that handler overwrites mTipoID. The id is copied first so the edited record can be
        ' selected again after the rebind.
        Dim tipoID As Integer = mTipoID
        lstTIPOS.DisplayMember = "descricao"
        lstTIPOS.ValueMember = "id"
        lstTIPOS.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao from produtos_tipos order by descricao")
        ' Selecting by value raises SelectedIndexChanged again, which reloads that record's id and
        ' description. With 0 (a new record), the row the binding chose stays selected.
        If tipoID <> 0 Then lstTIPOS.SelectedValue = tipoID
    End Sub

    Private Sub lstTIPOS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTIPOS.SelectedIndexChanged
        Dim dados As New Clube.TiposProdutos.stuTIPO_PRODUTO
        ' This skips the event when no item is selected, which is the case for an empty list
        ' (SelectedValue is then Nothing).
        If Not TypeOf lstTIPOS.SelectedValue Is Integer Then Exit Sub

        ' The form takes the id and text only when the row is found; otherwise the previous fields
        ' stay as they are.
        If New Clube.TiposProdutos(DLLSessao).LocalizarTipoProduto(CInt(lstTIPOS.SelectedValue), dados) Then
            mTipoID = dados.ID
            txtDESCRICAO.Text = dados.Descricao
            lblMENSAGEM.Text = ""
        End If
    End Sub

    Private Sub btnNOVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNOVO.Click
        ' Clearing the id makes the next Salvar include a new type instead of altering the one
        ' shown.
        mTipoID = 0
        txtDESCRICAO.Text = ""
        lblMENSAGEM.Text = ""
        txtDESCRICAO.Focus()
    End Sub

    Private Sub btnSALVAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR.Click
        Dim tipos As New Clube.TiposProdutos(DLLSessao)
        ' The text goes as typed. TiposProdutos checks it for empty, duplicate or invalid
        ' characters and reports the outcome through the result enum handled below.
        Dim dados As New Clube.TiposProdutos.stuTIPO_PRODUTO With {.Descricao = txtDESCRICAO.Text}
        Dim resultado As Clube.TiposProdutos.ResultadoGravacaoTipoProduto

        If mTipoID = 0 Then
            resultado = tipos.IncluirTipoProduto(dados)
        Else
            resultado = tipos.AlterarTipoProduto(mTipoID, dados)
        End If

        Select Case resultado
            Case Clube.TiposProdutos.ResultadoGravacaoTipoProduto.OK
                ' Inclusion returns no id, so it is looked up by the trimmed description. That id
                ' lets Atualiza_Lista select the new row, which relies on descriptions being
                ' unique.
                If mTipoID = 0 Then mTipoID = tipos.RetornaID(txtDESCRICAO.Text.Trim)
                Atualiza_Lista()
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Registro salvo", False, False)
            Case Clube.TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoVazia
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Informe a descrição", False, False)
            Case Clube.TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoJaExiste
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Já existe um tipo de produto com esta descrição", False, False)
            Case Clube.TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoCaracteresInvalidos
                lblMENSAGEM.Text = MsgCaracteresInvalidos()
            Case Clube.TiposProdutos.ResultadoGravacaoTipoProduto.RegistroNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Registro não encontrado", False, False)
            Case Clube.TiposProdutos.ResultadoGravacaoTipoProduto.UsuarioNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Usuário não encontrado", False, False)
        End Select
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        If mTipoID = 0 Then Exit Sub
        ' Deletion needs an existing record and the user's Yes.
        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir o registro?", False, False), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub

        Select Case New Clube.TiposProdutos(DLLSessao).ExcluirTipoProduto(mTipoID)
            Case Clube.TiposProdutos.ResultadoExclusaoTipoProduto.OK
                ' Novo resets mTipoID to 0 before the list is rebuilt, so Atualiza_Lista does not
                ' try to select the deleted id.
                btnNOVO.PerformClick()
                Atualiza_Lista()
            ' A type still referenced by products is not deleted.
            Case Clube.TiposProdutos.ResultadoExclusaoTipoProduto.RegistrosEmProdutos
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Há produtos deste tipo", False, False)
            Case Clube.TiposProdutos.ResultadoExclusaoTipoProduto.RegistroNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Registro não encontrado", False, False)
            Case Clube.TiposProdutos.ResultadoExclusaoTipoProduto.UsuarioNaoEncontrado
                lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Usuário não encontrado", False, False)
        End Select
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
