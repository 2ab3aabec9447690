''' <summary>
''' The person's answers to the additional questions (menu Perguntas Adicionais), by group and
''' order; Salvar keeps the answers given (pessoas_respostas), which the registration form prints.
''' </summary>
Public Class frmRESPOSTASADICIONAIS

    ''' <summary>
    ''' Set by Carrega_dados. Salvar deletes and writes the answers under this id, so Carrega_dados
    ''' must run before Salvar.
    ''' </summary>
    Private mPessoaID As Integer
    ''' <summary>
    ''' Bound to the grid. Salvar reads the edited answers back from it, along with each question's
    ''' id.
    ''' </summary>
    Private dtRESPOSTAS As DataTable

    ''' <summary>Lists every question with the person's answer.</summary>
    Public Sub Carrega_dados(ByVal PessoaID As Integer)
        mPessoaID = PessoaID
        ' The left join lists every question, with a null answer where the person has none.
        ' PessoaID is an Integer, so only digits reach the SQL.
        dtRESPOSTAS = New Comum.Consultas(DLLSessao).RetornaTabela("select p.id, p.grupo, p.descricao, r.resposta from perguntas_adicionais p" &
                                                                   " left join pessoas_respostas r on r.pergunta_id = p.id and r.pessoa_id = " & PessoaID.ToString &
                                                                   " order by p.grupo, p.ordem", 0, False)
        dgvRESPOSTAS.DataSource = dtRESPOSTAS
        dgvRESPOSTAS.Columns("id").Visible = False
        ' Every column but resposta is read-only, so the user edits only the answers.
        For Each coluna As DataGridViewColumn In dgvRESPOSTAS.Columns
            coluna.ReadOnly = coluna.Name <> "resposta"
        Next
        dgvRESPOSTAS.Columns("grupo").HeaderText = "Grupo"
        dgvRESPOSTAS.Columns("descricao").HeaderText = "Pergunta"
        dgvRESPOSTAS.Columns("descricao").Width = 200
        dgvRESPOSTAS.Columns("resposta").HeaderText = "Resposta"
        dgvRESPOSTAS.Columns("resposta").Width = 200
        DLLSessao.TraduzGrid(dgvRESPOSTAS)
        Me.Text = DLLSessao.TraduzPalavra("Perguntas Adicionais") & " - " & New Comum.Pessoas(DLLSessao).RetornaNome(PessoaID)
    End Sub

    Private Sub frmRESPOSTASADICIONAIS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnSALVAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR.Click
        ' Commits the cell being edited, so its text is in dtRESPOSTAS before the rows are read.
        dgvRESPOSTAS.EndEdit()
        Dim bd As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(DLLSessao)

        ' The person's whole set of answers is deleted and then rebuilt. An answer cleared in the
        ' grid is not inserted again, so it is removed.
        bd.Inicia_Delete("pessoas_respostas")
        bd.Insere_Where("pessoa_id", mPessoaID, DBA.TiposCampos.Inteiro)
        bd.Atualiza()

        For Each dr As DataRow In dtRESPOSTAS.Rows
            ' A null answer gives "" from ToString, so it is skipped like a blank one. A non-blank
            ' answer is stored untrimmed.
            If dr("resposta").ToString.Trim <> "" Then
                bd.Inicia_Insert("pessoas_respostas")
                bd.Insere_Campo("pessoa_id", mPessoaID, DBA.TiposCampos.Inteiro)
                bd.Insere_Campo("pergunta_id", dr("id"), DBA.TiposCampos.Inteiro)
                bd.Insere_Campo("resposta", dr("resposta").ToString, DBA.TiposCampos.Texto)
                bd.Atualiza()
            End If
        Next
        Me.Close()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
