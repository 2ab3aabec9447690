''' <summary>
''' The services of one person: every service (menu Serviços) with a tick on those the person is
''' linked to; Salvar writes the ticked ones into pessoas_servicos, from which the monthly
''' receivables are made.
''' </summary>
Public Class frmPESSOA_SERVICOS

    ''' <summary>
    ''' Set by InformaPessoa and read by Salvar, so InformaPessoa must run before Salvar is clicked.
    ''' </summary>
    Private mPessoaID As Integer
    Private dtSERVICOS As DataTable

    ''' <summary>Lists the services, ticking those the person has.</summary>
    Public Sub InformaPessoa(ByVal PessoaID As Integer)
        mPessoaID = PessoaID
        ' The usa column is true when pessoas_servicos has at least one row for this person and
        ' service, so a count of 1 gives true and 0 gives false.
        dtSERVICOS = New Comum.Consultas(DLLSessao).RetornaTabela("select (select count(*) from pessoas_servicos ps where ps.servico_id = s.id and ps.pessoa_id = " & PessoaID.ToString & ") > 0 as usa," &
                                                                  " s.id, s.descricao, s.valor from servicos s order by s.descricao", 0, False)
        dgvSERVICOS.DataSource = dtSERVICOS
        dgvSERVICOS.Columns("id").Visible = False
        For Each coluna As DataGridViewColumn In dgvSERVICOS.Columns
            ' Only the usa tick can be edited, and the other columns are for display.
            coluna.ReadOnly = coluna.Name <> "usa"
        Next
        dgvSERVICOS.Columns("usa").HeaderText = "Usa"
        dgvSERVICOS.Columns("descricao").HeaderText = "Serviço"
        dgvSERVICOS.Columns("descricao").Width = 250
        dgvSERVICOS.Columns("valor").HeaderText = "Valor"
        DLLSessao.TraduzGrid(dgvSERVICOS)
        Me.Text = DLLSessao.TraduzPalavra("Serviços de") & " " & New Comum.Pessoas(DLLSessao).RetornaNome(PessoaID)
    End Sub

    Private Sub frmPESSOA_SERVICOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnSALVAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR.Click
        ' Commits a tick that is still being edited, so it reaches dtSERVICOS before the loop
        ' reads it.
        dgvSERVICOS.EndEdit()
        ' Every link the person has is deleted first, and only ticked rows are inserted again, so
        ' unticked services drop out and none is inserted twice.
        Call New Comum.PessoasServicos(DLLSessao).ExcluirPessoaServico(mPessoaID)

        Dim bd As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(DLLSessao)
        For Each dr As DataRow In dtSERVICOS.Rows
            If CBool(dr("usa")) Then
                bd.Inicia_Insert("pessoas_servicos")
                bd.Insere_Campo("pessoa_id", mPessoaID, DBA.TiposCampos.Inteiro)
                bd.Insere_Campo("servico_id", dr("id"), DBA.TiposCampos.Inteiro)
                ' Each ticked service is written as a separate insert.
                bd.Atualiza()
            End If
        Next
        Me.Close()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
