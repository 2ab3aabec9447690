Imports System.Data.Common

''' <summary>
''' The screen of a register kept in one table: its rows in a grid, where the
''' user adds, changes and deletes rows; Salvar writes them with parameterised commands
''' (IDBConnection.RetornaAdaptador) and reads the table again. Each register names its table
''' (or its SELECT of one table) and its title.
''' </summary>
Public Class frmTABELA

    Private mSQL As String
    Private mAdaptador As DbDataAdapter
    Private mDados As DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>SQL: the SELECT of the table's rows when not all of them, or not all columns, are shown.</summary>
    Public Sub New(ByVal Tabela As String, ByVal Titulo As String, Optional ByVal SQL As String = "")
        Me.New()
        Me.Name = Me.GetType.Name
        Me.Text = Titulo
        mSQL = If(SQL = "", "select * from " & Tabela & " order by 1", SQL)
    End Sub

    ''' <summary>Where a register changes values before they are written (e.g. a password stored as its hash).</summary>
    Protected Overridable Sub AntesDeSalvar(ByVal Dados As DataTable)
    End Sub

    ''' <summary>Where a register writes what goes with its rows once saved (Salvas: as written, a new row still without its id) and read again (Lidas).</summary>
    Protected Overridable Sub DepoisDeSalvar(ByVal Salvas As DataTable, ByVal Lidas As DataTable)
    End Sub

    Private Sub Carrega()
        mAdaptador = Comum.modPUBLICO.Cria_Database(DLLSessao).RetornaAdaptador(mSQL)
        mDados = New DataTable
        mAdaptador.Fill(mDados)

        ' New rows start unticked: the flag columns are "not null" in the schema.
        For Each coluna As DataColumn In mDados.Columns
            If coluna.DataType Is GetType(Boolean) Then coluna.DefaultValue = False
        Next

        ' The user types a new row into an empty row at the table's end, not into the grid's own new row: Mono's grid,
        ' bound, adds its new row to the table and then enters it again at the end of each edit (an extra row, or the
        ' program ended).
        mDados.Rows.Add(mDados.NewRow())
        dgvGRADE.DataSource = mDados
        If dgvGRADE.Columns.Contains("id") Then dgvGRADE.Columns("id").ReadOnly = True
        DLLSessao.TraduzGrid(dgvGRADE)
    End Sub

    Private Sub frmTABELA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        Carrega()
    End Sub

    Private Sub btnSALVAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR.Click
        dgvGRADE.EndEdit()
        Me.BindingContext(mDados).EndCurrentEdit()

        ' An empty row left as it started is not a row the user added.
        For Each linha As DataRow In mDados.Select("", "", DataViewRowState.Added)
            If mDados.Columns.Cast(Of DataColumn).All(Function(c) IsDBNull(linha(c)) OrElse linha(c).Equals(c.DefaultValue)) Then linha.Delete()
        Next
        ' The rows as the user typed them, given back where the database refuses them.
        Dim digitadas = mDados.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent).ToDictionary(Function(l) l, Function(l) l.ItemArray)

        Try
            AntesDeSalvar(mDados)
            Dim salvas As DataTable = mDados
            mAdaptador.Update(mDados)
            Carrega()
            DepoisDeSalvar(salvas, mDados)
        Catch ex As Exception
            For Each linha As DataRow In digitadas.Keys
                If linha.RowState <> DataRowState.Unchanged Then linha.ItemArray = digitadas(linha)
            Next
            mDados.Rows.Add(mDados.NewRow())
            MsgBox(DLLSessao.TraduzPalavra("Não foi possível salvar", False, False) & ": " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        ' As when the screen opens (under Mono the first click from the button into the grid starts no typing).
        dgvGRADE.Focus()
    End Sub

    Private Sub dgvGRADE_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles dgvGRADE.CellBeginEdit
        If e.RowIndex = dgvGRADE.Rows.Count - 1 Then mDados.Rows.Add(mDados.NewRow())
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
