''' <summary>
''' The numbers the people used in a period, by the start or the end of each use
''' (Relatorios.DtRelNumerosUtilizados).
''' </summary>
Public Class frmREL_HISTORICO_NUMEROS
    Inherits frmRELATORIO

    ''' <summary>
    ''' Passed as the date type: 0 for the start of use, 1 for the end of use.
    ''' </summary>
    Friend cboTIPO_DATA As secCOMBOBOX = Escolha(130, "Início do uso", "Fim do uso")
    ''' <summary>
    ''' Index 0 selects the identifier number and 1 the provisional number. txtNUMERO is sent
    ''' alongside this type.
    ''' </summary>
    Friend cboTIPO_NUMERO As secCOMBOBOX = Escolha(130, "Nº Identificador", "Nº Provisório")
    Friend txtNUMERO As secTEXT = Texto(114)
    Friend chkDESLIGADAS As CheckBox = Marca("Incluir pessoas desligadas", 232)

    Public Sub New()
        Linha("Data", cboTIPO_DATA)
        Periodo()
        Pessoa()
        Linha("Número", cboTIPO_NUMERO, txtNUMERO)
        Linha("", chkDESLIGADAS)
        Monta("Relatório - Histórico de Números Usados")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Not ConsistePeriodo() Then Exit Sub

        ' The person is read with ValorOuNada rather than Valor, and the number text is passed
        ' exactly as typed.
        Dim rel = New Clube.Relatorios(DLLSessao).DtRelNumerosUtilizados(cboTIPO_DATA.SelectedIndex, cboTIPO_NUMERO.SelectedIndex, CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text),
                                                                        ValorOuNada(cboPESSOA), cboPESSOA.Text, txtNUMERO.Text, chkDESLIGADAS.Checked)
        MostraRelatorio(Me.Text, rel.DT, rel.Subtitulo, rel.Logo)
    End Sub

End Class
