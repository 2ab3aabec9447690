' Handles the sale-closing side of the consumption screen. Products are looked up and added to the
' in-memory item table dtITENS, whose "index" column has to stay equal to each row's position.
' Closing a sale runs ConsisteDados first, which checks the person, asks for any consumption
' password, sets the paid flag from the payment form and checks stock. Then each item row becomes
' a receivable, a cash payment when paid, and a negative stock movement, and a ticket can be
' printed. The rest of the file polls unread messages, switches user, opens options and reports,
' and starts a fingerprint lookup.
Imports Galnelia.Comum
Imports Galnelia.Clube

Partial Public Class frmCONSUMO_PRINCIPAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every loss of focus, whether by tab or click, so the typed code is always resolved
    ''' to a product id before LocalizaProduto is called.
    ''' </summary>
    Private Sub txtPRODUTO_CODIGO_LostFocus(sender As Object, e As EventArgs) Handles txtPRODUTO_CODIGO.LostFocus
        Dim dPROD As New Produtos(DLLSessao)
        Dim xPRODUTO_ID As Integer = dPROD.RetornaID(txtPRODUTO_CODIGO.Text)
        LocalizaProduto(xPRODUTO_ID)
    End Sub

    Private Sub btnADICIONAR_Click(sender As Object, e As EventArgs) Handles btnADICIONAR.Click
        If Not ConsisteAdd() Then Exit Sub
        ' Columns go in the order index, id, codigo, descricao, valor, quantidade, total. The
        ' index is the row count before adding, so the first row gets 0 and index keeps matching
        ' the row position, which removal relies on. The product id is read from the code box's
        ' Tag.
        dtITENS.Rows.Add(dtITENS.Rows.Count, CInt(txtPRODUTO_CODIGO.Tag), txtPRODUTO_CODIGO.Text, txtPRODUTO_DESCRICAO.Text, CDbl(txtPRODUTO_VALOR.Text), CDbl(txtQUANTIDADE.Text), CDbl(txtTOTAL.Text))
        CalculaTotalVenda()
        LimpaDadosProduto()
        txtPRODUTO_CODIGO.Focus()
    End Sub

    Private Sub btnREMOVER_PRODUTO_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PRODUTO.Click
        If dgvITENS.SelectedRows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione um item para excluir", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir os itens selecionados?", False, False), MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' The indexes come from the grid's "index" cells, not from grid positions, so they point
        ' straight at dtITENS rows.
        Dim lstExcluir As New List(Of Integer)
        For Each DGV_Row As DataGridViewRow In dgvITENS.SelectedRows
            lstExcluir.Add(CInt(DGV_Row.Cells("index").Value))
        Next
        ' Rows are removed from the highest index down so earlier removals don't shift later ones.
        ' With rows 1 and 3 of five selected, row 3 goes first; removing 1 first would move the
        ' old row 3 to position 2.
        lstExcluir.Sort()
        For I As Integer = lstExcluir.Count - 1 To 0 Step -1
            dtITENS.Rows.RemoveAt(lstExcluir.Item(I))
        Next
        ' Renumbering restores index = position, so the next add and the next removal both stay
        ' correct.
        For I = 0 To dtITENS.Rows.Count - 1
            dtITENS.Rows(I)("index") = I
        Next
        Call CalculaTotalVenda()
    End Sub

    Private Sub btnPESQUISA_PRODUTO_Click(sender As Object, e As EventArgs) Handles btnPESQUISA_PRODUTO.Click
        Dim xFRM As New frmCONSUMO_BUSCA_PRODUTO
        xFRM.ShowDialog()
        ' A ProdutoID of zero or less means the search closed without a choice, and the form is
        ' left unchanged.
        If xFRM.ProdutoID > 0 Then LocalizaProduto(xFRM.ProdutoID)
    End Sub

    Private Sub btnPROC_BIO_FECHAR_Click(sender As Object, e As EventArgs) Handles btnPROC_BIO_FECHAR.Click
        pnlPROC_DIGITAL.Visible = False
    End Sub

    Private Sub btnOPCOES_Click(sender As Object, e As EventArgs) Handles btnOPCOES.Click
        Dim xFRM As New frmCONSUMO_OPCOES
        ' Settings are reloaded only when the options dialog returns OK.
        If xFRM.ShowDialog = Windows.Forms.DialogResult.OK Then
            CarregaConfigs()
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first failed check, shows its message and returns False. On success the only
    ''' change to xDADOS is Quitado, which the caller keeps for every item of the sale. Checks run
    ''' in order: person chosen, not a visitor, consumption password, items present, payment form,
    ''' stock.
    ''' </summary>
    Private Function ConsisteDados(ByRef xDADOS As ContasReceber.stuCONTA_RECEBER) As Boolean
        Dim dPESSOA As New Comum.Pessoas(DLLSessao)
        Dim xPESSOA As New Comum.Pessoas.stuPESSOA
        Dim dConsul As New Comum.Consultas(DLLSessao)
        Dim dPROD As New Produtos(DLLSessao)
        Dim xPROD As New Produtos.stuPRODUTO

        If PessoaID = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma pessoa corretamente", False, False), MsgBoxStyle.Exclamation)
            txtBUSCA_NUMERO.Focus()
            Return False
        End If

        ' A person whose classificacao_id is 1 is rejected as a visitor, as the message states.
        If dConsul.TemRegistros("select classificacao_id from pessoas where classificacao_id = 1 and id = " & PessoaID, 1) Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível alterar as contas desta pessoa pois ela é Visitante", False, False), MsgBoxStyle.Exclamation)
            txtBUSCA_NUMERO.Focus()
            Return False
        End If

        ' The password dialog appears only when the person is found and has a non-empty
        ' consumption password. Anything but OK cancels the close.
        If dPESSOA.LocalizarPessoa(PessoaID, xPESSOA) Then
            If Not String.IsNullOrEmpty(xPESSOA.SenhaConsumo) Then
                Dim xFRM As New frmCONSUMO_SENHA
                xFRM.InformarSenha(xPESSOA.SenhaConsumo)
                If xFRM.ShowDialog <> Windows.Forms.DialogResult.OK Then Return False
            End If
        End If

        If dtITENS.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Adicione pelo menos um produto para venda", False, False), MsgBoxStyle.Exclamation)
            txtPRODUTO_CODIGO.Focus()
            Return False
        End If

        ' The paid flag is True only for the cash (AVista) form. It is asked in a dialog preset to
        ' the configured form, or taken straight from the settings; cancelling the dialog cancels
        ' the close.
        If Configs.PerguntarAPrazoAvista Then
            Dim xFRMPGTO As New frmCONSUMO_PERGUNTA_FORMA_PAGTO
            xFRMPGTO.InformaPadrao(Configs.FormaPagamento)
            If xFRMPGTO.ShowDialog = Windows.Forms.DialogResult.OK Then
                xDADOS.Quitado = (xFRMPGTO.FormaDePagamento = ConfigConsumo.TFormaPagamento.AVista)
            Else
                Return False
            End If
        Else
            xDADOS.Quitado = (Configs.FormaPagamento = ConfigConsumo.TFormaPagamento.AVista)
        End If

        ' VERIFICA SE TEM PRODUTOS SUFICIENTES PARA A VENDA
        Dim dtQUANTIDADES As New DataTable
        ' The same product can sit on several lines, so quantities are summed per id before the
        ' stock test. Lines of product 7 with 2 and 3 are checked as 5 against its stock, so two
        ' lines that each fit can't exceed it together.
        dtQUANTIDADES.Columns.Add("id", GetType(Integer))
        dtQUANTIDADES.Columns.Add("quantidade", GetType(Double))
        Dim NDR As DataRow
        For Each xDR As DataRow In dtITENS.Rows
            Dim xROW As Integer = Procura_Item_Datatable(dtQUANTIDADES, "id", xDR("id").ToString)
            ' Procura_Item_Datatable returns -1 when the id isn't in the table yet, and a row
            ' starting at zero is created.
            If xROW = -1 Then
                NDR = dtQUANTIDADES.NewRow
                NDR("id") = xDR("id")
                NDR("quantidade") = 0
                dtQUANTIDADES.Rows.Add(NDR)
            Else
                NDR = dtQUANTIDADES.Rows(xROW)
            End If
            NDR("quantidade") += CDbl(xDR("quantidade"))
        Next
        For Each xDR As DataRow In dtQUANTIDADES.Rows
            ' Products that LocalizarProduto doesn't find are skipped and don't block the sale.
            If dPROD.LocalizarProduto(CInt(xDR("id")), xPROD) Then
                If CDbl(xDR("quantidade")) > xPROD.EstoqueAtual Then
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível fechar a venda pois está faltando", False, False) & " '" & xPROD.Descricao & "' " & DLLSessao.TraduzPalavra("no estoque", False, False), MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Prints the ticket on the receipt printer from the company record with id 1 and from dtITENS.
    ''' If opening communication returns an error text, it is shown and nothing is printed.
    ''' </summary>
    Private Sub ImprimeTicket(xDADOS As ContasReceber.stuCONTA_RECEBER)
        Dim impressora As New Comum.Diebold(DLLSessao)
        'Imprime o cabeçalho da empresa
        Dim Linha As String, Valor_Total As Double, Men_Erro As String = ""
        Valor_Total = 0
        Dim dEMP As New Clube.Empresas(DLLSessao, False, False)
        Dim xEMP As New Clube.Empresas.stuEMPRESA
        dEMP.LocalizarEmpresa(1, xEMP)
        impressora.DesativarLog(Comum.Diebold.TLogCamada.Todos)
        Men_Erro = impressora.AbrirComunicacao(Galnelia.Comum.Diebold.TComunicacao.Impressora, 0)
        If Not String.IsNullOrEmpty(Men_Erro) Then
            MsgBox(Men_Erro, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        impressora.ConfigurarTimeout(2000, 5000)
        impressora.IniciaImpressao()
        impressora.Escrever(xEMP.Nome, Comum.Diebold.TEstiloFonte.Inverso)
        impressora.NovaLinha()
        impressora.Escrever(xEMP.Endereco, Comum.Diebold.TEstiloFonte.Normal)
        impressora.NovaLinha()
        impressora.Escrever(xEMP.Bairro & " - " & xEMP.Cidade & " - " & xEMP.UF, Comum.Diebold.TEstiloFonte.Normal)
        impressora.NovaLinha()
        impressora.Escrever(DLLSessao.TraduzPalavra("CEP", False, False) & ": " & xEMP.CEP & " - " & DLLSessao.TraduzPalavra("Fone", False, False) & ": " & xEMP.Telefone, Comum.Diebold.TEstiloFonte.Normal)
        impressora.NovaLinha()
        impressora.Escrever(DLLSessao.TraduzPalavra("CNPJ", False, False) & ": " & xEMP.CNPJ, Comum.Diebold.TEstiloFonte.Normal)
        impressora.NovaLinha()
        impressora.Escrever(DLLSessao.TraduzPalavra("Inscrição", False, False) & ": " & xEMP.Inscricao, Comum.Diebold.TEstiloFonte.Normal)
        impressora.NovaLinha()
        impressora.NovaLinha()
        impressora.NovaLinha()
        impressora.NovaLinha()

        ' The column widths 8+19+7+7+7 add up to 48, the same width the total line is padded to
        ' below.
        Linha = FormataCampo(DLLSessao.TraduzPalavra("Código", False, False), 8)
        Linha = Linha & FormataCampo(DLLSessao.TraduzPalavra("Descrição", False, False), 19)
        Linha = Linha & FormataCampo(DLLSessao.TraduzPalavra("Valor", False, False), 7)
        Linha = Linha & FormataCampo(DLLSessao.TraduzPalavra("Qtde", False, False), 7)
        Linha = Linha & FormataCampo(DLLSessao.TraduzPalavra("Total", False, False), 7)
        impressora.Escrever(Linha, Comum.Diebold.TEstiloFonte.Inverso)
        impressora.NovaLinha()
        For Each dr As DataRow In dtITENS.Rows
            Linha = FormataCampo(dr("codigo").ToString, 8)
            Linha = Linha & FormataCampo(dr("descricao").ToString, 19)
            Linha = Linha & FormataCampo(Comum.modPUBLICO.AcertaSeparador(CDbl(dr("valor"))), 7)
            Linha = Linha & FormataCampo(Comum.modPUBLICO.AcertaSeparador(CDbl(dr("quantidade"))), 7)
            Linha = Linha & FormataCampo(Comum.modPUBLICO.AcertaSeparador(CDbl(dr("total"))), 7)
            impressora.Escrever(Linha, Comum.Diebold.TEstiloFonte.Normal)
            impressora.NovaLinha()
            Valor_Total = Valor_Total + CDbl(dr("total"))
        Next
        impressora.NovaLinha()
        Linha = DLLSessao.TraduzPalavra("Total", False, False) & ": "
        ' The label is padded so the amount lands in the last 7 of 48 columns. For "Total: " (7
        ' characters), 48 - (7 + 7) = 34 spaces follow it.
        Linha = Linha & StrDup(48 - (Linha.Length + 7), " ")
        impressora.Escrever(Linha, Comum.Diebold.TEstiloFonte.Inverso)
        impressora.Escrever(Comum.modPUBLICO.AcertaSeparador(Valor_Total), Comum.Diebold.TEstiloFonte.Inverso)

        impressora.NovaLinha()
        impressora.NovaLinha()
        impressora.Escrever(DLLSessao.TraduzPalavra("Atendente", False, False) & ": ", Comum.Diebold.TEstiloFonte.Inverso)
        impressora.Escrever(DLLSessao.DadosUsuario.Nome, Comum.Diebold.TEstiloFonte.Normal)

        impressora.NovaLinha()
        impressora.FinalizaImpressao()
        impressora.FecharDispositivo()

    End Sub
    ''' <summary>
    ''' Returns exactly Tamanho characters, cutting longer text and padding shorter text with spaces
    ''' on the right, so ticket columns line up. "Descrição" at width 19 gains 10 spaces.
    ''' </summary>
    Private Function FormataCampo(Campo As String, Tamanho As Integer) As String
        If Campo.Length > Tamanho Then Return Campo.Substring(0, Tamanho)
        Return Campo.PadRight(Tamanho)
    End Function

    Private Sub btnFECHAR_VENDA_Click(sender As Object, e As EventArgs) Handles btnFECHAR_VENDA.Click
        Dim dConsul As New Consultas(DLLSessao)
        Dim dCReceber As New ContasReceber(DLLSessao)
        Dim xCREC As New ContasReceber.stuCONTA_RECEBER
        ' Nothing is written unless every check passes. The button is disabled only after that,
        ' and it is re-enabled at the end even after an exception, because the Catch handles it.
        If Not ConsisteDados(xCREC) Then Exit Sub

        btnFECHAR_VENDA.Enabled = False
        ' For a dependent, the receivable is charged to the holding person from
        ' pessoas_dependentes. Otherwise it is charged to the person themselves. The stock
        ' movement below still uses PessoaID, the person who consumed.
        Using dtPESSOA As DataTable = dConsul.RetornaTabela("select pessoa_id from pessoas_dependentes where dependente_id = " & PessoaID, 0, False)
            If dtPESSOA.Rows.Count > 0 Then
                xCREC.PessoaID = CInt(dtPESSOA.Rows(0)("pessoa_id"))
            Else
                xCREC.PessoaID = PessoaID
            End If
        End Using

        Dim dCParc As New ContasReceberPagamento(DLLSessao)
        Dim xCPARC As New ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO

        Dim dEstoq As New Estoque(DLLSessao)
        Dim xEstoq As New Estoque.stuESTOQUE

        Try
            ' The same xCREC is reused for each item. Its item fields are overwritten on each
            ' pass, while PessoaID and Quitado stay as set before the loop.
            For Each xROW As DataRow In dtITENS.Rows
                xCREC.ProdutoID = CInt(xROW("id"))
                xCREC.ValorUnitario = CSng(xROW("valor"))
                xCREC.Quantidade = CDbl(xROW("quantidade"))
                ' The line value is unit price times quantity, so 4.5 × 2 gives 9.
                xCREC.Valor = CSng(xROW("valor")) * CDbl(xROW("quantidade"))
                xCREC.Vencimento = Now.Date
                ' A failed result only shows its message, and the loop goes on to the next item.
                ' Only an OK result creates the payment and the stock movement for that item.
                Select Case dCReceber.IncluirContaReceber(xCREC, False)
                    Case ContasReceber.ResultadoGravacaoContaReceber.PessoaIDInvalido
                        MsgBox(DLLSessao.TraduzPalavra("Selecione uma pessoa corretamente", False, False), MsgBoxStyle.Exclamation)
                        txtBUSCA_NUMERO.Focus()
                    Case ContasReceber.ResultadoGravacaoContaReceber.ValorInvalido
                        MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Valor", False, False) & "' " & DLLSessao.TraduzPalavra("deve ser positivo", False, False).ToLower, MsgBoxStyle.Exclamation)
                        txtQUANTIDADE.Focus()
                    Case ContasReceber.ResultadoGravacaoContaReceber.UsuarioNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                    Case ContasReceber.ResultadoGravacaoContaReceber.RegistroNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                    Case ContasReceber.ResultadoGravacaoContaReceber.OK
                        'pega codigo novo da conta receber
                        ' The newest of this person, product and user, not one another terminal has just added.
                        Dim xID As Integer
                        Dim dRET As New Consultas(DLLSessao)
                        ' Ordering by id descending and reading row 0 takes the highest matching
                        ' id.
                        dRET.PreparaSelectComando("select id from contas_receber where pessoa_id = @pessoa and produto_id = @produto and criacao_usu_id = @usuario order by id desc", 1)
                        dRET.Insere_Parametro("@pessoa", xCREC.PessoaID, DBA.TiposCampos.Inteiro)
                        dRET.Insere_Parametro("@produto", xCREC.ProdutoID, DBA.TiposCampos.Inteiro)
                        dRET.Insere_Parametro("@usuario", DLLSessao.DadosUsuario.ID, DBA.TiposCampos.Inteiro)
                        Using dtRET As DataTable = dRET.RetornaSelectComando()
                            xID = CInt(dtRET.Rows(0)("id"))
                        End Using

                        'Caso esteja marcado no pos que a venda está quitada, crie parcela tambem no sistema
                        If xCREC.Quitado Then
                            xCPARC.ContaReceberID = xID
                            xCPARC.PagtoTipo = ContasReceberPagamento.TipoPagto.Dinheiro
                            xCPARC.PagtoData = Now.Date
                            xCPARC.PagtoValor = xCREC.Valor
                            xCPARC.ContaCorrenteID = 1
                            dCParc.IncluirContaReceberPagamento(xCPARC)
                        End If

                        ' baixa estoque do produto vendido
                        xEstoq.Data = Now.Date
                        xEstoq.Hora = Now.ToString("HH:mm:ss")
                        xEstoq.ProdutoID = xCREC.ProdutoID
                        ' The quantity is negated so the movement takes stock out: 3 units sold
                        ' are stored as -3.
                        xEstoq.Quantidade = (CDbl(xROW("quantidade"))) * -1
                        xEstoq.TipoOrigem = Estoque.TiposDeOrigemEstoque.Consumo
                        xEstoq.ValorUnitario = CSng(xROW("valor"))
                        xEstoq.PessoaID = PessoaID
                        dEstoq.IncluirEstoque(xEstoq)

                End Select
            Next
            ' Printed after the loop and before the clear handler runs, while dtITENS still holds
            ' the sold items.
            If Configs.ImprimirTicketAoFecharVenda Then ImprimeTicket(xCREC)
        Catch ex As Exception
            GravaErro(ex)
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro inesperado", False, False) & ": " & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' Runs whether the loop finished or raised an exception.
        btnLIMPAR_Click(sender, e)
        txtBUSCA_NUMERO.Focus()
        btnFECHAR_VENDA.Enabled = True
    End Sub

    Private Sub btnRELATORIOS_Click(sender As Object, e As EventArgs) Handles btnRELATORIOS.Click
        Dim xFRM As New frmCONSUMO_RELATORIOS
        xFRM.ShowDialog()
    End Sub

    ''' <summary>
    ''' The timer is stopped during the query and restarted at the end, so the next interval counts
    ''' from when this update finishes.
    ''' </summary>
    Private Sub tmrMSG_Tick(sender As Object, e As EventArgs) Handles tmrMSG.Tick

        tmrMSG.Stop()

        Dim dConsul As New Comum.Consultas(DLLSessao)


        ' Layout is suspended so the text, icon and font changes below are laid out in one pass.
        FlowLayoutPanel1.SuspendLayout()

        ' Counts this user's messages that are not yet read. The label is singular for one, plural
        ' above one, with the count appended.
        Using dtMSG = dConsul.RetornaTabela("select count(id) as c from usuarios_mensagens where destino_id = " & DLLSessao.DadosUsuario.ID.ToString & " and lido = " & dConsul.BooleanSQL(False), 0, False)
            Dim xQuantMSG As Integer = CInt(dtMSG.Rows(0)("c"))
            If xQuantMSG > 0 Then
                If xQuantMSG = 1 Then
                    lnkMENSAGENS.Text = DLLSessao.TraduzPalavra("Mensagem Recebida", False, False)
                Else
                    lnkMENSAGENS.Text = DLLSessao.TraduzPalavra("Mensagens Recebidas", False, False)
                End If
                imgMensagemAviso.Visible = True
                lnkMENSAGENS.Text += " (" & xQuantMSG.ToString & ")"
                ' A new Font is made only when the style actually has to change, not on every
                ' tick.
                If lnkMENSAGENS.Font.Style <> FontStyle.Bold Then lnkMENSAGENS.Font = New Font(lnkMENSAGENS.Font, FontStyle.Bold)
            Else
                imgMensagemAviso.Visible = False
                lnkMENSAGENS.Text = DLLSessao.TraduzPalavra("Mensagens", False, False)
                If lnkMENSAGENS.Font.Style <> FontStyle.Regular Then lnkMENSAGENS.Font = New Font(lnkMENSAGENS.Font, FontStyle.Regular)
            End If
        End Using

        FlowLayoutPanel1.ResumeLayout()

        tmrMSG.Start()

    End Sub

    Private Sub lnkMENSAGENS_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMENSAGENS.LinkClicked
        frmMENSAGENS_USUARIOS.Show()
    End Sub

    ''' <summary>
    ''' After the login dialog closes, the user name and the options button's admin-only access are
    ''' refreshed from the session's current user.
    ''' </summary>
    Private Sub lnkALT_USER_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkALT_USER.LinkClicked
        Dim xFRM As New frmLOGIN
        xFRM.TelaJaAberta = True
        xFRM.ShowDialog()
        lblUSUARIO_NOME.Text = DLLSessao.DadosUsuario.Nome
        btnOPCOES.Enabled = DLLSessao.DadosUsuario.Administrador
    End Sub

    Private Sub imgFOTO_DoubleClick(sender As Object, e As EventArgs) Handles imgFOTO.DoubleClick
        ' Double-clicking without a photo loaded does nothing.
        If imgFOTO.Image Is Nothing Then Exit Sub
        Dim xFRM As New frmDVR_CAPTURAR
        xFRM.AbreFotoPessoa(imgFOTO.Image)
    End Sub

    Private Sub btnTIPO_BIOMETRIA_OK_Click(sender As Object, e As EventArgs) Handles btnTIPO_BIOMETRIA_OK.Click
        ' The combo's selected value is cast to the fingerprint type that is passed on.
        AbreLocalizarBiometria(CType(cboTIPO_BIOMETRIA.SelectedValue, Comum.ScannersDigitais.TiposBiometrias))
    End Sub

    ''' <summary>
    ''' Both buttons are disabled during capture so a second lookup can't start while one is
    ''' running. DoEvents lets the animation panel paint before the capture call, and the panel is
    ''' hidden and the buttons re-enabled only after the captured result has gone through
    ''' TrataTemplate.
    ''' </summary>
    Private Sub AbreLocalizarBiometria(tipo As Comum.ScannersDigitais.TiposBiometrias)
        btnLOCALIZAR_BIO.Enabled = False
        btnTIPO_BIOMETRIA_OK.Enabled = False

        Dim dDIGITAL As New Comum.ScannersDigitais(DLLSessao)
        pnlANI.Visible = True
        pnlANI.BringToFront()
        pnlANI.Refresh()
        Application.DoEvents()
        dDIGITAL.FazerCadastramento = False
        TrataTemplate(dDIGITAL.CapturaUma(tipo, Nothing, 0), tipo)
        pnlANI.Visible = False

        btnTIPO_BIOMETRIA_OK.Enabled = True
        btnLOCALIZAR_BIO.Enabled = True
    End Sub

    Private Sub btnTIPO_BIOMETRIA_FECHAR_Click(sender As Object, e As EventArgs) Handles btnTIPO_BIOMETRIA_FECHAR.Click
        pnlTIPOS_BIOMETRIAS.Visible = False
    End Sub

End Class
