''' <summary>
''' The cheques received for the receivables due or paid in a period (Relatorios.DtRelCheques).
''' </summary>
Public Class frmREL_CHEQUES
    Inherits frmRELATORIO

    ''' <summary>
    ''' SelectedIndex is passed as the date type: 0 for the due date, 1 for the payment date.
    ''' </summary>
    Friend cboTIPO_DATA As secCOMBOBOX = Escolha(130, "Vencimento", "Pagamento")
    Friend cboBANCO As secCOMBOBOX = Tabela("bancos", "descricao", "Todos")
    Friend txtN_CHEQUE As secTEXT = Texto(150)
    ''' <summary>
    ''' These two masks bound the "bom para" range and are read as a pair by LePeriodoOpcional.
    ''' </summary>
    Friend mskBOM_PARA_INI As secMASKED = Mascara()
    Friend mskBOM_PARA_FIM As secMASKED = Mascara()

    Public Sub New()
        Linha("Data", cboTIPO_DATA)
        Periodo()
        Pessoa()
        Linha("Banco", cboBANCO)
        Linha("Nº do cheque", txtN_CHEQUE)
        Faixa("Bom para", mskBOM_PARA_INI, mskBOM_PARA_FIM)
        Monta("Relatório - Cheques")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The report needs at least one filter: the period is always given.
        If Not ConsistePeriodo() Then Exit Sub
        Dim bomParaIni, bomParaFim As Date
        ' The "bom para" range is optional. The handler stops only when LePeriodoOpcional returns
        ' False; otherwise both dates go on to DtRelCheques as it set them.
        If Not LePeriodoOpcional(bomParaIni, bomParaFim, mskBOM_PARA_INI, mskBOM_PARA_FIM) Then Exit Sub

        ' The cheque number is trimmed, so leading or trailing spaces are not part of the value
        ' sent.
        Dim rel = New Clube.Relatorios(DLLSessao).DtRelCheques(cboTIPO_DATA.SelectedIndex, CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), Valor(cboPESSOA),
                                                              Valor(cboBANCO), txtN_CHEQUE.Text.Trim, bomParaIni, bomParaFim)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
