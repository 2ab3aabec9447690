''' <summary>
''' The people with receivables due before today and not settled, with what they owe
''' (Relatorios.DtContasReceberEmAtraso).
''' </summary>
Public Class frmREL_CONTAS_REC_ATRASO

    Private Sub frmREL_CONTAS_REC_ATRASO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheCombo(cboPESSOA, "pessoas", "nome")
        EncheClassificacoes(cboCLASSIFICACAO)
        EncheCombo(cboTURMA, "turmas", "nome")
        EncheCombo(cboTIPO_SERVICO, "tipos_servicos", "descricao", , "Todos")
        EncheCombo(cboSERVICO, "servicos", "descricao", , "Todos")
        EncheCombo(cboTIPO_PRODUTO, "produtos_tipos", "descricao", , "Todos")
        EncheCombo(cboPRODUTO, "produtos", "descricao", , "Todos")
        cboOPERADOR.SelectedIndex = 0
        cboORDEM.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim filtro As New Clube.Relatorios.stuFILTRO_CONTA_RECEBER_ATRASO With {
            .Pessoa = Valor(cboPESSOA),
            .Classificacao = Valor(cboCLASSIFICACAO),
            .TurmaID = Valor(cboTURMA),
            .TipoServicoID = Valor(cboTIPO_SERVICO),
            .Servico = Valor(cboSERVICO),
            .TipoProdutoID = Valor(cboTIPO_PRODUTO),
            .ProdutoID = Valor(cboPRODUTO),
            .TipoOperador = cboOPERADOR.SelectedIndex,
            .DiasAtraso = CInt(Val(txtDIAS.Text)),
            .Ordenar = cboORDEM.SelectedIndex,
            .Decrescente = chkDECRESCENTE.Checked,
            .PessoasDesligadas = chkDESLIGADAS.Checked}

        MostraRelatorio(Me.Text, New Clube.Relatorios(DLLSessao).DtContasReceberEmAtraso(filtro), "", Nothing)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
