''' <summary>
''' The person reports on one set of person filters: the simple list, the record sheets, holders
''' with their dependants, class members and birthdays (Relatorios.PessoasListagemSimples,
''' PessoasFichaCadastral, DtRelTitularesDependentes, DtRelTurmas, DtRelAniversariantes).
''' </summary>
Public Class frmREL_PESSOAS

    ''' <summary>What is said when the reports refuse a date filter (ResultadoListagemPessoas 1 to 9).</summary>
    Private ReadOnly Recusas() As String = {"",
        "A validade inicial é inválida", "A validade final é inválida", "A validade inicial deve ser menor do que a final",
        "O aniversário inicial é inválido", "O aniversário final é inválido", "O aniversário inicial deve ser menor do que o final",
        "A inclusão inicial é inválida", "A inclusão final é inválida", "A inclusão inicial deve ser menor do que a final"}

    Private Sub frmREL_PESSOAS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        EncheEmpresas(cboEMPRESA)
        EncheClassificacoes(cboCLASSIFICACAO)
        EncheFiltros({lblFILTRO1, lblFILTRO2, lblFILTRO3, lblFILTRO4, lblFILTRO5}, {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5})
        EncheCombo(cboHORARIO, "horarios", "nome", , "Todos")
        EncheCombo(cboNIVEL, "niveis", "descricao", , "Todos")
        EncheCombo(cboTURMA, "turmas", "nome")
        For Each combo In {cboTIPO, cboSITUACAO, cboSITUACAO_FINANCEIRA, cboORDEM}
            combo.SelectedIndex = 0
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim dados As New Clube.Relatorios.stuREL_PESSOAS With {
            .n_identificador = txtN_IDENTIFICADOR.Text,
            .nome = txtNOME.Text,
            .empresa_id = Valor(cboEMPRESA),
            .classificacao_id = Valor(cboCLASSIFICACAO),
            .filtro1_id = Valor(cboFILTRO1), .filtro2_id = Valor(cboFILTRO2), .filtro3_id = Valor(cboFILTRO3),
            .filtro4_id = Valor(cboFILTRO4), .filtro5_id = Valor(cboFILTRO5),
            .situacao = cboSITUACAO.SelectedIndex - 1,
            .horarios_id = Valor(cboHORARIO),
            .nivel_id = Valor(cboNIVEL),
            .TurmaID = Valor(cboTURMA),
            .validade_ini = mskVALIDADE_INI.Text, .validade_fim = mskVALIDADE_FIM.Text,
            .aniversario_ini = mskANIVERSARIO_INI.Text, .aniversario_fim = mskANIVERSARIO_FIM.Text,
            .inclusao_inicio = mskINCLUSAO_INI.Text, .inclusao_fim = mskINCLUSAO_FIM.Text,
            .obs = txtOBS.Text,
            .placa = txtPLACA.Text,
            .situacaoFinanceira = cboSITUACAO_FINANCEIRA.SelectedIndex,
            .ordem = cboORDEM.SelectedIndex}

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim rel As Clube.Relatorios.stuLISTAPESSOAS
        Dim dependentes, titulares, pessoas As Integer
        Dim totais() As Object = {}

        Select Case cboTIPO.SelectedIndex
            Case 0 : rel = relatorio.PessoasListagemSimples(dados, chkPAISAGEM.Checked)
            Case 1 : rel = relatorio.PessoasFichaCadastral(dados)
            Case 2
                rel = relatorio.DtRelTitularesDependentes(dados, dependentes, titulares, pessoas)
                totais = {"TotalDependentes", dependentes, "TotalTitulares", titulares, "TotalPessoas", pessoas}
            Case 3 : rel = relatorio.DtRelTurmas(dados)
            Case Else : rel = relatorio.DtRelAniversariantes(dados)
        End Select

        If rel.resultado <> Clube.Relatorios.ResultadoListagemPessoas.OK Then
            MsgBox(DLLSessao.TraduzPalavra(Recusas(rel.resultado), False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.dt, "", rel.logo, totais)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
