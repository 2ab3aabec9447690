Imports Galnelia.DBA

''' <summary>
''' Register of table agenda_comunicacao. Beside the grid, the devices the chosen schedule
''' communicates with (agenda_comunicacao_equips, which the task service reads): the ticks of each row the user
''' chose are kept and written at Salvar; those of a deleted schedule go with it.
''' </summary>
Public Class frmAGENDACOMUNICACAO
    Inherits frmTABELA

    Friend WithEvents clbEQUIPAMENTOS As New CheckedListBox With {
        .Name = "clbEQUIPAMENTOS", .Dock = DockStyle.Right, .Width = 200, .CheckOnClick = True, .IntegralHeight = False}

    ''' <summary>The ticks of the rows the user chose, not yet written.</summary>
    Private ReadOnly mMarcados As New Dictionary(Of DataRow, List(Of Integer))
    ''' <summary>The row whose ticks the list shows.</summary>
    Private mLinha As DataRow
    ''' <summary>The devices of each schedule, as written.</summary>
    Private mGravados As ILookup(Of Integer, Integer)

    Public Sub New()
        MyBase.New("agenda_comunicacao", "Agendamento de Comunicação")
        Me.Width += clbEQUIPAMENTOS.Width
        Me.Controls.Add(clbEQUIPAMENTOS)
        Me.Controls.SetChildIndex(clbEQUIPAMENTOS, 1)
    End Sub

    ' Before the base form's Load reads the rows, so the first row shows its ticks.
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        clbEQUIPAMENTOS.DataSource = New Comum.Consultas(DLLSessao).RetornaTabela("select id, descricao from equipamentos order by descricao")
        clbEQUIPAMENTOS.DisplayMember = "descricao"
        clbEQUIPAMENTOS.ValueMember = "id"
        LeGravados()
        MyBase.OnLoad(e)
    End Sub

    Private Sub LeGravados()
        mGravados = New Comum.Consultas(DLLSessao).RetornaTabela("select agenda_id, equipamento_id from agenda_comunicacao_equips").
            Rows.Cast(Of DataRow).ToLookup(Function(l) CInt(l("agenda_id")), Function(l) CInt(l("equipamento_id")))
    End Sub

    Private Sub dgvGRADE_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvGRADE.CurrentCellChanged
        If mLinha IsNot Nothing Then mMarcados(mLinha) = EquipamentosMarcados(clbEQUIPAMENTOS)
        Mostra()
    End Sub

    ''' <summary>Ticks the devices of the current row: as the user left them, else as written.</summary>
    Private Sub Mostra()
        mLinha = TryCast(dgvGRADE.CurrentRow?.DataBoundItem, DataRowView)?.Row
        Dim marcados As IEnumerable(Of Integer) = {}
        If mLinha IsNot Nothing AndAlso mMarcados.ContainsKey(mLinha) Then
            marcados = mMarcados(mLinha)
        ElseIf mLinha IsNot Nothing AndAlso Not IsDBNull(mLinha("id")) Then
            marcados = mGravados(CInt(mLinha("id")))
        End If
        For i = 0 To clbEQUIPAMENTOS.Items.Count - 1
            clbEQUIPAMENTOS.SetItemChecked(i, marcados.Contains(CInt(DirectCast(clbEQUIPAMENTOS.Items(i), DataRowView)("id"))))
        Next
    End Sub

    Protected Overrides Sub AntesDeSalvar(ByVal Dados As DataTable)
        If mLinha IsNot Nothing Then mMarcados(mLinha) = EquipamentosMarcados(clbEQUIPAMENTOS)
    End Sub

    Protected Overrides Sub DepoisDeSalvar(ByVal Salvas As DataTable, ByVal Lidas As DataTable)
        Dim ids = Function(t As DataTable) t.Rows.Cast(Of DataRow).Where(Function(l) Not IsDBNull(l("id"))).Select(Function(l) CInt(l("id")))
        ' The new rows, inserted in their order, took the ids read again that were not there before.
        Dim novos As New Queue(Of Integer)(ids(Lidas).Except(ids(Salvas)).OrderBy(Function(id) id))
        Dim agendas = Salvas.Rows.Cast(Of DataRow).ToDictionary(Function(l) l, Function(l) If(IsDBNull(l("id")), novos.Dequeue, CInt(l("id"))))

        For Each marcados In mMarcados.Where(Function(m) agendas.ContainsKey(m.Key))
            Grava(agendas(marcados.Key), marcados.Value)
        Next
        For Each excluida In mGravados.Select(Function(g) g.Key).Except(ids(Lidas))
            Grava(excluida, {})
        Next
        mMarcados.Clear()
        LeGravados()
        Mostra()
    End Sub

    Private Sub Grava(ByVal AgendaID As Integer, ByVal Equipamentos As IEnumerable(Of Integer))
        Dim bd As IDBConnection = Comum.modPUBLICO.Cria_Database(DLLSessao)
        bd.Inicia_Delete("agenda_comunicacao_equips")
        bd.Insere_Where("agenda_id", AgendaID, TiposCampos.Inteiro)
        bd.Atualiza()
        For Each equipamento In Equipamentos
            bd.Inicia_Insert("agenda_comunicacao_equips")
            bd.Insere_Campo("agenda_id", AgendaID, TiposCampos.Inteiro)
            bd.Insere_Campo("equipamento_id", equipamento, TiposCampos.Inteiro)
            bd.Atualiza()
        Next
    End Sub
End Class
