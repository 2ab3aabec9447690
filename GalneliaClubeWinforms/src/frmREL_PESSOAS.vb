''' <summary>
''' The person reports on one set of person filters: the simple list, the record sheets, holders
''' with their dependants, class members and birthdays (Relatorios.PessoasListagemSimples,
''' PessoasFichaCadastral, DtRelTitularesDependentes, DtRelTurmas, DtRelAniversariantes).
''' </summary>
Public Class frmREL_PESSOAS
    Inherits frmRELATORIO

    ''' <summary>What is said when the reports refuse a date filter (ResultadoListagemPessoas 1 to 9).</summary>
    Private ReadOnly Recusas() As String = {"",
        "A validade inicial é inválida", "A validade final é inválida", "A validade inicial deve ser menor do que a final",
        "O aniversário inicial é inválido", "O aniversário final é inválido", "O aniversário inicial deve ser menor do que o final",
        "A inclusão inicial é inválida", "A inclusão final é inválida", "A inclusão inicial deve ser menor do que a final"}

    ''' <summary>
    ''' btnOK_Click picks the report by this index: 0 is the simple list, 1 the record sheet, 2
    ''' holders and dependants, 3 classes, and any other the birthdays. Paisagem reaches only the
    ''' simple list.
    ''' </summary>
    Friend cboTIPO As secCOMBOBOX = Escolha(250, "Listagem simples", "Ficha cadastral", "Titulares e dependentes", "Turmas", "Aniversariantes")
    Friend chkPAISAGEM As CheckBox = Marca("Paisagem", 88)
    Friend txtN_IDENTIFICADOR As secTEXT = Texto(150)
    Friend txtNOME As secTEXT = Texto(250)
    ''' <summary>
    ''' Sent as SelectedIndex - 1, so Todas becomes -1, Ativo 0, Bloqueado 1, Livre 2 and Desligado
    ''' 3.
    ''' </summary>
    Friend cboSITUACAO As secCOMBOBOX = Escolha(250, "Todas", "Ativo", "Bloqueado", "Livre", "Desligado")
    Friend cboHORARIO As secCOMBOBOX = Tabela("horarios", "nome", "Todos")
    Friend cboNIVEL As secCOMBOBOX = Tabela("niveis", "descricao", "Todos")
    Friend mskVALIDADE_INI As secMASKED = Mascara()
    Friend mskVALIDADE_FIM As secMASKED = Mascara()
    ''' <summary>
    ''' Birthdays are typed as day and month only, with no year.
    ''' </summary>
    Friend mskANIVERSARIO_INI As secMASKED = Mascara("##/##", 45)
    Friend mskANIVERSARIO_FIM As secMASKED = Mascara("##/##", 45)
    Friend mskINCLUSAO_INI As secMASKED = Mascara()
    Friend mskINCLUSAO_FIM As secMASKED = Mascara()
    Friend txtOBS As secTEXT = Texto(250)
    Friend txtPLACA As secTEXT = Texto(100)
    ''' <summary>
    ''' Sent as its index: 0 is everyone, 1 only those cleared, 2 only those blocked.
    ''' </summary>
    Friend cboSITUACAO_FINANCEIRA As secCOMBOBOX = Escolha(250, "Todos", "Somente liberados", "Somente bloqueados")
    ''' <summary>
    ''' The order goes as the item's position, so the items must keep their positions.
    ''' </summary>
    Friend cboORDEM As secCOMBOBOX = Escolha(250, "Nome", "Nº Identificador", "Horário", "Classificação", "Nível de acesso", "Situação", "Validade", "Empresa", "Aniversário")

    Public Sub New()
        Linha("Relatório", cboTIPO, chkPAISAGEM)
        Linha("Nº Identificador", txtN_IDENTIFICADOR)
        Linha("Nome", txtNOME)
        Empresa()
        Classificacao()
        Linha("Situação", cboSITUACAO)
        Linha("Horário", cboHORARIO)
        Linha("Nível de acesso", cboNIVEL)
        Turma()
        Faixa("Validade", mskVALIDADE_INI, mskVALIDADE_FIM)
        Faixa("Aniversário", mskANIVERSARIO_INI, mskANIVERSARIO_FIM)
        Faixa("Inclusão", mskINCLUSAO_INI, mskINCLUSAO_FIM)
        Linha("Observação", txtOBS)
        Linha("Placa", txtPLACA)
        Linha("Situação financeira", cboSITUACAO_FINANCEIRA)
        Linha("Ordem", cboORDEM)
        Filtros()
        Monta("Relatório - Pessoas")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The date ranges are sent as the masked text, not as dates, and this form never calls
        ' ConsistePeriodo on them. The report itself judges them and answers through
        ' rel.resultado.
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
        ' These counts stay zero unless the holders-and-dependants report sets them. totais stays
        ' an empty array for every other report.
        Dim dependentes, titulares, pessoas As Integer
        Dim totais() As Object = {}

        Select Case cboTIPO.SelectedIndex
            Case 0 : rel = relatorio.PessoasListagemSimples(dados, chkPAISAGEM.Checked)
            Case 1 : rel = relatorio.PessoasFichaCadastral(dados)
            Case 2
                rel = relatorio.DtRelTitularesDependentes(dados, dependentes, titulares, pessoas)
                ' Name and value pairs for MostraRelatorio: each total's name is followed by its
                ' count.
                totais = {"TotalDependentes", dependentes, "TotalTitulares", titulares, "TotalPessoas", pessoas}
            Case 3 : rel = relatorio.DtRelTurmas(dados)
            Case Else : rel = relatorio.DtRelAniversariantes(dados)
        End Select

        ' Any result other than OK is used as an index into Recusas. For example, a result of 6
        ' shows "O aniversário inicial deve ser menor do que o final", translated, and no report
        ' is shown.
        If rel.resultado <> Clube.Relatorios.ResultadoListagemPessoas.OK Then
            MsgBox(DLLSessao.TraduzPalavra(Recusas(rel.resultado), False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The title joins the form's title with the chosen report's name. These reports get an
        ' empty subtitle.
        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.dt, "", rel.logo, totais)
    End Sub

End Class
