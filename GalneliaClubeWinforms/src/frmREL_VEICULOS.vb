''' <summary>
''' The vehicles, listed or grouped by vehicle or by person (Relatorios.DtRelVeiculosListagemSimples,
''' DtRelVeiculosAgrupado).
''' </summary>
Public Class frmREL_VEICULOS
    Inherits frmRELATORIO

    ''' <summary>
    ''' Index 0 is the simple list. Indexes 1 and 2 are sent to DtRelVeiculosAgrupado as 0 and 1.
    ''' </summary>
    Friend cboTIPO As secCOMBOBOX = Escolha(250, "Listagem simples", "Agrupado por veículo", "Agrupado por pessoa")
    Friend txtPLACA As secTEXT = Texto(100)
    Friend txtMARCA As secTEXT = Texto(150)
    Friend txtMODELO As secTEXT = Texto(150)
    Friend txtCOR As secTEXT = Texto(150)

    Public Sub New()
        Linha("Relatório", cboTIPO)
        Linha("Placa", txtPLACA)
        Linha("Marca", txtMARCA)
        Linha("Modelo", txtMODELO)
        Linha("Cor", txtCOR)
        Pessoa()
        Empresa()
        Classificacao()
        Monta("Relatório - Veículos")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Each text is trimmed, so a field holding only spaces counts as empty. The person's id
        ' comes from ValorOuNada rather than Valor. The person, company and classification names
        ' go along with their ids.
        Dim filtros As New Clube.Relatorios.stuREL_VEICULOS With {
            .Placa = txtPLACA.Text.Trim, .Marca = txtMARCA.Text.Trim, .Modelo = txtMODELO.Text.Trim, .Cor = txtCOR.Text.Trim,
            .PessoaID = ValorOuNada(cboPESSOA), .PessoaNome = cboPESSOA.Text,
            .EmpresaID = Valor(cboEMPRESA), .EmpresaNome = cboEMPRESA.Text,
            .ClassificacaoID = Valor(cboCLASSIFICACAO), .ClassificacaoNome = cboCLASSIFICACAO.Text}

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim rel As Clube.Relatorios.stuRELATORIO
        If cboTIPO.SelectedIndex = 0 Then
            rel = relatorio.DtRelVeiculosListagemSimples(filtros)
        Else
            ' Grouped by vehicle (0) or by person (1).
            rel = relatorio.DtRelVeiculosAgrupado(filtros, cboTIPO.SelectedIndex - 1)
        End If

        ' The title adds the chosen report's name. The subtitle and logo come from the report.
        MostraRelatorio(Me.Text & " - " & cboTIPO.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
