Imports System.Text

''' <summary>
''' Picks one person by part of the name or by number (identifier or provisional number), among
''' the people not switched off and of the classifications the user may see. PESSOA_ID holds the
''' one picked, 0 when none.
''' </summary>
Public Class frmPESSOA_BUSCA

    ''' <summary>
    ''' Excludes classification 1. Set together with SomenteVisitante, the filters contradict each
    ''' other and no row is found.
    ''' </summary>
    Public SemVisitantes As Boolean
    Public SomenteVisitante As Boolean
    ''' <summary>Above 0: only people of this classification.</summary>
    Public ClassificacaoID As Integer
    ''' <summary>
    ''' Set by Seleciona and reset to 0 by Cancelar.
    ''' </summary>
    Public PESSOA_ID As Integer

    ''' <summary>Classification of visitors (reserved row 1).</summary>
    Private Const CLASSIF_VISITANTE As Integer = 1

    Private Sub frmPESSOA_BUSCA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub Procura()
        Dim sql As New StringBuilder
        sql.Append("select p.id, p.nome, p.n_identificador, c.descricao as classificacao ")
        sql.Append("from pessoas p left join classificacoes c on c.id = p.classificacao_id ")
        ' Only the Excluido state is left out here.
        sql.Append("where p.estado <> " & CInt(Comum.modPUBLICO.enumSTATUS.Excluido))

        ' The filters combine with AND. For example, ClassificacaoID 5 together with
        ' SomenteVisitante finds nobody.
        If SemVisitantes Then sql.Append(" and p.classificacao_id <> " & CLASSIF_VISITANTE)
        If SomenteVisitante Then sql.Append(" and p.classificacao_id = " & CLASSIF_VISITANTE)
        If ClassificacaoID > 0 Then sql.Append(" and p.classificacao_id = " & ClassificacaoID)

        ' The restriction text is appended after "in" as it is, so it must already be a
        ' parenthesized list.
        Dim restricoes As String = New Comum.Usuarios(DLLSessao).RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If restricoes <> "" Then sql.Append(" and p.classificacao_id in " & restricoes)

        ' Number mode matches either number exactly. Name mode is a case-insensitive contains.
        If optNUMERO.Checked Then
            sql.Append(" and (p.n_identificador = @texto or p.n_provisorio = @texto)")
        Else
            sql.Append(" and upper(p.nome) like upper(@texto)")
        End If
        sql.Append(" order by p.nome")

        Dim consulta As New Comum.Consultas(DLLSessao)
        consulta.PreparaSelectComando(sql.ToString, 0)
        ' One parameter serves both modes. "ana" becomes "%ana%" and matches "Mariana". Empty text
        ' gives "%%" in name mode, which matches every name.
        consulta.Insere_Parametro("@texto", If(optNUMERO.Checked, txtBUSCA.Text.Trim, "%" & txtBUSCA.Text.Trim & "%"), DBA.TiposCampos.Texto)

        dgvGRADE.DataSource = consulta.RetornaSelectComando()
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("nome").HeaderText = "Nome"
        dgvGRADE.Columns("nome").Width = 250
        dgvGRADE.Columns("n_identificador").HeaderText = "Número"
        dgvGRADE.Columns("classificacao").HeaderText = "Classificação"
        DLLSessao.TraduzGrid(dgvGRADE)
    End Sub

    Private Sub Seleciona()
        ' With no current row nothing happens and the form stays open.
        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub

        ' The id column is hidden but still readable from the cell.
        PESSOA_ID = CInt(dgvGRADE.CurrentRow.Cells("id").Value)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Procura()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Seleciona()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        Seleciona()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        ' Reset so that a caller reading PESSOA_ID after Cancelar gets 0.
        PESSOA_ID = 0
        Me.Close()
    End Sub
End Class
