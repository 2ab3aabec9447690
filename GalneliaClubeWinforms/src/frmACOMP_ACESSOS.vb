Imports Galnelia.Comum.modPUBLICO

''' <summary>
''' Live access monitor (menu Relatórios > Acompanhamentos): the newest accesses and events of the
''' chosen devices and rooms, newest on top; a timer adds the new ones as they come. A double-click
''' opens the access or event (frmACOMP_ACESSOS_DADOS); an access of a person with a specific popup
''' message opens it (frmACOMP_ACESSOS_AVISO).
''' </summary>
Public Class frmACOMP_ACESSOS

    Private WithEvents objRELATORIOS As Clube.Relatorios
    Private dtGRADE As DataTable
    Private UltimoAcesso As Integer
    Private UltimoRegEvento As Integer
    Private UsarMascaraNIdentificador As Boolean

    Private Sub frmACOMP_ACESSOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        objRELATORIOS = New Clube.Relatorios(DLLSessao)
        UsarMascaraNIdentificador = DLLSessao.LerConfig("UsarMascaraNIdentificador").Equals("True")

        EncheEquipamentos(clbEQUIPAMENTOS)
        With clbAMBIENTES
            .DataSource = New Comum.Consultas(DLLSessao).RetornaTabela("select id, descricao from ambientes order by descricao")
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        Inicia()
    End Sub

    ''' <summary>The ids checked in the list, as "1,2" (empty: no filter).</summary>
    Private Shared Function Marcados(ByVal Lista As CheckedListBox) As String
        Return String.Join(",", EquipamentosMarcados(Lista))
    End Function

    ''' <summary>Fills the grid with the newest rows under the filters and polls from the last access and event on.</summary>
    Private Sub Inicia()
        tmrACESSOS.Stop()

        UltimoAcesso = objRELATORIOS.AcompanhamentosUltimoAcesso()
        UltimoRegEvento = objRELATORIOS.AcompanhamentosUltimoRegEventos()

        dtGRADE = objRELATORIOS.dtAcompanhamentos(chkNAO_LIBERADOS.Checked, Marcados(clbEQUIPAMENTOS), Marcados(clbAMBIENTES), UltimoAcesso, CInt(numREGISTROS.Value))
        If UsarMascaraNIdentificador Then OcultaColuna(dtGRADE, "n_identificador")
        MostraGrade()

        tmrACESSOS.Start()
    End Sub

    Private Sub tmrACESSOS_Tick(sender As Object, e As EventArgs) Handles tmrACESSOS.Tick
        tmrACESSOS.Stop()

        Dim DT As DataTable = objRELATORIOS.dtAcompanhamentos(chkNAO_LIBERADOS.Checked, Marcados(clbEQUIPAMENTOS), Marcados(clbAMBIENTES), UltimoAcesso, CInt(numREGISTROS.Value), True)
        ' Timer rows come in ascending id: the last one is the newest access.
        If DT.Rows.Count > 0 Then UltimoAcesso = CInt(DT.Rows(DT.Rows.Count - 1)("id"))

        dtGRADE = objRELATORIOS.AcompanhamentosDtAvisos(dtGRADE, DT, UsarMascaraNIdentificador, UltimoRegEvento, CInt(numREGISTROS.Value), Marcados(clbEQUIPAMENTOS))
        MostraGrade()

        tmrACESSOS.Start()
    End Sub

    Private Sub objRELATORIOS_UltimoRegistroID(ByVal id As Integer) Handles objRELATORIOS.UltimoRegistroID
        UltimoRegEvento = id
    End Sub

    Private Sub objRELATORIOS_GeraAviso(ByVal id As Integer) Handles objRELATORIOS.GeraAviso
        Dim MensagemID As Integer = objRELATORIOS.AcompanhamentosTestaMostraAviso(id)

        If MensagemID > 0 Then
            Dim frm As New frmACOMP_ACESSOS_AVISO
            frm.Show()
            frm.ExibirAviso(MensagemID)
        End If
    End Sub

    ''' <summary>Binds the grid to the table when the merge gave a new one, with the visible columns titled; fits the columns to the rows.</summary>
    Private Sub MostraGrade()
        If dgvACESSOS.DataSource IsNot dtGRADE Then
            dgvACESSOS.DataSource = dtGRADE

            For Each coluna As DataGridViewColumn In dgvACESSOS.Columns
                coluna.Visible = False
            Next

            Dim titulos As New Dictionary(Of String, String) From {
                {"data", "Data"}, {"hora_formatada", "Hora"},
                {"n_identificador", DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")},
                {"nome", "Nome"}, {"tipo", "Descrição"}, {"equipamento", "Equipamento"}}

            ' From the last to the first, each moved to the front: they end in the order listed.
            For Each titulo In titulos.Reverse
                If dgvACESSOS.Columns.Contains(titulo.Key) Then
                    With dgvACESSOS.Columns(titulo.Key)
                        .HeaderText = titulo.Value
                        .Visible = True
                        .DisplayIndex = 0
                    End With
                End If
            Next

            dgvACESSOS.Columns("data").DefaultCellStyle.Format = "dd/MM/yyyy"
            DLLSessao.TraduzGrid(dgvACESSOS)
        End If

        dgvACESSOS.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
    End Sub

    ''' <summary>Denied accesses in red; urgent events on yellow.</summary>
    Private Sub dgvACESSOS_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvACESSOS.CellFormatting
        If e.RowIndex < 0 Then Exit Sub
        Dim linha As DataRowView = TryCast(dgvACESSOS.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If linha Is Nothing Then Exit Sub

        If CBool(linha("negado")) Then e.CellStyle.ForeColor = Color.Red
        If CBool(linha("urgente")) Then e.CellStyle.BackColor = Color.Yellow
    End Sub

    Private Sub dgvACESSOS_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvACESSOS.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub

        Dim linha As DataRowView = DirectCast(dgvACESSOS.Rows(e.RowIndex).DataBoundItem, DataRowView)
        Dim frm As New frmACOMP_ACESSOS_DADOS

        ' Shown first: its Load translates the texts, the data come after.
        Abre_Form(frm)
        If CBool(linha("evento")) Then
            frm.Carrega_Dados_EventosRegistros(CInt(linha("id")))
        Else
            frm.Carrega_Dados(CInt(linha("id")))
        End If
    End Sub

    Private Sub btnATUALIZAR_Click(sender As Object, e As EventArgs) Handles btnATUALIZAR.Click
        Inicia()
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmACOMP_ACESSOS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        tmrACESSOS.Stop()
    End Sub
End Class
