''' <summary>
''' The accesses of one day, or the day's presence (entries and exits paired per person)
''' (Relatorios.DtAcessosDiario, DtAcessosDiarioRelPresenca).
''' </summary>
Public Class frmACESSODIARIO
    Inherits frmRELATORIO

    ''' <summary>The reader of each line of cboPERIFERICO (Comum.TiposPerifericos; 255: all).</summary>
    Private ReadOnly Perifericos() As Byte = {255, 0, 1, 2, 3, 4, 5, 6, 16, 32, 64}

    ''' <summary>
    ''' Index 0 selects DtAcessosDiario in btnOK_Click, and any other index selects the presence
    ''' report, so the order of these items matters.
    ''' </summary>
    Friend cboTIPO As secCOMBOBOX = Escolha(250, "Acessos do dia", "Presença")
    Friend mskDATA As secMASKED = Mascara()
    ''' <summary>
    ''' SelectedIndex is passed as the access filter: 0 for all, 1 for denied only, 2 for allowed
    ''' only. Reordering the items changes the query.
    ''' </summary>
    Friend cboTIPO_ACESSO As secCOMBOBOX = Escolha(250, "Todos", "Somente negados", "Somente permitidos")
    ''' <summary>
    ''' SelectedIndex is also passed as the direction filter: 0 for all, 1 for entry, 2 for exit, 3
    ''' for no direction.
    ''' </summary>
    Friend cboSENTIDO As secCOMBOBOX = Escolha(250, "Todos", "Somente entrada", "Somente saída", "Sem sentido")
    ''' <summary>
    ''' Items must stay aligned with Perifericos. For example, index 2 "Teclado local" sends 1 and
    ''' index 8 "Pontos de controle" sends 16.
    ''' </summary>
    Friend cboPERIFERICO As secCOMBOBOX = Escolha(250, "Todos", "Nenhum", "Teclado local", "Relógio", "Catraca", "Físico", "Leitor biométrico", "Virtual", "Pontos de controle", "Portais", "Renner")
    ''' <summary>
    ''' Only the daily-access report reads this box. The two boxes below are read only by the
    ''' presence report.
    ''' </summary>
    Friend chkPRIMEIRO_ACESSO As CheckBox = Marca("Somente o primeiro acesso do dia", 280)
    Friend chkSOMENTE_TOTAIS As CheckBox = Marca("Somente totais", 136)
    Friend chkSOMENTE_INCOMPLETOS As CheckBox = Marca("Somente incompletos", 176)

    ''' <summary>
    ''' Inherited helpers add the rows in display order, and Monta runs last. The controls these
    ''' rows supply, such as mskHORA_INI and cboPESSOA, are read in btnOK_Click.
    ''' </summary>
    Public Sub New()
        Linha("Relatório", cboTIPO)
        Linha("Data", mskDATA)
        Horario()
        Pessoa()
        Empresa()
        Classificacao()
        Equipamentos(64)
        Linha("Acessos", cboTIPO_ACESSO)
        Linha("Sentido", cboSENTIDO)
        Linha("Periférico", cboPERIFERICO)
        Linha("", chkPRIMEIRO_ACESSO)
        Linha("", chkSOMENTE_TOTAIS, chkSOMENTE_INCOMPLETOS)
        Filtros()
        Monta("Relatório - Acesso Diário")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' IsDate is checked first so the CDate calls below cannot fail on a half-filled mask. On
        ' failure the user is warned and focus returns to the date.
        If Not IsDate(mskDATA.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA.Focus()
            Exit Sub
        End If

        Dim relatorio As New Clube.Relatorios(DLLSessao)
        ' The marked devices are joined with commas, so devices 3 and 7 give "3,7".
        Dim equipamentos As String = String.Join(",", EquipamentosMarcados(clbEQUIPAMENTOS))
        Dim rel As Clube.Relatorios.stuRELATORIO

        ' Both reports take the date, hours, company, classification, person, devices, filters and
        ' peripheral code, but each takes its own extra options.
        If cboTIPO.SelectedIndex = 0 Then
            rel = relatorio.DtAcessosDiario(CDate(mskDATA.Text), Valor(cboEMPRESA), Valor(cboCLASSIFICACAO), mskHORA_INI.Text, mskHORA_FIM.Text,
                                            Valor(cboPESSOA), cboTIPO_ACESSO.SelectedIndex, cboSENTIDO.SelectedIndex, equipamentos,
                                            Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5),
                                            Perifericos(cboPERIFERICO.SelectedIndex), chkPRIMEIRO_ACESSO.Checked)
        Else
            rel = relatorio.DtAcessosDiarioRelPresenca(CDate(mskDATA.Text), Valor(cboEMPRESA), Valor(cboCLASSIFICACAO), mskHORA_INI.Text, mskHORA_FIM.Text,
                                                       Valor(cboPESSOA), equipamentos, chkSOMENTE_TOTAIS.Checked, chkSOMENTE_INCOMPLETOS.Checked,
                                                       Valor(cboFILTRO1), Valor(cboFILTRO2), Valor(cboFILTRO3), Valor(cboFILTRO4), Valor(cboFILTRO5),
                                                       Perifericos(cboPERIFERICO.SelectedIndex))
        End If

        ' The subtitle is the translated word "Data" followed by the typed date.
        MostraRelatorio(Me.Text, rel.DT, DLLSessao.TraduzPalavra("Data", False, False) & ": " & mskDATA.Text, rel.Logo)
    End Sub

End Class
