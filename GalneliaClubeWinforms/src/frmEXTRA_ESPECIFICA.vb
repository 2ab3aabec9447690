''' <summary>
''' The periods of one person kept in a table of extra rules (liberacoes_extras, bloqueios_extras):
''' the person's rows, and a new period from the dates, hours, direction (0 always, 1 entry, 2 exit)
''' and devices given (none ticked = every device, as the access server reads a null list). The
''' screens frmLIBERACAOEXTRA_ESPECIFICA and frmBLOQUEIOEXTRA_ESPECIFICA name their table.
''' </summary>
Public Class frmEXTRA_ESPECIFICA

    ''' <summary>
    ''' Zero until InformaPessoa runs, and btnINCLUIR_Click refuses to insert while it is zero.
    ''' </summary>
    Private mPessoaID As Integer
    ''' <summary>
    ''' The translated caption captured at Load. Each InformaPessoa call builds "title - name" from
    ''' it instead of appending to the previous name.
    ''' </summary>
    Private mTitulo As String

    ''' <summary>The table of the periods.</summary>
    Protected Overridable ReadOnly Property Tabela As String
        Get
            ' Derived screens return their own table here, and Carrega, btnINCLUIR_Click and
            ' btnEXCLUIR_Click all build their SQL from it.
            Return ""
        End Get
    End Property

    ''' <summary>The columns the table has besides the common ones.</summary>
    Protected Overridable Sub InsereCampos(ByVal bd As DBA.IDBConnection)
    End Sub

    ''' <summary>Lists the person's periods.</summary>
    Public Sub InformaPessoa(ByVal PessoaID As Integer)
        ' Expects Load to have run already, since the caption is built from mTitulo, which Load
        ' fills.
        mPessoaID = PessoaID
        Me.Text = mTitulo & " - " & New Comum.Pessoas(DLLSessao).RetornaNome(PessoaID)
        Carrega()
    End Sub

    Private Sub Carrega()
        ' Periods come ordered by start date, then by start hour.
        dgvLISTA.DataSource = New Comum.Consultas(DLLSessao).RetornaTabela("select * from " & Tabela & " where pessoa_id = " & mPessoaID.ToString & " order by data_inicio, hora_inicio", 0, False)
        For Each coluna As DataGridViewColumn In dgvLISTA.Columns
            ' Hides keys and audit columns by name: any name ending in id (id, pessoa_id,
            ' criacao_usu_id), and any starting with criacao or alteracao; "equipamentos" stays
            ' visible.
            coluna.Visible = Not (coluna.Name.EndsWith("id") OrElse coluna.Name.StartsWith("criacao") OrElse coluna.Name.StartsWith("alteracao"))
            ' Headers are built from the column name, e.g. data_inicio becomes "Data Inicio", and
            ' TraduzGrid then translates them.
            coluna.HeaderText = StrConv(coluna.Name.Replace("_", " "), VbStrConv.ProperCase)
        Next
        DLLSessao.TraduzGrid(dgvLISTA)
    End Sub

    Private Sub frmEXTRA_ESPECIFICA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        ' Read after TraduzTela so that the stored title is the translated one.
        mTitulo = Me.Text
        ' The selected index is stored as sentido, so the order Sempre, Entrada, Saída must stay
        ' 0, 1, 2.
        cboSENTIDO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Sempre"), DLLSessao.TraduzPalavra("Entrada"), DLLSessao.TraduzPalavra("Saída")})
        cboSENTIDO.SelectedIndex = 0

        ' Bound with id as the value so that btnINCLUIR_Click can read the id of each checked
        ' DataRowView.
        clbEQUIPAMENTOS.DataSource = New Comum.Consultas(DLLSessao).RetornaTabela("select id, descricao from equipamentos order by descricao", 0, False)
        clbEQUIPAMENTOS.DisplayMember = "descricao"
        clbEQUIPAMENTOS.ValueMember = "id"
    End Sub

    ''' <summary>
    ''' The checks run in order and only the first failure is reported, with focus moved to its
    ''' field. The end date and end hour are checked only when their boxes are enabled, which makes
    ''' them optional.
    ''' </summary>
    Private Function Consiste() As Boolean
        Dim controle As Control = Nothing
        Dim mensagem As String = ""

        If Not IsDate(mskDATA_INI.Text) Then
            controle = mskDATA_INI : mensagem = "Preencha a data corretamente"
        ElseIf mskDATA_FIM.Enabled AndAlso Not IsDate(mskDATA_FIM.Text) Then
            controle = mskDATA_FIM : mensagem = "Preencha a data corretamente"
        ElseIf mskDATA_FIM.Enabled AndAlso CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            controle = mskDATA_INI : mensagem = "A data final deve ser maior que a data inicial"
        ElseIf Not IsDate(mskHORA_INI.Text) Then
            controle = mskHORA_INI : mensagem = "Preencha a hora corretamente"
        ElseIf mskHORA_FIM.Enabled AndAlso Not IsDate(mskHORA_FIM.Text) Then
            controle = mskHORA_FIM : mensagem = "Preencha a hora corretamente"
        ElseIf mskHORA_FIM.Enabled AndAlso CDate(mskHORA_INI.Text) > CDate(mskHORA_FIM.Text) Then
            controle = mskHORA_FIM : mensagem = "A hora final deve ser maior que a hora inicial"
        End If

        If controle Is Nothing Then Return True
        MessageBox.Show(DLLSessao.TraduzPalavra(mensagem), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        controle.Focus()
        Return False
    End Function

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        ' Needs a person set through InformaPessoa and fields that pass Consiste.
        If mPessoaID = 0 OrElse Not Consiste() Then Exit Sub

        Dim equipamentos As New List(Of String)
        ' Checked device ids are joined with commas, e.g. ids 3 and 7 give "3,7"; when none is
        ' checked, null is stored.
        For Each item As DataRowView In clbEQUIPAMENTOS.CheckedItems
            equipamentos.Add(item("id").ToString)
        Next

        Dim bd As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(DLLSessao)
        bd.Inicia_Insert(Tabela)
        bd.Insere_Campo("pessoa_id", mPessoaID, DBA.TiposCampos.Inteiro)
        bd.Insere_Campo("data_inicio", CDate(mskDATA_INI.Text), DBA.TiposCampos.Data)
        ' A disabled end field stores null instead of a date; the same holds for hora_fim.
        bd.Insere_Campo("data_fim", If(mskDATA_FIM.Enabled, CObj(CDate(mskDATA_FIM.Text)), DBNull.Value), DBA.TiposCampos.Data)
        ' Hours are kept as HH:mm text, so an entry of 8:05 becomes "08:05".
        bd.Insere_Campo("hora_inicio", CDate(mskHORA_INI.Text).ToString("HH:mm"), DBA.TiposCampos.Texto)
        bd.Insere_Campo("hora_fim", If(mskHORA_FIM.Enabled, CObj(CDate(mskHORA_FIM.Text).ToString("HH:mm")), DBNull.Value), DBA.TiposCampos.Texto)
        bd.Insere_Campo("sentido", cboSENTIDO.SelectedIndex, DBA.TiposCampos.Inteiro)
        bd.Insere_Campo("equipamentos", If(equipamentos.Count = 0, DBNull.Value, CObj(String.Join(",", equipamentos))), DBA.TiposCampos.Texto)
        ' Lets the derived screen add its own columns before Atualiza writes the row.
        InsereCampos(bd)
        bd.Atualiza()

        ' Reloads the grid so the new row shows in its sorted place.
        Carrega()
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        If dgvLISTA.CurrentRow Is Nothing Then Exit Sub

        Dim bd As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(DLLSessao)
        bd.Inicia_Delete(Tabela)
        ' Deletes by the id cell of the current row, which stays readable even though Carrega
        ' hides that column.
        bd.Insere_Where("id", dgvLISTA.CurrentRow.Cells("id").Value, DBA.TiposCampos.Inteiro)
        bd.Atualiza()

        Carrega()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
