''' <summary>
''' Shows the task and communication notices a caller passes in and, on close, can mark them all as
''' read. CarregarDados binds a DataTable that must have the columns id, tarefa, momento,
''' ultimaExecucao, resultado and tipoTarefa. The Load handler and the grid setup both translate
''' text through the shared DLLSessao. The close handler reads id, resultado and tipoTarefa back
''' from each bound row and sends the row to the matching Comum schedule object.
''' </summary>
Public Class frmAVISO_TAREFAS

#Region " Métodos Públicos "

    Public Sub CarregarDados(ByVal dataTableAvisos As DataTable)
        ' Clearing the columns first drops any earlier layout, so the grid rebuilds its columns
        ' from the new table; each name lookup below throws if the table lacks that column.
        dgvGRADE.Columns.Clear()

        dgvGRADE.DataSource = dataTableAvisos

        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("tarefa").HeaderText = "Tarefas"
        dgvGRADE.Columns("momento").HeaderText = "Agenda"
        dgvGRADE.Columns("ultimaExecucao").HeaderText = "Última Execução"
        dgvGRADE.Columns("resultado").HeaderText = "Resultado"
        dgvGRADE.Columns("tipoTarefa").Visible = False

        dgvGRADE.Columns("tarefa").Width = 150
        dgvGRADE.Columns("momento").Width = 200
        dgvGRADE.Columns("ultimaExecucao").Width = 150
        dgvGRADE.Columns("resultado").Width = 300

        DLLSessao.TraduzGrid(dgvGRADE, False)

    End Sub

#End Region

#Region " Form "

    Private Sub frmAVISO_TAREFAS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

#End Region

#Region " Botões "

    Private Sub btnFECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnFECHAR.Click

        If chkNAOEXIBIRNOVAMENTE.Checked Then

            Dim agendaTarefas As New Comum.AgendaTarefas(DLLSessao)
            Dim agendaComunicacao As New Comum.AgendaComunicacao(DLLSessao)

            ' One structure of each kind is reused for all rows, and every field is overwritten
            ' before each update call.
            Dim avisoTarefa As New Comum.AgendaTarefas.stuAVISOTAREFA
            Dim avisoComunicacao As New Comum.AgendaComunicacao.stuAVISOTAREFA

            ' Rows with tipoTarefa 1 update AgendaTarefas; any other value updates
            ' AgendaComunicacao.
            For Each linhaGrid As DataGridViewRow In dgvGRADE.Rows
                ' Marca que já foi lida na tabela
                If CByte(linhaGrid.Cells("tipoTarefa").Value) = 1 Then
                    avisoTarefa.Lido = True
                    avisoTarefa.ID = CInt(linhaGrid.Cells("id").Value)
                    avisoTarefa.ResultadoExecucao = linhaGrid.Cells("resultado").Value.ToString
                    avisoTarefa.UltimaAtualizacao = DateTime.MinValue

                    agendaTarefas.AtualizaUltimaExecucao(avisoTarefa)
                Else
                    avisoComunicacao.Lido = True
                    avisoComunicacao.ID = CInt(linhaGrid.Cells("id").Value)
                    avisoComunicacao.ResultadoExecucao = linhaGrid.Cells("resultado").Value.ToString
                    avisoComunicacao.UltimaAtualizacao = DateTime.MinValue

                    agendaComunicacao.AtualizaUltimaExecucao(avisoComunicacao)
                End If
            Next
        End If

        ' When the box is unchecked, the form closes without writing anything.
        Me.Close()
    End Sub

#End Region

End Class
