Imports System.Globalization

''' <summary>
''' Reads a bank return file by a layout of boletos_retornos_layouts: each detail line (the one holding detalhe_valor
''' at detalhe_posicao; every line when it is empty) gives the number of the receivable (contas_receber.id), the
''' payment date (in data_formato) and the amount paid (with valor_decimais implied decimals), each at its 1-based
''' position and size. frmBOLETOS_RETORNOS_RESULTADO shows them; on Continuar each valid line is paid.
''' </summary>
Public Class frmBOLETOS_RETORNOS

    Private Sub frmBOLETOS_RETORNOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        Dim consulta As New Comum.Consultas(DLLSessao)
        ' The layout id becomes the combo's SelectedValue, which LerArquivo uses to load the full
        ' layout row.
        cboLAYOUT.DataSource = consulta.RetornaTabela("select id, descricao from boletos_retornos_layouts order by descricao", 0, False)
        cboLAYOUT.DisplayMember = "descricao"
        cboLAYOUT.ValueMember = "id"
    End Sub

    Private Sub btnARQUIVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnARQUIVO.Click
        Using abrir As New OpenFileDialog()
            abrir.Filter = DLLSessao.TraduzPalavra("Arquivos de retorno") & "|*.ret; *.txt|" & DLLSessao.TraduzPalavra("Todos os arquivos") & "|*.*"
            If abrir.ShowDialog() = Windows.Forms.DialogResult.OK Then txtARQUIVO.Text = abrir.FileName
        End Using
    End Sub

    Private Sub btnPROCESSAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCESSAR.Click
        ' SelectedValue is Nothing when the table has no layouts or none is chosen.
        If cboLAYOUT.SelectedValue Is Nothing Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione um layout corretamente"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Exists also returns False for an empty or invalid path, so this check covers a blank
        ' text box.
        If Not IO.File.Exists(txtARQUIVO.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione o arquivo corretamente"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim dados As DataTable = LerArquivo(CInt(cboLAYOUT.SelectedValue), txtARQUIVO.Text)
        ' No rows means every line was blank or failed the detail marker test.
        If dados.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Nenhum pagamento encontrado no arquivo"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The dialog shows every row, valid or not; any result other than OK leaves without
        ' recording a payment.
        Using resultado As New frmBOLETOS_RETORNOS_RESULTADO
            resultado.CarregaDados(dados)
            If resultado.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        End Using

        Dim pagamentos As New Comum.ContasReceberPagamento(DLLSessao)
        Dim quantidade As Integer
        ' Only rows that passed every check are paid, each as a cash payment with the date and
        ' amount read from the file.
        For Each linha As DataRow In dados.Select("linha_valida = true")
            pagamentos.IncluirContaReceberPagamento(New Comum.ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO With {
                .ContaReceberID = CInt(linha("numero_conta")),
                .PagtoData = CDate(linha("data_pagamento")),
                .PagtoValor = CDbl(linha("valor_pagamento")),
                .PagtoTipo = Comum.ContasReceberPagamento.TipoPagto.Dinheiro})
            ' Counts only the payments sent, so invalid rows shown in the dialog are not included.
            quantidade += 1
        Next

        MsgBox(DLLSessao.TraduzPalavra("Pagamentos registrados") & ": " & quantidade.ToString, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' A row per detail line with the columns frmBOLETOS_RETORNOS_RESULTADO shows; linha_valida when the receivable
    ''' exists and is open and the date and amount read.
    ''' </summary>
    Private Function LerArquivo(ByVal LayoutID As Integer, ByVal Arquivo As String) As DataTable
        Dim consulta As New Comum.Consultas(DLLSessao)
        ' The whole layout row is kept so that Campo can read each field's _posicao and _tamanho
        ' columns from it.
        Dim layout As DataRow = consulta.RetornaTabela("select * from boletos_retornos_layouts where id = " & LayoutID.ToString, 0, False).Rows(0)
        Dim detalhe As String = layout("detalhe_valor").ToString

        Dim dados As New DataTable
        dados.Columns.Add("numero_conta", GetType(Integer))
        dados.Columns.Add("data_pagamento", GetType(Date))
        dados.Columns.Add("valor_pagamento", GetType(Decimal))
        dados.Columns.Add("nome_pessoa", GetType(String))
        dados.Columns.Add("data_vencimento", GetType(Date))
        dados.Columns.Add("valor", GetType(Decimal))
        dados.Columns.Add("linha_valida", GetType(Boolean))

        For Each texto As String In IO.File.ReadAllLines(Arquivo)
            If texto.Trim = "" Then Continue For
            ' Mid is 1-based: with detalhe_valor "1" at detalhe_posicao 1, only lines starting
            ' with "1" are kept; an empty detalhe_valor keeps every non-blank line.
            If detalhe <> "" AndAlso Mid(texto, CInt(layout("detalhe_posicao")), detalhe.Length) <> detalhe Then Continue For

            Dim linha As DataRow = dados.NewRow
            Dim numero As Integer
            Dim data As Date
            Dim valor As Decimal
            ' The date must match data_formato exactly under invariant culture; a mismatch leaves
            ' data_pagamento null and the row invalid.
            Dim leuData As Boolean = Date.TryParseExact(Campo(texto, layout, "data"), layout("data_formato").ToString, CultureInfo.InvariantCulture, DateTimeStyles.None, data)
            Dim leuValor As Boolean = Decimal.TryParse(Campo(texto, layout, "valor"), NumberStyles.Number, CultureInfo.InvariantCulture, valor)
            Dim aberta As Boolean = False

            If leuData Then linha("data_pagamento") = data
            ' valor_decimais gives the implied decimal places: raw "0000012345" with 2 gives 12345
            ' / 10^2 = 123.45.
            If leuValor Then linha("valor_pagamento") = valor / CDec(10 ^ CInt(layout("valor_decimais")))
            ' A non-numeric number leaves numero_conta null and aberta False, so the row is shown
            ' but not paid.
            If Integer.TryParse(Campo(texto, layout, "numero"), numero) Then
                linha("numero_conta") = numero
                Using conta As DataTable = consulta.RetornaTabela("select p.nome, cr.vencimento, cr.valor, cr.quitado from contas_receber cr inner join pessoas p on p.id = cr.pessoa_id where cr.id = " & numero.ToString, 0, False)
                    ' With no receivable for the number, the name, due date and value stay null
                    ' and aberta stays False.
                    If conta.Rows.Count > 0 Then
                        linha("nome_pessoa") = conta.Rows(0)("nome")
                        linha("data_vencimento") = conta.Rows(0)("vencimento")
                        linha("valor") = conta.Rows(0)("valor")
                        ' A settled receivable (quitado True) makes the row invalid and prevents a
                        ' second payment.
                        aberta = Not CBool(conta.Rows(0)("quitado"))
                    End If
                End Using
            End If

            ' Invalid rows are still added so the result dialog can show why a line was skipped.
            linha("linha_valida") = aberta AndAlso leuData AndAlso leuValor
            dados.Rows.Add(linha)
        Next

        Return dados
    End Function

    ''' <summary>The text of a field of the line: its columns &lt;nome&gt;_posicao (from 1) and &lt;nome&gt;_tamanho of the layout.</summary>
    Private Function Campo(ByVal Texto As String, ByVal Layout As DataRow, ByVal Nome As String) As String
        ' Position 10 with size 5 reads characters 10 to 14; a shorter line yields fewer or no
        ' characters, and Trim removes the padding.
        Return Mid(Texto, CInt(Layout(Nome & "_posicao")), CInt(Layout(Nome & "_tamanho"))).Trim
    End Function

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
