' Lets the user edit a custom report's SQL command and set the type of each parameter that the
' command yields. InformarDados copies the caller's data into a working DadosSql, carries over
' parameter types by name, and fills the text box and grid. Editing the text sets a flag. When the
' text box loses focus, the command is reparsed and the grid rebuilt, or the error is shown and
' the command marked invalid. Concluir writes the working DadosSql back to the caller's object
' only after validation; Cancelar closes and leaves that object untouched.
Imports Galnelia.Comum
Imports Galnelia.Comum.RelatoriosPersonalizados

Public Class frmREL_PERSONALIZADOS_DADOS_SQL

    Private _alterouComandoSql As Boolean
    Private _ehComandoSqlValido As Boolean
    ''' <summary>
    ''' Working copy that the form edits; InformarDados replaces it with a fresh instance.
    ''' </summary>
    Private _dadosRelatorio As New DadosRelatorioPersonalizado With {.DadosSql = New DadosSql(DLLSessao)}
    ''' <summary>
    ''' Caller's object, which receives the edited DadosSql on Concluir; when it is Nothing,
    ''' Concluir only closes the form.
    ''' </summary>
    Private _dadosOriginais As DadosRelatorioPersonalizado

    Public Sub InformarDados(dados As DadosRelatorioPersonalizado)
        _dadosOriginais = dados
        _dadosRelatorio = New DadosRelatorioPersonalizado With {.DadosSql = New DadosSql(DLLSessao)}
        _dadosRelatorio.DadosSql.InformarComandoSql(dados.DadosSql.ComandoSql)

        ' InformarComandoSql rebuilds the parameter list from the command, so this loop restores
        ' previously chosen types by matching names; original parameters with no match are
        ' dropped.
        For Each item As DadosSql.Coluna In dados.DadosSql.Parametros
            Dim edtNome = item.Nome
            Dim col = _dadosRelatorio.DadosSql.Parametros.FirstOrDefault(Function(x) x.Nome = edtNome)
            If col IsNot Nothing Then
                col.Tipo = item.Tipo
            End If
        Next

        txtSQL.Text = dados.DadosSql.ComandoSql
        AtualizarGradeParametros()

        ' Assigning txtSQL.Text raises TextChanged and sets the flag, so it is cleared here to
        ' keep an unchanged command from being reparsed on LostFocus.
        _alterouComandoSql = False
        _ehComandoSqlValido = True
    End Sub

    Private Sub frmREL_PERSONALIZADOS_SQL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
    End Sub

    Private Sub txtSQL_TextChanged(sender As Object, e As EventArgs) Handles txtSQL.TextChanged
        _alterouComandoSql = True
    End Sub

    Private Sub txtSQL_LostFocus(sender As Object, e As EventArgs) Handles txtSQL.LostFocus
        AtualizarParametros()
    End Sub

    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click
        If ConsistirDados() = False Then
            Exit Sub
        End If

        If _dadosOriginais IsNot Nothing Then
            _dadosOriginais.DadosSql = _dadosRelatorio.DadosSql
        End If
        Me.Close()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub AjustarTela()
        Me.Location = New Point(50, 65)

        DLLSessao.TraduzTela(Me, Nothing, False, False)

        lblSUBTITULO.Left = lblTITULO.Right + 6
    End Sub

    Private Sub AtualizarGradeParametros()
        ' The grid is rebuilt on every reparse, so the combo column from the previous build is
        ' removed first to avoid adding it twice.
        If dgvPARAMETROS.Columns.Count > 0 Then
            dgvPARAMETROS.Columns.Remove("ComboTipo")
        End If

        dgvPARAMETROS.DataSource = _dadosRelatorio.DadosSql.Parametros

        dgvPARAMETROS.Columns("Nome").HeaderText = DLLSessao.TraduzPalavra("Nome", False, False)
        dgvPARAMETROS.Columns("Nome").ReadOnly = True
        dgvPARAMETROS.Columns("Nome").Width = 250

        ' The raw Tipo column is hidden; the combo column edits the same property through
        ' DataPropertyName.
        dgvPARAMETROS.Columns("Tipo").Visible = False

        Dim dataGridCombo As New DataGridViewComboBoxColumn With {
            .DataSource = CriarDatatableTiposDeCampo(),
            .DisplayMember = "descricao",
            .ValueMember = "tipo",
            .Name = "ComboTipo",
            .DataPropertyName = "Tipo",
            .HeaderText = DLLSessao.TraduzPalavra("Tipo", False, False)
        }

        dgvPARAMETROS.Columns.Add(dataGridCombo)
    End Sub

    ''' <summary>
    ''' Each row maps a TiposCampos value to a translated label; for Logico the label joins the
    ''' translated yes and no words with a slash.
    ''' </summary>
    Private Function CriarDatatableTiposDeCampo() As DataTable
        Dim cmbTipo As New DataTable
        cmbTipo.Columns.Add("tipo", GetType(DBA.TiposCampos))
        cmbTipo.Columns.Add("descricao", GetType(String))

        cmbTipo.Rows.Add(DBA.TiposCampos.Texto, DLLSessao.TraduzPalavra("Texto", False, False))
        cmbTipo.Rows.Add(DBA.TiposCampos.Data, DLLSessao.TraduzPalavra("Data", False, False))
        cmbTipo.Rows.Add(DBA.TiposCampos.Inteiro, DLLSessao.TraduzPalavra("Inteiro", False, False))
        cmbTipo.Rows.Add(DBA.TiposCampos.Decimal, DLLSessao.TraduzPalavra("Decimal", False, False))
        cmbTipo.Rows.Add(DBA.TiposCampos.Logico, DLLSessao.TraduzPalavra("Sim", False, False) & "/" & DLLSessao.TraduzPalavra("Não", False, False))

        Return cmbTipo
    End Function

#Region "Consistir Dados"
    Private Function ConsistirDados() As Boolean
        ' Fails when the last parse reported an error or when no command is set.
        If _ehComandoSqlValido = False OrElse String.IsNullOrEmpty(_dadosRelatorio.DadosSql.ComandoSql) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Comando SQL", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
            txtSQL.Focus()
            Return False

        End If

        Return True
    End Function
#End Region

#Region "Total de campos na grade"
    Private Sub AtualizarParametros()
        ' Parses only when the text changed since the last parse; the flag is cleared before
        ' parsing, so a failing command is not parsed again until it is edited.
        If _alterouComandoSql = False Then
            Exit Sub
        End If

        _alterouComandoSql = False

        Dim erro = _dadosRelatorio.DadosSql.InformarComandoSql(txtSQL.Text)

        If String.IsNullOrEmpty(erro) Then
            AtualizarGradeParametros()
            _ehComandoSqlValido = True
        Else
            MsgBox(erro, MsgBoxStyle.Exclamation)
            _ehComandoSqlValido = False
        End If
    End Sub
#End Region

End Class
