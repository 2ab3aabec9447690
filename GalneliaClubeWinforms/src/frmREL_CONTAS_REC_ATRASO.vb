''' <summary>
''' The people with receivables due before today and not settled, with what they owe
''' (Relatorios.DtContasReceberEmAtraso).
''' </summary>
Public Class frmREL_CONTAS_REC_ATRASO
    Inherits frmRELATORIO

    Friend cboTIPO_SERVICO As secCOMBOBOX = Tabela("tipos_servicos", "descricao", "Todos")
    Friend cboSERVICO As secCOMBOBOX = Tabela("servicos", "descricao", "Todos")
    Friend cboTIPO_PRODUTO As secCOMBOBOX = Tabela("produtos_tipos", "descricao", "Todos")
    Friend cboPRODUTO As secCOMBOBOX = Tabela("produtos", "descricao", "Todos")
    ''' <summary>
    ''' The operator index goes to TipoOperador: 0 for at least, 1 for at most, 2 for exactly the
    ''' days in txtDIAS.
    ''' </summary>
    Friend cboOPERADOR As secCOMBOBOX = Escolha(130, "Maior ou igual a", "Menor ou igual a", "Igual a")
    Friend txtDIAS As secTEXT = Texto(50)
    Friend cboORDEM As secCOMBOBOX = Escolha(130, "Nome", "Matrícula", "Valor em atraso")
    Friend chkDECRESCENTE As CheckBox = Marca("Decrescente", 112)
    Friend chkDESLIGADAS As CheckBox = Marca("Incluir pessoas desligadas", 232)

    Public Sub New()
        Pessoa()
        Classificacao()
        Turma()
        Linha("Tipo de serviço", cboTIPO_SERVICO)
        Linha("Serviço", cboSERVICO)
        Linha("Tipo de produto", cboTIPO_PRODUTO)
        Linha("Produto", cboPRODUTO)
        Linha("Dias em atraso", cboOPERADOR, txtDIAS)
        Linha("Ordem", cboORDEM, chkDECRESCENTE)
        Linha("", chkDESLIGADAS)
        Monta("Relatório - Contas a Receber em Atraso")
    End Sub

    ''' <summary>
    ''' No period is checked here; the filter is built straight from the boxes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Val reads the leading number and gives 0 for blank or non-numeric text. So "15 dias"
        ' becomes 15 days, and an empty box becomes 0 days.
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

        ' The result is passed directly as the table, with an empty subtitle and no logo.
        MostraRelatorio(Me.Text, New Clube.Relatorios(DLLSessao).DtContasReceberEmAtraso(filtro), "", Nothing)
    End Sub

End Class
