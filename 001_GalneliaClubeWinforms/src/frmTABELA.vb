Imports System.Data.Common

''' <summary>
''' The screen of a register kept in one table (FORMS.md rule 3): its rows in a grid, where the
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

    Private Sub Carrega()
        mAdaptador = Comum.modPUBLICO.Cria_Database(DLLSessao).RetornaAdaptador(mSQL)
        mDados = New DataTable
        mAdaptador.Fill(mDados)

        ' New rows start unticked: the flag columns are "not null" in the schema.
        For Each coluna As DataColumn In mDados.Columns
            If coluna.DataType Is GetType(Boolean) Then coluna.DefaultValue = False
        Next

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
        ' The grid lets go of the table while its rows are checked and written; a new grid shows them again (under
        ' Mono a grid the user typed a row into keeps that row as its new row: bound again, it would show the saved
        ' rows one short, the last one as the empty new row).
        Dim grade As New DataGridView With {.Name = dgvGRADE.Name, .Dock = dgvGRADE.Dock, .BackgroundColor = dgvGRADE.BackgroundColor,
                                            .ColumnHeadersHeightSizeMode = dgvGRADE.ColumnHeadersHeightSizeMode}
        Controls.Add(grade)
        grade.BringToFront()
        dgvGRADE.Dispose()
        dgvGRADE = grade

        ' A row the grid opened and left as it started is not a row the user added.
        For Each linha As DataRow In mDados.Select("", "", DataViewRowState.Added)
            If mDados.Columns.Cast(Of DataColumn).All(Function(c) IsDBNull(linha(c)) OrElse linha(c).Equals(c.DefaultValue)) Then linha.Delete()
        Next

        Try
            AntesDeSalvar(mDados)
            mAdaptador.Update(mDados)
            Carrega()
            ' As when the screen opens (under Mono the first click from the button into the grid starts no typing).
            dgvGRADE.Focus()
        Catch ex As Exception
            dgvGRADE.DataSource = mDados
            MsgBox(DLLSessao.TraduzPalavra("Não foi possível salvar", False, False) & ": " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
