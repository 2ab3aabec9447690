Imports Galnelia.Comum
Imports Galnelia.Comum.DigiconMcaNet

Partial Public Class frmCONFIG_DIGICON_MCANET
    Inherits System.Windows.Forms.Form

#Region "Abertura e fechamento"

    ''' <summary>
    ''' The handler reads _dadosEquipamento and _configuracoesEquipamento, so both must be set
    ''' before the form loads. The combos are filled before CarregarDados so that the values it
    ''' assigns find matching items.
    ''' </summary>
    Private Sub frmCONFIG_DIGICON_MCANET_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DLLSessao.TraduzTela(Me, Nothing, False, False)
        AjustarTela()
        ' The urn option on the reader is offered only for equipment that controls an urn. When
        ' hidden, the box keeps whatever the selected reader's Urna value sets in it.
        chkLEITOR_URNA.Visible = _dadosEquipamento.ControlarUrna
        EncherCombos()
        ' Setting Checked raises chkCATRACA_INVERTIDA_CheckedChanged, which writes the same value
        ' back into _configuracoesEquipamento.
        chkCATRACA_INVERTIDA.Checked = _configuracoesEquipamento.CatracaInvertida
        CarregarDados()
    End Sub

    ''' <summary>Every combo but cboPROCESSOS (CarregarDados fills it) and the default-state list of the outputs; the readers come last, as their choice loads the others.</summary>
    Private Sub EncherCombos()
        ' The type passed with each combo is the type the handlers later expect in SelectedValue.
        ' cboEXECUTAR uses Byte because its handler tests the value with TypeOf … Is Byte, and
        ' cboACIONAR_QUANDO's value is turned back into a Byte with CByte.
        EncheOpcoes(cboCOMANDO, GetType(TipoComando), Nothing, "Bloquear equipamento", "Desbloquear equipamento", "Ativar modo emergência", "Desativar modo emergência")
        EncheOpcoes(cboAPAGARLISTA, GetType(TipoLista), Nothing, "Lista de acesso", "Biometrias", "Feriados")
        EncheOpcoes(cboMODOCONTROLE, GetType(Integer), "Lista de permissões", "Lista de bloqueios")
        EncheOpcoes(cboTIPO_CRIPTOGRAFIA, GetType(DadosConfiguracoes.TipoCriptografia), "Nenhum", "Padrão")
        EncheOpcoes(cboTIPO_PROXIMIDADE, GetType(DadosConfiguracoes.TipoLeitoraProximidade), "Nenhuma", "Wiegand", "Abatrack", "Mifare")
        EncheOpcoes(cboSENTIDO, GetType(TiposRegistroAcesso), Nothing, "Entrada", "Saída")
        EncheOpcoes(cboEXECUTAR, GetType(Byte), "Nenhuma ação", "Acionar saídas", "Executar processo")
        EncheOpcoes(cboACIONAR_QUANDO, GetType(Byte), "Ao fechar o contato", "Ao abrir o contato")
        EncheOpcoes(cboACIONAMENTO, GetType(Integer), "Normalmente aberto", "Normalmente fechado")
        EncheOpcoes(cboTIPO_VERIFICACAO, GetType(Integer), "Cartão e biometria (1:1)", "Somente biometria (1:N)")
        EncheOpcoes(cboOPCOES_PROXIMIDADE, GetType(Integer), "Número do cartão", "Número com código de facilidade")
        EncheOpcoes(cboTIPOMENSAGEM, GetType(Integer), "Acesso liberado", "Acesso negado", "Cartão não cadastrado", "Fora do horário")
        ' btnOPCOES_BIOMETRIA_FECHAR_Click reads this value with CInt, so the option type is
        ' Integer here.
        EncheOpcoes(cboQUANTIDADEMAXIMA, GetType(Integer), Nothing, "1", "2", "3", "4", "5", "6", "7", "8", "9", "10")
        ' The function numbers are added as plain integers with no DataSource. That is why
        ' Opcoes_SelectionChangeCommitted reads SelectedItem for these two combos instead of
        ' SelectedValue.
        For funcao As Integer = 1 To 9
            cboFUNCAO_TECLADO.Items.Add(funcao)
            cboFUNCAO_BIOMETRIA.Items.Add(funcao)
        Next

        ' The table is built from IndicesSaidas, so the list only holds outputs this equipment
        ' has. The "indice" column is what lstACIONAMENTOS_SelectedIndexChanged reads as the
        ' output number.
        Dim saidas As New DataTable
        saidas.Columns.Add("indice", GetType(Integer))
        saidas.Columns.Add("descricao")
        For Each indice In IndicesSaidas()
            saidas.Rows.Add(indice, DescricaoSaida(indice))
        Next
        ' DisplayMember and ValueMember are set before DataSource. That way the selection raised
        ' by binding already carries an Integer index rather than a row object, which the TypeOf
        ' Integer guard would otherwise skip.
        lstACIONAMENTOS.DisplayMember = "descricao"
        lstACIONAMENTOS.ValueMember = "indice"
        lstACIONAMENTOS.DataSource = saidas

        ' Binding selects the first reader and raises cboLEITORA_SelectedIndexChanged. That
        ' handler sets cboSENTIDO and chkLEITOR_URNA and calls AtualizarListaAcionamentos, so all
        ' of those controls must already be filled.
        cboLEITORA.DataSource = _configuracoesEquipamento.Leitoras
    End Sub

    ''' <summary>A job still talking to the device keeps the screen open.</summary>
    Private Sub frmCONFIG_DIGICON_MCANET_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This check also stops the Close calls in btnCONCLUIR_Click and btnCANCELAR_Click while
        ' the panel shows.
        If pnlCOMUNICANDO.Visible Then e.Cancel = True
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' AndAlso means the question is only asked when something changed. Yes goes through
        ' btnENVIAR_Click, which saves and then sends. No, or no change at all, only saves.
        If _alterouDados AndAlso MsgBox(DLLSessao.TraduzPalavra("Algumas configurações foram alteradas. Deseja enviá-las agora ao equipamento?", False, False), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            btnENVIAR_Click(sender, e)
        Else
            SalvarDados()
        End If

        ' The form closes on both paths; FormClosing still cancels the close if the communicating
        ' panel is visible.
        Me.Close()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        ' SalvarDados is not called on this path, so edits held in _configuracoesEquipamento are
        ' not written by it.
        Me.Close()
    End Sub

#End Region

#Region "Saídas"

    ''' <summary>The outputs of this device (as AtualizarListaAcionamentos lists them): a turnstile owns 0 and 1, a relay device has no 2 and 4 to 10.</summary>
    Private Function IndicesSaidas() As List(Of Integer)
        ' Only Solenoide equipment counts as solenoid here; every other type is treated as having
        ' relay outputs.
        Dim solenoide As Boolean = _configuracoesEquipamento.TipoDoEquipamento = DadosConfiguracoes.TipoEquipamento.Solenoide
        ' Range(0, 11) covers indices 0 to 10. Worked cases: relay without turnstile gives 0, 1
        ' and 3; relay with turnstile gives only 3; solenoid without turnstile gives 0 to 10;
        ' solenoid with turnstile gives 2 to 10.
        Return Enumerable.Range(0, 11).Where(Function(i) Not (i < 2 AndAlso _dadosEquipamento.Catraca) AndAlso (solenoide OrElse i < 2 OrElse i = 3)).ToList
    End Function

    ''' <summary>
    ''' The text depends on the index alone, so the list, the summary text and the grid of outputs
    ''' all name the same output the same way.
    ''' </summary>
    Private Function DescricaoSaida(ByVal Indice As Integer) As String
        Select Case Indice
            Case 0, 1
                Dim tipoSaida As String = If(_configuracoesEquipamento.TipoDoEquipamento = DadosConfiguracoes.TipoEquipamento.Solenoide, "Solenóide", "Relé")
                ' Indices 0 and 1 are shown counted from 1, so index 1 on relay equipment reads as
                ' the translated "Relé" followed by 2.
                Return DLLSessao.TraduzPalavra(tipoSaida, False, False) & " " & (Indice + 1)
            Case 2
                Return DLLSessao.TraduzPalavra("Urna / Fecho", False, False)
            Case Else
                ' General outputs are numbered from index 3. Index 3 reads as "Saída 1" and index
                ' 10 as "Saída 8".
                Return DLLSessao.TraduzPalavra("Saída", False, False) & " " & (Indice - 2)
        End Select
    End Function

    ''' <summary>The outputs an input fires, with their times.</summary>
    Private Function DescricaoSaidas(ByVal Entrada As EntradaDigital) As String
        ' Only active outputs appear, giving text such as "Relé 1 (5s), Saída 1 (2s)", or an empty
        ' string when none fire. Entrada.Acionamentos must have an entry for every index
        ' IndicesSaidas returns.
        Return String.Join(", ", IndicesSaidas().Where(Function(i) Entrada.Acionamentos(i).Ativo).Select(Function(i) DescricaoSaida(i) & " (" & Entrada.Acionamentos(i).Tempo & "s)"))
    End Function

    Private Sub lstACIONAMENTOS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstACIONAMENTOS.SelectedIndexChanged
        ' While the list is binding, SelectedValue may not be an Integer yet, so nothing is read.
        If Not TypeOf lstACIONAMENTOS.SelectedValue Is Integer Then Exit Sub
        _indiceAcionamento = CInt(lstACIONAMENTOS.SelectedValue)

        ' An output with no stored state shows 0. The combo handler stores only the value 1 as
        ' normally closed, so 0 means not normally closed.
        Dim estado As Integer = 0
        _estadoPadraoSaidasDigitais.TryGetValue(_indiceAcionamento, estado)
        ' The flag stops cboACIONAMENTO_SelectedIndexChanged from writing the displayed state back
        ' and marking the data as changed.
        _trocandoAcionamento = True
        cboACIONAMENTO.SelectedValue = estado
        _trocandoAcionamento = False
    End Sub

    Private Sub cboACIONAMENTO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboACIONAMENTO.SelectedIndexChanged
        ' The handler exits while a state is being displayed, before the list has an Integer
        ' selection, and while the combo has no value.
        If _trocandoAcionamento OrElse Not TypeOf lstACIONAMENTOS.SelectedValue Is Integer OrElse cboACIONAMENTO.SelectedValue Is Nothing Then Exit Sub

        ' Two stores are kept in step. The dictionary feeds the display when the selection
        ' changes, and the configuration array carries the value to be saved, where only 1 becomes
        ' True.
        _estadoPadraoSaidasDigitais(_indiceAcionamento) = CInt(cboACIONAMENTO.SelectedValue)
        _configuracoesEquipamento.AcionamentosPadraoNormalmenteFechado(_indiceAcionamento) = CInt(cboACIONAMENTO.SelectedValue) = 1
        _alterouDados = True
    End Sub

#End Region

#Region "Geral"

    Private Sub txtMASCARA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMASCARA.TextChanged
        ' Each keystroke copies the raw text straight into the configuration. This handler and the
        ' gateway and server ones do not check the address format.
        _configuracoesEquipamento.MascaraSubRede = txtMASCARA.Text
        _alterouDados = True
    End Sub

    Private Sub txtGATEWAY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGATEWAY.TextChanged
        _configuracoesEquipamento.GateWay = txtGATEWAY.Text
        _alterouDados = True
    End Sub

    Private Sub txtIPSERVIDOR_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIPSERVIDOR.TextChanged
        _configuracoesEquipamento.IpServidor = txtIPSERVIDOR.Text
        _alterouDados = True
    End Sub

    Private Sub txtMENSAGEM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMENSAGEM.TextChanged
        _configuracoesEquipamento.MsgDisplay = txtMENSAGEM.Text
        _alterouDados = True
    End Sub

    ''' <summary>With DHCP the network gives the mask and the gateway.</summary>
    Private Sub chkUTILIZARDHCP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUTILIZARDHCP.CheckedChanged
        _configuracoesEquipamento.UsaDhcp = chkUTILIZARDHCP.Checked
        ' The mask and gateway boxes are only disabled, so their old text stays in the
        ' configuration while DHCP is on.
        txtMASCARA.Enabled = Not chkUTILIZARDHCP.Checked
        txtGATEWAY.Enabled = Not chkUTILIZARDHCP.Checked
        _alterouDados = True
    End Sub

    Private Sub chkEQUIPAMENTO_NAO_USA_DISPLAY_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEQUIPAMENTO_NAO_USA_DISPLAY.CheckedChanged
        _configuracoesEquipamento.EquipamentoNaoUsaDisplay = chkEQUIPAMENTO_NAO_USA_DISPLAY.Checked
        ' As with DHCP, the message text is kept while the box is disabled.
        txtMENSAGEM.Enabled = Not chkEQUIPAMENTO_NAO_USA_DISPLAY.Checked
        _alterouDados = True
    End Sub

    ''' <summary>The designer sets the value before any configuration is loaded.</summary>
    Private Sub nudFUSOHORARIO_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudFUSOHORARIO.ValueChanged
        ' It returns while _configuracoesEquipamento is still Nothing.
        If _configuracoesEquipamento Is Nothing Then Exit Sub
        _configuracoesEquipamento.FusoHorario = CInt(nudFUSOHORARIO.Value)
        _alterouDados = True
    End Sub

    ''' <summary>A text left empty or not a number shows the value again.</summary>
    Private Sub nudFUSOHORARIO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudFUSOHORARIO.LostFocus
        If Not IsNumeric(nudFUSOHORARIO.Text) Then nudFUSOHORARIO.Text = nudFUSOHORARIO.Value.ToString
    End Sub

    Private Sub lnkOBTERIPLOCAL_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOBTERIPLOCAL.LinkClicked
        ' Setting Text raises txtIPSERVIDOR_TextChanged, which stores the address and marks the
        ' data as changed.
        txtIPSERVIDOR.Text = modPUBLICO.RetornaIPLocal()
    End Sub

#End Region

#Region "Periféricos"

    Private Function LeitoraSelecionada() As LeitoraDigicon
        ' TryCast returns Nothing while the combo is empty or the selection is not a
        ' LeitoraDigicon, so callers check for Nothing before using the reader.
        Return TryCast(cboLEITORA.SelectedValue, LeitoraDigicon)
    End Function

    Private Sub cboLEITORA_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLEITORA.SelectedIndexChanged
        Dim leitora As LeitoraDigicon = LeitoraSelecionada()
        If leitora Is Nothing Then Exit Sub

        ' _trocandoAcionamento is reused here so that chkLEITOR_URNA_CheckedChanged does not write
        ' the reader's own value back. cboSENTIDO needs no guard because it is handled through
        ' SelectionChangeCommitted, which assignments in code do not raise.
        _trocandoAcionamento = True
        cboSENTIDO.SelectedValue = leitora.Sentido
        chkLEITOR_URNA.Checked = leitora.Urna
        _trocandoAcionamento = False

        ' MostrarTipoLeitora reads LeitoraSelecionada().Tipo without a Nothing check, so it is
        ' only called once a reader is selected.
        MostrarTipoLeitora()
        AtualizarListaAcionamentos(leitora)
    End Sub

    ''' <summary>The kind of the reader picks which of the four stacked pairs shows, and whether it has options.</summary>
    Private Sub MostrarTipoLeitora()
        Dim tipo As TipoLeitora = LeitoraSelecionada().Tipo

        ' Each tuple holds a label, its combo and the reader kind that owns them. For a Teclado
        ' reader only lblFUNCAO_TECLADO and cboFUNCAO_TECLADO show; a kind outside these four
        ' hides all of them.
        For Each par In {(lblTIPO_PROXIMIDADE, cboTIPO_PROXIMIDADE, TipoLeitora.Proximidade), (lblFUNCAO_TECLADO, cboFUNCAO_TECLADO, TipoLeitora.Teclado),
                         (lblFUNCAO_BIOMETRIA, cboFUNCAO_BIOMETRIA, TipoLeitora.Biometria), (lblTIPO_CRIPTOGRAFIA, cboTIPO_CRIPTOGRAFIA, TipoLeitora.Barras)}
            par.Item1.Visible = tipo = par.Item3
            par.Item2.Visible = tipo = par.Item3
        Next

        ' The options link is hidden for a keypad. It is shown but disabled for proximity with
        ' RfidTipo Nenhuma, for bar codes without encryption, and for any other kind. It is always
        ' enabled for biometrics.
        lnkOPCOES.Visible = tipo <> TipoLeitora.Teclado
        lnkOPCOES.Enabled = tipo = TipoLeitora.Biometria OrElse
            (tipo = TipoLeitora.Proximidade AndAlso _configuracoesEquipamento.RfidTipo <> DadosConfiguracoes.TipoLeitoraProximidade.Nenhuma) OrElse
            (tipo = TipoLeitora.Barras AndAlso _configuracoesEquipamento.BarrasTipoCriptografia <> DadosConfiguracoes.TipoCriptografia.Nenhum)
    End Sub

    ''' <summary>What the user picks in the combos of the reader and of the list mode (not what loading sets in them).</summary>
    Private Sub Opcoes_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSENTIDO.SelectionChangeCommitted, cboTIPO_PROXIMIDADE.SelectionChangeCommitted,
            cboTIPO_CRIPTOGRAFIA.SelectionChangeCommitted, cboFUNCAO_TECLADO.SelectionChangeCommitted, cboFUNCAO_BIOMETRIA.SelectionChangeCommitted, cboMODOCONTROLE.SelectionChangeCommitted
        ' Only the direction belongs to the selected reader. The other values apply to the whole
        ' equipment, so the With block covers only those.
        With _configuracoesEquipamento
            If sender Is cboSENTIDO Then LeitoraSelecionada().Sentido = CType(cboSENTIDO.SelectedValue, TiposRegistroAcesso)
            If sender Is cboTIPO_PROXIMIDADE Then .RfidTipo = CType(cboTIPO_PROXIMIDADE.SelectedValue, DadosConfiguracoes.TipoLeitoraProximidade)
            If sender Is cboTIPO_CRIPTOGRAFIA Then .BarrasTipoCriptografia = CType(cboTIPO_CRIPTOGRAFIA.SelectedValue, DadosConfiguracoes.TipoCriptografia)
            ' SelectedItem is read because these items are bare integers without a ValueMember.
            If sender Is cboFUNCAO_TECLADO Then .FuncaoDigitacaoTeclado = CInt(cboFUNCAO_TECLADO.SelectedItem)
            If sender Is cboFUNCAO_BIOMETRIA Then .FuncaoCadastroBiometria = CInt(cboFUNCAO_BIOMETRIA.SelectedItem)
            If sender Is cboMODOCONTROLE Then .TipoListaAcesso = CInt(cboMODOCONTROLE.SelectedValue)
        End With

        ' This is run again because a change of RfidTipo or BarrasTipoCriptografia decides whether
        ' lnkOPCOES is enabled.
        MostrarTipoLeitora()
        _alterouDados = True
    End Sub

    Private Sub chkLEITOR_URNA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLEITOR_URNA.CheckedChanged
        ' It skips the write while cboLEITORA_SelectedIndexChanged is showing a reader, and when
        ' no reader is selected.
        If _trocandoAcionamento OrElse LeitoraSelecionada() Is Nothing Then Exit Sub
        LeitoraSelecionada().Urna = chkLEITOR_URNA.Checked
        _alterouDados = True
    End Sub

    ''' <summary>The action of the row chosen in lstACIONAMENTOS_LEITORA (a column of its table); Nothing on the turnstile's row.</summary>
    Private Function AcionamentoSelecionado(ByVal Coluna As String) As Acionamento
        Dim linha = TryCast(lstACIONAMENTOS_LEITORA.SelectedItem, DataRowView)
        ' It returns Nothing both when no row is selected and when the column holds DBNull.
        If linha Is Nothing OrElse IsDBNull(linha(Coluna)) Then Return Nothing
        Return DirectCast(linha(Coluna), Acionamento)
    End Function

    Private Sub lstACIONAMENTOS_LEITORA_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstACIONAMENTOS_LEITORA.SelectedIndexChanged
        Dim liberado As Acionamento = AcionamentoSelecionado("acionamentoLiberado")
        Dim negado As Acionamento = AcionamentoSelecionado("acionamentoNegado")
        ' A turnstile row is recognised only by a missing released action. Any row that has a
        ' released action must also have a denied one, because both are used below without a
        ' check.
        Dim catraca As Boolean = liberado Is Nothing

        lblCATRACA_TEMPO_ACIONAMENTO.Visible = catraca
        nudCATRACA_TEMPO_ACIONAMENTO.Visible = catraca
        For Each controle As Control In {lblACIONAMENTO_LIBERADO, chkLEITORA_ACIONAMENTO_LIBERADO, lblACIONAMENTO_LIBERADO_TEMPO, nudTEMPO_ACIONAMENTO_LIBERADO,
                                          lblACIONAMENTO_NEGADO, chkLEITORA_ACIONAMENTO_NEGADO, lblACIONAMENTO_NEGADO_TEMPO, nudTEMPO_ACIONAMENTO_NEGADO}
            controle.Visible = Not catraca
        Next

        ' The flag stops GuardarAcionamento and nudCATRACA_TEMPO_ACIONAMENTO_ValueChanged from
        ' writing the displayed values back.
        _trocandoAcionamento = True
        If catraca Then
            ' Math.Max raises a stored time below the control's Minimum to that Minimum, because a
            ' Value under Minimum would throw. For example, a stored 0 with Minimum 1 shows as 1.
            nudCATRACA_TEMPO_ACIONAMENTO.Value = Math.Max(nudCATRACA_TEMPO_ACIONAMENTO.Minimum, _configuracoesEquipamento.CatracaTempoAcionamento)
        Else
            chkLEITORA_ACIONAMENTO_LIBERADO.Checked = liberado.Ativo
            nudTEMPO_ACIONAMENTO_LIBERADO.Value = liberado.Tempo
            chkLEITORA_ACIONAMENTO_NEGADO.Checked = negado.Ativo
            nudTEMPO_ACIONAMENTO_NEGADO.Value = negado.Tempo
        End If
        _trocandoAcionamento = False
    End Sub

    ''' <summary>Keeps the check and the time of one action of the chosen output; the time counts only while it is checked.</summary>
    Private Sub GuardarAcionamento(ByVal Coluna As String, ByVal Ativo As CheckBox, ByVal Tempo As NumericUpDown)
        ' The time box follows its check box even while a row is being displayed, so switching
        ' rows also updates which time boxes are enabled.
        Tempo.Enabled = Ativo.Checked
        Dim acionamento As Acionamento = AcionamentoSelecionado(Coluna)
        ' The enabled state is set before this exit on purpose: loading a row and the turnstile
        ' row still update it, but they store nothing.
        If _trocandoAcionamento OrElse acionamento Is Nothing Then Exit Sub

        acionamento.Ativo = Ativo.Checked
        ' CByte rounds the Decimal value and throws OverflowException above 255, so the time
        ' control's range must stay within 0 to 255.
        acionamento.Tempo = CByte(Tempo.Value)
        _alterouDados = True
    End Sub

    Private Sub AcionamentoLiberado_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLEITORA_ACIONAMENTO_LIBERADO.CheckedChanged, nudTEMPO_ACIONAMENTO_LIBERADO.ValueChanged
        ' The check box and the time share this one writer, so any change to either stores both
        ' fields of the action.
        GuardarAcionamento("acionamentoLiberado", chkLEITORA_ACIONAMENTO_LIBERADO, nudTEMPO_ACIONAMENTO_LIBERADO)
    End Sub

    Private Sub AcionamentoNegado_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLEITORA_ACIONAMENTO_NEGADO.CheckedChanged, nudTEMPO_ACIONAMENTO_NEGADO.ValueChanged
        GuardarAcionamento("acionamentoNegado", chkLEITORA_ACIONAMENTO_NEGADO, nudTEMPO_ACIONAMENTO_NEGADO)
    End Sub

    Private Sub nudCATRACA_TEMPO_ACIONAMENTO_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudCATRACA_TEMPO_ACIONAMENTO.ValueChanged
        ' The Nothing check covers a value set on the control before any configuration has been
        ' loaded.
        If _trocandoAcionamento OrElse _configuracoesEquipamento Is Nothing Then Exit Sub
        _configuracoesEquipamento.CatracaTempoAcionamento = CByte(nudCATRACA_TEMPO_ACIONAMENTO.Value)
        _alterouDados = True
    End Sub

    Private Sub chkCATRACA_INVERTIDA_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCATRACA_INVERTIDA.CheckedChanged
        _configuracoesEquipamento.CatracaInvertida = chkCATRACA_INVERTIDA.Checked
        _alterouDados = True
    End Sub

    ''' <summary>The options of the reader's kind: encryption for bar codes, biometrics, or the proximity reading.</summary>
    Private Sub lnkOPCOES_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOPCOES.LinkClicked
        Dim painel As Control
        ' Case Else covers proximity and any other kind. Keypad readers do not reach it from the
        ' link, because the link is hidden for them.
        Select Case LeitoraSelecionada().Tipo
            Case TipoLeitora.Barras
                painel = pnlOPCOES_CRIPTOGRAFIA
            Case TipoLeitora.Biometria
                painel = pnlOPCOES_BIOMETRIA
            Case Else
                painel = pnlOPCOES_PROXIMIDADE
        End Select

        painel.BringToFront()
        painel.Visible = True
    End Sub

    Private Sub btnBARRAS_OPCOES_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBARRAS_OPCOES_FECHAR.Click
        ' The panel's values reach the configuration only when this button closes it. Val reads
        ' leading digits, so "12ab" gives 12 and an empty box gives 0.
        _configuracoesEquipamento.BarrasChaveCriptografia = txtBARRAS_CRIPTOGRAFIA_CHAVE.Text
        _configuracoesEquipamento.BarrasSubTipoCriptografia = CInt(Val(txtBARRAS_CRIPTOGRAFIA_SUBTIPO.Text))
        pnlOPCOES_CRIPTOGRAFIA.Visible = False
        _alterouDados = True
    End Sub

    Private Sub txtBARRAS_CRIPTOGRAFIA_SUBTIPO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBARRAS_CRIPTOGRAFIA_SUBTIPO.KeyPress
        ' Setting Handled drops the key before the text box receives it.
        If Not modPRINCIPAL.CharsPermitidos(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub btnOPCOES_BIOMETRIA_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOPCOES_BIOMETRIA_FECHAR.Click
        ' As with the other option panels, these controls are read only when the panel's close
        ' button is pressed.
        With _configuracoesEquipamento
            .NivelConferenciaBiometrica = CInt(nudNIVEL_CONFERENCIA_BIOMETRICA.Value)
            .QuantidadeMaximaDeBiometrias = CInt(cboQUANTIDADEMAXIMA.SelectedValue)
            .VerificacaoBiometrica = CInt(cboTIPO_VERIFICACAO.SelectedValue)
            .CadastrarBiometriasOnline = chkCADASTRARBIOMETRIASONLINE.Checked
            .CadastrarBiometriasExigeCartaoMestre = chkCADASTROBIOMETRIAEXIGEMASTER.Checked
        End With
        pnlOPCOES_BIOMETRIA.Visible = False
        _alterouDados = True
    End Sub

    Private Sub btnFECHAR_OPCOES_PROX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR_OPCOES_PROX.Click
        _configuracoesEquipamento.TipoRfidComplemento = CInt(cboOPCOES_PROXIMIDADE.SelectedValue)
        pnlOPCOES_PROXIMIDADE.Visible = False
        _alterouDados = True
    End Sub

#End Region

#Region "Horário de verão e datas"

    Private Sub chkHABILITAHORARIOVERAO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHABILITAHORARIOVERAO.CheckedChanged
        ' The summer-time date fields and their buttons can be used only while summer time is
        ' enabled.
        For Each controle As Control In {mskDATA_INI, mskDATA_FIM, btnDATA_INICIO, btnDATA_FIM}
            controle.Enabled = chkHABILITAHORARIOVERAO.Checked
        Next

        ' Checked is already False when Clear runs. The masks' TextChanged handlers therefore
        ' return early and do not overwrite the dates set to Nothing below.
        If Not chkHABILITAHORARIOVERAO.Checked Then
            mskDATA_INI.Clear()
            mskDATA_FIM.Clear()
            _configuracoesEquipamento.VeraoInicio = Nothing
            _configuracoesEquipamento.VeraoFim = Nothing
        End If
        _alterouDados = True
    End Sub

    ''' <summary>A date typed or picked in the mask (dd/MM/yyyy, or with HH:mm); Nothing while it is incomplete.</summary>
    Private Shared Function LerData(ByVal Texto As String) As Date
        Dim data As Date
        ' InvariantCulture makes "/" a literal slash whatever the user's culture. A failed parse
        ' leaves data at its default value, which is what Nothing means for a Date, so a partly
        ' typed mask gives Nothing.
        Date.TryParseExact(Texto, {"dd/MM/yyyy", "dd/MM/yyyy HH:mm"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, data)
        Return data
    End Function

    Private Sub mskDATA_INI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDATA_INI.TextChanged
        If Not chkHABILITAHORARIOVERAO.Checked Then Exit Sub
        ' Every keystroke stores the date, so until the mask is complete the configuration holds
        ' Nothing.
        _configuracoesEquipamento.VeraoInicio = LerData(mskDATA_INI.Text)
        _alterouDados = True
    End Sub

    Private Sub mskDATA_FIM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDATA_FIM.TextChanged
        If Not chkHABILITAHORARIOVERAO.Checked Then Exit Sub
        _configuracoesEquipamento.VeraoFim = LerData(mskDATA_FIM.Text)
        _alterouDados = True
    End Sub

    ''' <summary>Opens the calendar under the button, on the date of the mask it fills.</summary>
    Private Sub AbrirCalendario(ByVal Campo As MaskedTextBox, ByVal Botao As Control)
        ' An unreadable mask leaves the previously shown date in place.
        If LerData(Campo.Text) <> Nothing Then mc.SetDate(LerData(Campo.Text))
        ' Tag records which mask is being filled, so mc_DateSelected knows where to write the
        ' date.
        mc.Tag = Campo
        ' The button's corner is converted to screen coordinates through its parent and then to
        ' the form's client coordinates. This places mc directly under the button even when the
        ' button sits inside nested containers, provided mc is placed on the form itself.
        mc.Location = Me.PointToClient(Botao.Parent.PointToScreen(New Point(Botao.Left, Botao.Bottom)))
        mc.BringToFront()
        mc.Visible = True
    End Sub

    Private Sub btnDATA_INICIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_INICIO.Click
        AbrirCalendario(mskDATA_INI, btnDATA_INICIO)
    End Sub

    Private Sub btnDATA_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_FIM.Click
        AbrirCalendario(mskDATA_FIM, btnDATA_FIM)
    End Sub

    Private Sub btnDATA_BACKUP_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_BACKUP_INI.Click
        AbrirCalendario(mskDATA_BACKUP_INI, btnDATA_BACKUP_INI)
    End Sub

    Private Sub btnDATA_BACKUP_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_BACKUP_FIM.Click
        AbrirCalendario(mskDATA_BACKUP_FIM, btnDATA_BACKUP_FIM)
    End Sub

    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' The date is written in dd/MM/yyyy, a form LerData accepts. For the summer-time masks
        ' this raises their TextChanged handlers, which store the date.
        DirectCast(mc.Tag, MaskedTextBox).Text = mc.SelectionStart.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        mc.Visible = False
    End Sub

#End Region

#Region "Entradas digitais e mensagens"

    Private Sub CarregarProcessos()
        EncheCombo(cboPROCESSOS, "processos", "descricao", "", "Nenhum")
    End Sub

    Private Sub CarregarDadosEntradasDigitais()
        ' There is one label per input, numbered from 1, so three inputs give "Entrada 1" to
        ' "Entrada 3". List position n matches _listaEntradasDigital(n).
        lstENTRADAS_DIGITAIS.DataSource = Enumerable.Range(1, _listaEntradasDigital.Count).Select(Function(n) DLLSessao.TraduzPalavra("Entrada", False, False) & " " & n).ToList
    End Sub

    Private Sub lstENTRADAS_DIGITAIS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstENTRADAS_DIGITAIS.SelectedIndexChanged
        ' Positions outside the list are ignored, which includes -1 while nothing is selected.
        If lstENTRADAS_DIGITAIS.SelectedIndex < 0 OrElse lstENTRADAS_DIGITAIS.SelectedIndex >= _listaEntradasDigital.Count Then Exit Sub
        _indiceEntrada = lstENTRADAS_DIGITAIS.SelectedIndex

        Dim entrada As EntradaDigital = _listaEntradasDigital(_indiceEntrada)
        ' The flag keeps the three combo handlers from writing the displayed values back.
        ' cboEXECUTAR's handler still updates visibility while the flag is set.
        _trocandoEntradaDigital = True
        cboEXECUTAR.SelectedValue = entrada.Executar
        cboACIONAR_QUANDO.SelectedValue = entrada.AcionarQuando
        cboPROCESSOS.SelectedValue = entrada.ProcessoId
        txtSAIDAS.Text = DescricaoSaidas(entrada)
        _trocandoEntradaDigital = False
    End Sub

    ''' <summary>Nothing, the outputs (shown in txtSAIDAS, set in Opções) or a process.</summary>
    Private Sub cboEXECUTAR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEXECUTAR.SelectedIndexChanged
        ' A value that is not a Byte, such as Nothing during binding, counts as 0, meaning no
        ' action.
        Dim acao As Byte = CByte(If(TypeOf cboEXECUTAR.SelectedValue Is Byte, cboEXECUTAR.SelectedValue, 0))

        ' When the action is 0, the trigger setting does not apply. Action 1 shows the outputs and
        ' their options link, and action 2 shows the process choice.
        cboACIONAR_QUANDO.Enabled = acao <> 0
        lblPROCESSOS.Visible = acao = 2
        cboPROCESSOS.Visible = acao = 2
        lblSAIDAS.Visible = acao = 1
        txtSAIDAS.Visible = acao = 1
        lnkOPCOES_ENTRADA_DIGITAL.Visible = acao = 1

        ' The visibility above runs even while an input is being displayed; only the write is
        ' skipped. An empty input list would make _indiceEntrada invalid.
        If _trocandoEntradaDigital OrElse _listaEntradasDigital.Count = 0 Then Exit Sub
        _listaEntradasDigital(_indiceEntrada).Executar = acao
        _alterouDados = True
    End Sub

    Private Sub cboACIONAR_QUANDO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboACIONAR_QUANDO.SelectedIndexChanged
        If _trocandoEntradaDigital OrElse _listaEntradasDigital.Count = 0 OrElse cboACIONAR_QUANDO.SelectedValue Is Nothing Then Exit Sub
        _listaEntradasDigital(_indiceEntrada).AcionarQuando = CByte(cboACIONAR_QUANDO.SelectedValue)
        _alterouDados = True
    End Sub

    Private Sub cboPROCESSOS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPROCESSOS.SelectedIndexChanged
        If _trocandoEntradaDigital OrElse _listaEntradasDigital.Count = 0 OrElse cboPROCESSOS.SelectedValue Is Nothing Then Exit Sub
        _listaEntradasDigital(_indiceEntrada).ProcessoId = CInt(cboPROCESSOS.SelectedValue)
        _alterouDados = True
    End Sub

    ''' <summary>The outputs of the input with their times (0 does not fire it), in _tabelaAcionamentos.</summary>
    Private Sub lnkOPCOES_ENTRADA_DIGITAL_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOPCOES_ENTRADA_DIGITAL.LinkClicked
        Dim entrada As EntradaDigital = _listaEntradasDigital(_indiceEntrada)

        ' A new table is built on every opening, so edits abandoned by closing the panel do not
        ' carry into the next opening. The time and output column names are translated, so the
        ' code reaches the time by position 2 and the output by the untranslated "indice".
        _tabelaAcionamentos = New DataTable
        _tabelaAcionamentos.Columns.Add("indice", GetType(Integer))
        _tabelaAcionamentos.Columns.Add(DLLSessao.TraduzPalavra("Saída", False, False))
        _tabelaAcionamentos.Columns.Add(DLLSessao.TraduzPalavra("Tempo", False, False), GetType(Integer))
        For Each indice In IndicesSaidas()
            ' An inactive output shows 0. For example, an active output with 5 seconds shows 5,
            ' and an inactive one with a stored 3 shows 0.
            _tabelaAcionamentos.Rows.Add(indice, DescricaoSaida(indice), If(entrada.Acionamentos(indice).Ativo, entrada.Acionamentos(indice).Tempo, 0))
        Next

        dgvACIONAR_SAIDAS.DataSource = _tabelaAcionamentos
        ' "indice" stays in the table so each row can be mapped back to its output, but it is
        ' hidden in the grid.
        dgvACIONAR_SAIDAS.Columns("indice").Visible = False
        pnlACIONAR_SAIDAS.BringToFront()
        pnlACIONAR_SAIDAS.Visible = True
    End Sub

    Private Sub dgvACIONAR_SAIDAS_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvACIONAR_SAIDAS.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        ' The row is remembered for btnOK_TEMPO_Click, which writes the edited time back into that
        ' row.
        _indiceTempo = e.RowIndex
        nudTEMPO_ACIONAMENTO.Value = CInt(_tabelaAcionamentos.Rows(_indiceTempo)(2))
        pnlTEMPO_ACIONAMENTO.BringToFront()
        pnlTEMPO_ACIONAMENTO.Visible = True
    End Sub

    Private Sub btnOK_TEMPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK_TEMPO.Click
        ' Only the table changes here. The input keeps its old values until
        ' btnOK_ACIONAR_SAIDAS_Click copies the whole table.
        _tabelaAcionamentos.Rows(_indiceTempo)(2) = CInt(nudTEMPO_ACIONAMENTO.Value)
        pnlTEMPO_ACIONAMENTO.Visible = False
    End Sub

    Private Sub btnCANCELAR_TEMPO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_TEMPO.Click
        pnlTEMPO_ACIONAMENTO.Visible = False
    End Sub

    Private Sub btnOK_ACIONAR_SAIDAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK_ACIONAR_SAIDAS.Click
        Dim entrada As EntradaDigital = _listaEntradasDigital(_indiceEntrada)
        For Each linha As DataRow In _tabelaAcionamentos.Rows
            ' A time of 0 turns the output off and a positive time turns it on. Row (3, "Saída 1",
            ' 4) gives Ativo True and Tempo 4, while a time of 0 gives Ativo False and Tempo 0.
            entrada.Acionamentos(CInt(linha(0))).Ativo = CInt(linha(2)) > 0
            entrada.Acionamentos(CInt(linha(0))).Tempo = CByte(linha(2))
        Next

        txtSAIDAS.Text = DescricaoSaidas(entrada)
        pnlACIONAR_SAIDAS.Visible = False
        _alterouDados = True
    End Sub

    Private Sub btnFECHAR_ACIONAR_SAIDAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR_ACIONAR_SAIDAS.Click
        ' Closing discards the table's edits, since the next opening rebuilds it from the input.
        pnlTEMPO_ACIONAMENTO.Visible = False
        pnlACIONAR_SAIDAS.Visible = False
    End Sub

    Private Sub cboTIPOMENSAGEM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTIPOMENSAGEM.SelectedIndexChanged
        If cboTIPOMENSAGEM.SelectedValue Is Nothing Then Exit Sub
        ' MensagensPadrao is indexed by the value of the chosen message type.
        txtMENSAGEMPADRAO.Text = _configuracoesEquipamento.MensagensPadrao(CInt(cboTIPOMENSAGEM.SelectedValue))
    End Sub

    Private Sub txtMENSAGEMPADRAO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMENSAGEMPADRAO.LostFocus
        ' The typed text is stored only when the box loses focus, under whichever type is selected
        ' at that moment.
        _configuracoesEquipamento.MensagensPadrao(CInt(cboTIPOMENSAGEM.SelectedValue)) = txtMENSAGEMPADRAO.Text
    End Sub

    Private Sub txtMENSAGEMPADRAO_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMENSAGEMPADRAO.TextChanged
        _alterouDados = True
    End Sub

#End Region

#Region "Comunicação"

    ''' <summary>Runs a job (those of DadosComunicacao.vb, or the backup request) beside the screen, with the communicating panel shown.</summary>
    Private Sub Comunicar(ByVal Trabalho As Threading.ThreadStart)
        ' The fields are re-enabled only after AguardaTrabalho returns.
        HabilitarCampos(False)
        AguardaTrabalho(Trabalho)
        HabilitarCampos(True)
    End Sub

    ''' <summary>EnviaConfiguracoes reads the configuration from the database, so it is saved first.</summary>
    Private Sub btnENVIAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR.Click
        SalvarDados()
        Comunicar(AddressOf EnviarConfiguracoes)
        ' Once cleared, a later Concluir does not offer to send again; it only saves.
        _alterouDados = False
    End Sub

    Private Sub btnCANCELAR_OP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_OP.Click
        ' _cancelou is read after Comunicar returns, for example by the backup request, to report
        ' a cancellation.
        _cancelou = True
        _comunicacaoOffline.CancelarComunicacao(_dadosEquipamento.ID)
        ' The button is disabled so the cancel request is sent only once.
        btnCANCELAR_OP.Enabled = False
    End Sub

    Private Sub btnRECEBER_STATUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECEBER_STATUS.Click
        Comunicar(AddressOf ReceberStatus)
    End Sub

    Private Sub btnRECEBER_STATUS_LISTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECEBER_STATUS_LISTA.Click
        Comunicar(AddressOf ReceberStatusLista)
    End Sub

    Private Sub btnAPAGA_LISTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGA_LISTA.Click
        ' The list to erase is the one chosen in cboAPAGARLISTA.
        If MsgBox(DLLSessao.TraduzPalavra("Deseja apagar esta lista do equipamento?", False, False), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Comunicar(AddressOf ApagarListaEquipamento)
        End If
    End Sub

    Private Sub lnkENVIA_LISTA_FERIADO_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkENVIA_LISTA_FERIADO.LinkClicked
        Comunicar(AddressOf EnviarListaFeriados)
    End Sub

    Private Sub btnENVIA_COMANDO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIA_COMANDO.Click
        If MsgBox(DLLSessao.TraduzPalavra("Deseja enviar este comando ao equipamento?", False, False), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Comunicar(AddressOf EnviarComando)
        End If
    End Sub

    Private Sub btnABRIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnABRIR.Click
        Using dialogo As New OpenFileDialog
            If dialogo.ShowDialog(Me) = DialogResult.OK Then txtFIRMWARE.Text = dialogo.FileName
        End Using
    End Sub

    Private Sub btnENVIARFIRMWARE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIARFIRMWARE.Click
        ' The file's existence is checked before the confirmation is shown.
        If Not IO.File.Exists(txtFIRMWARE.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Arquivo não encontrado", False, False), MsgBoxStyle.Exclamation)
        ElseIf MsgBox(DLLSessao.TraduzPalavra("Deseja atualizar o firmware do equipamento?", False, False), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Comunicar(AddressOf AtualizarFirmware)
        End If
    End Sub

    ''' <summary>The device sends again the accesses it holds in the period; they are written as offline records.</summary>
    Private Sub lnkSOLICITAR_BACKUP_ACESSOS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSOLICITAR_BACKUP_ACESSOS.LinkClicked
        ' The date and time masks are joined with a space so the text matches "dd/MM/yyyy HH:mm".
        ' An incomplete time makes the whole value Nothing.
        Dim inicio As Date = LerData(mskDATA_BACKUP_INI.Text & " " & mskHORA_BACKUP_INI.Text)
        Dim fim As Date = LerData(mskDATA_BACKUP_FIM.Text & " " & mskHORA_BACKUP_FIM.Text)
        Dim rejeitados As DataTableRejeitados = Nothing
        Dim resposta As stuRESPOSTA_OFFLINE

        ' An end equal to the start is accepted; only an end earlier than the start, or a missing
        ' date, is rejected.
        If inicio = Nothing OrElse fim = Nothing OrElse fim < inicio Then
            MsgBox(DLLSessao.TraduzPalavra("Período inválido", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' resposta is assigned inside the lambda and read after Comunicar returns, so the checks
        ' below see the job's result.
        Comunicar(Sub() resposta = _comunicacaoOffline.SolicitarBackupAcessos(_dadosEquipamento.ID, inicio, fim, rejeitados, False))

        ' A cancellation is reported before any communication error.
        If _cancelou Then
            MsgBox(DLLSessao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Exclamation)
        ElseIf resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
        Else
            ' The rejected count is added only when a rejected table came back.
            MsgBox(DLLSessao.TraduzPalavra("Registros recebidos", False, False) & ": " & resposta.RegistrosProcessados &
                   If(rejeitados Is Nothing, "", vbCrLf & DLLSessao.TraduzPalavra("Registros rejeitados", False, False) & ": " & rejeitados.Rows.Count), MsgBoxStyle.Information)
        End If
    End Sub

    Private Function PegaSelectedValueApagaLista() As Byte
        ' The selected list kind is narrowed to a single byte.
        Return CByte(cboAPAGARLISTA.SelectedValue)
    End Function

    Private Function PegaSelectedValueEnviaComando() As Byte
        Return CByte(cboCOMANDO.SelectedValue)
    End Function

    ''' <summary>The list status shown no longer holds once a list is erased: it is cleared until received again.</summary>
    Private Sub AtualizarGradeApagaLista()
        dgvSTATUSLISTA.DataSource = Nothing
        MsgBox(DLLSessao.TraduzPalavra("Lista apagada com êxito", False, False), MsgBoxStyle.Information)
    End Sub

    Private Sub AtualizarGradeEnviaComando()
        MsgBox(DLLSessao.TraduzPalavra("Comando enviado com êxito", False, False), MsgBoxStyle.Information)
    End Sub

    Private Sub AtualizarFirmwareInterface()
        ' Emptying the path means another update needs a file chosen again, since the existence
        ' check fails on an empty path.
        txtFIRMWARE.Text = ""
        MsgBox(DLLSessao.TraduzPalavra("Firmware atualizado com êxito", False, False), MsgBoxStyle.Information)
    End Sub

    Private Sub EnviarListaFeriadosInterface()
        MsgBox(DLLSessao.TraduzPalavra("Lista de feriados enviada com êxito", False, False), MsgBoxStyle.Information)
    End Sub

#End Region

End Class
