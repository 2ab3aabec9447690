Imports System.Text

''' <summary>
''' The list of people (menu Cadastros > Pessoas, or one classification's screen from Telas de
''' Pessoas): search by part of the name or by number; Incluir and Alterar open the person record
''' (frmPESSOA_DADOS), which refreshes this list through Atualiza_Grade when it saves. People
''' switched off (Desligado) are not listed, nor those of classifications or companies the user may
''' not see.
''' </summary>
Public Class frmPESSOA

    ''' <summary>Above 0: the screen of this classification only (AtivarFiltroClassificacao).</summary>
    Private mClassificacaoID As Integer

    ''' <summary>
    ''' Keeps the screen to one classification. Its Name becomes "frmPES_CLAS" and the id, the name
    ''' under which the person record finds it to refresh it.
    ''' </summary>
    Public Sub AtivarFiltroClassificacao(ByVal ClassificacaoID As Integer)
        mClassificacaoID = ClassificacaoID
        Me.Name = "frmPES_CLAS" & ClassificacaoID.ToString
        Me.Text = New Comum.Classificacoes(DLLSessao).RetornaDescricao(ClassificacaoID)
    End Sub

    ''' <summary>Reads the list again with the search typed.</summary>
    Public Sub Atualiza_Grade()
        Dim sql As New StringBuilder
        sql.Append("select p.id, p.n_identificador, p.nome, c.descricao as classificacao, e.nome as empresa ")
        sql.Append("from pessoas p left join classificacoes c on c.id = p.classificacao_id left join empresas e on e.id = p.empresa_id ")
        sql.Append("where p.estado <> " & CInt(Comum.TipoEstadoPessoa.Desligado).ToString)

        If mClassificacaoID > 0 Then sql.Append(" and p.classificacao_id = " & mClassificacaoID.ToString)

        Dim usuarios As New Comum.Usuarios(DLLSessao)
        Dim restricoes As String = usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If restricoes <> "" Then sql.Append(" and p.classificacao_id in " & restricoes)
        restricoes = usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If restricoes <> "" Then sql.Append(" and p.empresa_id in " & restricoes)

        If txtBUSCA.Text.Trim <> "" Then
            sql.Append(" and (upper(p.nome) like upper(@nome) or p.n_identificador = @numero or p.n_provisorio = @numero)")
        End If
        sql.Append(" order by p.nome")

        Dim consulta As New Comum.Consultas(DLLSessao)
        consulta.PreparaSelectComando(sql.ToString, 0)
        If txtBUSCA.Text.Trim <> "" Then
            consulta.Insere_Parametro("@nome", "%" & txtBUSCA.Text.Trim & "%", DBA.TiposCampos.Texto)
            consulta.Insere_Parametro("@numero", txtBUSCA.Text.Trim, DBA.TiposCampos.Texto)
        End If

        dgvPESSOAS.DataSource = consulta.RetornaSelectComando()
        dgvPESSOAS.Columns("id").Visible = False
        dgvPESSOAS.Columns("n_identificador").HeaderText = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador")
        dgvPESSOAS.Columns("nome").HeaderText = "Nome"
        dgvPESSOAS.Columns("nome").Width = 260
        dgvPESSOAS.Columns("classificacao").HeaderText = "Classificação"
        dgvPESSOAS.Columns("empresa").HeaderText = "Empresa"
        DLLSessao.TraduzGrid(dgvPESSOAS)
    End Sub

    ''' <summary>A new record of the person screen, kept to this screen's classification.</summary>
    Private Function NovaTela() As frmPESSOA_DADOS
        Dim frm As New frmPESSOA_DADOS()
        If mClassificacaoID > 0 Then frm.AtivarFiltroClassif(mClassificacaoID)
        Return frm
    End Function

    Private Sub frmPESSOA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        Atualiza_Grade()
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Atualiza_Grade()
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Dim restricoes As New Comum.RestricoesCadastros(DLLSessao)
        Dim restrito As Boolean
        If mClassificacaoID > 0 Then
            restrito = restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, mClassificacaoID, Comum.RestricoesCadastros.TiposAcao.Incluir)
        Else
            restrito = restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Pessoas, Comum.RestricoesCadastros.TiposAcao.Incluir)
        End If
        If restrito Then
            MsgBox(DLLSessao.TraduzPalavra("Você não tem permissão para incluir pessoas"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim frm As frmPESSOA_DADOS = NovaTela()
        Abre_Form(frm)
        frm.Carrega_Dados_Padroes()
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        If dgvPESSOAS.CurrentRow Is Nothing Then Exit Sub

        Dim frm As frmPESSOA_DADOS = NovaTela()
        Abre_Form(frm)
        frm.Carrega_dados(CInt(dgvPESSOAS.CurrentRow.Cells("id").Value))
    End Sub

    Private Sub dgvPESSOAS_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvPESSOAS.CellDoubleClick
        If e.RowIndex >= 0 Then btnALTERAR_Click(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
