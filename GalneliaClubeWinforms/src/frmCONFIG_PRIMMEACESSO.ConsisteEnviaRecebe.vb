' Validates, sends, receives and saves a Henry Primme access device's configuration from this
' form. ConsisteDados checks the controls against model-specific and communication rules before
' any send, receive or save. Each device operation runs on a worker thread while the click handler
' pumps the UI; the workers read controls and update the form through Invoke. The cancel button's
' Enabled state is shared: aborting disables it, and the workers then stay silent on errors and
' skip further status queries. alterou_dados records unsent edits so that closing can offer to
' send them.
Imports System.Threading
Imports System.ServiceModel
Imports System.Text.RegularExpressions
Imports Galnelia.Comum.HenryPrimmeAcesso
Imports Galnelia.DBA
Imports Galnelia.Comum

Partial Public Class frmCONFIG_PRIMMEACESSO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every check passes; on the first failure it shows the message,
    ''' switches to the tab holding the bad field and usually focuses it. Model checks run first,
    ''' then the encryption key, port, last index, timeout, biometrics and client-mode checks.
    ''' </summary>
    Private Function ConsisteDados() As Boolean
        If primme.RetornaConfig(dadosEquipamento.Config).Modelo = Galnelia.Comum.HenryPrimmeAcesso.TiposModelo.Primme2000 Then
            ' On this model the password is checked only while chkMENU is checked, and fewer than
            ' 9 characters is rejected; for example 8 characters fails and 9 or more passes.
            ' Unchecking the menu clears the field.
            If chkMENU.Checked And txtSENHA.Text.Length < 9 Then
                MsgBox(DLLSessao.TraduzPalavra("A Senha de Acesso deve ter 9 dígitos", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabCOMUNICACAO
                Return False
            End If
        ElseIf primme.RetornaConfig(dadosEquipamento.Config).Modelo = Galnelia.Comum.HenryPrimmeAcesso.TiposModelo.X909 Then
            ' On X909 the password must be exactly 6 characters, whatever the menu checkbox says.
            If txtSENHA.Text.Length <> 6 Then
                MsgBox(DLLSessao.TraduzPalavra("A Senha de Acesso deve ter 6 dígitos", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabCOMUNICACAO
                txtSENHA.Focus()
                Return False
            End If

            Dim entrada As Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores = cboTIPO_LEITORA1.SelectedValue

            ' Reader 1 accepts only Depois or Nenhuma. Reader 2 and the external reader also
            ' accept Biometria, Chip and Selfie.
            If Not (entrada = Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Depois OrElse entrada = Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Nenhuma) Then
                MsgBox(DLLSessao.TraduzPalavra("Leitora", False, False) + " 1 " + DLLSessao.TraduzPalavra("não suporta este tipo de leitora", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabPERIFERICOS
                cboTIPO_LEITORA1.Focus()
                Return False
            End If

            entrada = cboTIPO_LEITORA2.SelectedValue

            If entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Depois And entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Nenhuma And entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Biometria And entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Chip And entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Selfie Then
                MsgBox(DLLSessao.TraduzPalavra("Leitora", False, False) + " 2 " + DLLSessao.TraduzPalavra("não suporta este tipo de leitora", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabPERIFERICOS
                cboTIPO_LEITORA2.Focus()
                Return False
            End If

            entrada = cboLEITOR_EXTERNO.SelectedValue

            If entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Depois And entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Nenhuma And entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Biometria And entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Chip And entrada <> Galnelia.Comum.HenryPrimmeAcesso.ConfiguracoesLeitores.Selfie Then
                MsgBox(lblLEITORA_4.Text + " " + DLLSessao.TraduzPalavra("não suporta este tipo de leitora", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabPERIFERICOS
                cboLEITOR_EXTERNO.Focus()
                Return False
            End If
        End If

        ' The pattern matches from the start of the text, so comparing the match to the whole text
        ' requires every character to be 0-9 or uppercase A-F. For example "1A2B" matches fully
        ' and passes, while "1a2b" matches only "1" and is rejected. An empty key matches empty
        ' and passes.
        Dim regex As New Regex("([0-9]|[A-F])*")

        If regex.Match(txtCHAVE_CRIPTOGRAFIA.Text).Value <> txtCHAVE_CRIPTOGRAFIA.Text Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a", False, False) + " " + DLLSessao.TraduzPalavra("chave criptografia", False, False).ToLower + " " + DLLSessao.TraduzPalavra("corretamente", False, False).ToLower, MsgBoxStyle.Exclamation)
            tcCONFIGS.SelectedTab = tabCOMUNICACAO
            txtCHAVE_CRIPTOGRAFIA.Focus()
            Return False
        End If

        'verifica porta comunicação
        Dim porta As UShort

        ' The port must parse as an unsigned 16-bit value, 0 to 65535; "70000" or "abc" fails.
        ' Because of this, the later CInt(txtPORTA.Text) always gets a valid number.
        If Not UShort.TryParse(txtPORTA.Text, porta) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a", False, False) + " " + DLLSessao.TraduzPalavra("porta", False, False).ToLower + " " + DLLSessao.TraduzPalavra("de", False, False).ToLower + " " + DLLSessao.TraduzPalavra("comunicação", False, False).ToLower + " " + DLLSessao.TraduzPalavra("corretamente", False, False).ToLower, MsgBoxStyle.Exclamation)
            tcCONFIGS.SelectedTab = tabCOMUNICACAO
            txtPORTA.Focus()
            Return False
        End If

        ' An empty last index is allowed. Otherwise it must be numeric and not negative.
        If txtULTIMOINDICE.Text <> String.Empty Then
            If Not IsNumeric(txtULTIMOINDICE.Text) OrElse CLng(txtULTIMOINDICE.Text) < 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Último índice inválido", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabINDICE
                txtULTIMOINDICE.Focus()
                Return False
            End If
        End If

        ' The combo value is converted through Byte into the validation mode used by the timeout
        ' and biometrics checks.
        Dim cfgModo As TiposValidacoes = CByte(cboMODO.SelectedValue)

        ' This is a warning, not a hard rule. For example, online mode with 1500 ms asks the user,
        ' answering No cancels, and answering Yes lets validation continue.
        If cfgModo = TiposValidacoes.Online AndAlso nudTIMEOUT_ONLINE.Value < 2000 Then
            If MsgBox(DLLSessao.TraduzPalavra("Não é recomendado utilizar timeout online com valor menor que 2000 milissegundos", False, False) + "." + vbCrLf + DLLSessao.TraduzPalavra("Tem certeza que deseja continuar?", False, False), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                tcCONFIGS.SelectedTab = tabACESSO
                nudTIMEOUT_ONLINE.Focus()
                Return False
            End If
        End If

        ' Online biometrics is refused in Offline or OffOn mode, or when the biometric direction
        ' combo is at its first entry, which the message ties to the biometric reader not being
        ' enabled.
        If chkBIOMETRIA_ONLINE.Checked AndAlso ((cfgModo = TiposValidacoes.Offline Or cfgModo = TiposValidacoes.OffOn) OrElse cboSENTIDO_BIOMETRICO.SelectedIndex = 0) Then
            MsgBox(DLLSessao.TraduzPalavra("Para utilizar Biometria Online deve-se ativar o Leitor Biométrico e utilizar modo de comunicação Online ou OnOff", False, False), MsgBoxStyle.Exclamation)
            tcCONFIGS.SelectedTab = tabBIOMETRIA
            Return False
        End If

        ' Any TCP mode other than the first entry is treated as client mode, and only then are the
        ' server IP, secure-connection IP and port uniqueness checked.
        If cboMODOTCP.SelectedIndex <> 0 Then
            If String.IsNullOrWhiteSpace(txtIPSERVIDOR.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("Para utilizar comunicação em modo cliente é necessário informar o IP do servidor", False, False), MsgBoxStyle.Exclamation)
                txtIPSERVIDOR.Focus()
                Return False
            ElseIf chkCONEXAO_SEGURA.Checked AndAlso txtIP_CONEXAO_SEGURA.Text.Trim() <> txtIPSERVIDOR.Text.Trim() Then
                MsgBox(DLLSessao.TraduzPalavra("Ao utilizar comunicação em modo cliente o IP da conexão segura deve ser o mesmo do servidor", False, False), MsgBoxStyle.Exclamation)
                txtIP_CONEXAO_SEGURA.Focus()
                Return False
            ElseIf VerificarOutrosEquipamentosMesmaPorta(dadosEquipamento.ID, CInt(txtPORTA.Text)) Then
                MsgBox(DLLSessao.TraduzPalavra("Existe outro equipamento com comunicação em modo cliente utilizando a mesma porta.", False, False) + Chr(13) + Chr(10) +
                       DLLSessao.TraduzPalavra("Configure o equipamento para utilizar outra porta.", False, False), MsgBoxStyle.Exclamation)
                txtPORTA.Focus()
                Return False
            End If


            Dim Cons1 As New Consultas(DLLSessao)

            'verifica IP servidor
            If txtIPSERVIDOR.Text = "" Then
                MsgBox(DLLSessao.TraduzPalavra("IP do Servidor inválido", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabCOMUNICACAO
                txtIPSERVIDOR.Focus()
                Return False
            End If

            ' Rejects server IP text that the shared SQL-injection test flags, adding the common
            ' invalid-characters message.
            If Cons1.TestaAntiSQLInjection(txtIPSERVIDOR.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) + " '" + DLLSessao.TraduzPalavra("IP do Servidor", False, False) + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) + vbCr + modPRINCIPAL.MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabCOMUNICACAO
                txtIPSERVIDOR.Focus()
                Return False
            End If
        End If

        'tudo certo, informações consistidas.
        Return True
    End Function

    ''' <summary>
    ''' Loads the stored config of every other device of Primme type, parses each one, and returns
    ''' True at the first client-mode config on the same TCP port. If no other rows exist, or none
    ''' match, it returns False.
    ''' </summary>
    Private Function VerificarOutrosEquipamentosMesmaPorta(ByVal equipamentoId As Integer, ByVal portaTCP As Integer) As Boolean
        Dim consultas As New Consultas(DLLSessao)

        For Each drEquipamentro As DataRow In consultas.RetornaTabela("select config from equipamentos where tipo = " & CInt(TipoHenry.HenryPrimme) & " and id <> " & CStr(equipamentoId), 0, False).Rows
            Dim config As sDadosConfigs = primme.RetornaConfig(drEquipamentro(0).ToString())

            If config.ModoTcp = ModoTCP.TcpClient AndAlso config.PortaTCP = portaTCP Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Persists the serialized config string currently in dadosEquipamento.Config under the device
    ''' ID. Callers must refresh that string first.
    ''' </summary>
    Private Sub SalvaDados()
        Dim equip As New Equipamentos(DLLSessao)
        equip.SalvaConfig(dadosEquipamento.ID, dadosEquipamento.Config)
    End Sub

    ''' <summary>
    ''' Worker-thread body. On success the device's config, as left in dadosEquipamento.Config, is
    ''' shown in the controls through Invoke. Errors are shown only while the cancel button is still
    ''' enabled, so an operation the user aborted ends without an error dialog.
    ''' </summary>
    Private Sub Receber()
        Dim resp As stuRESPOSTA_OFFLINE
        resp = primme.RecebeConfiguracoes(dadosEquipamento)

        If resp.ErroComunicacao Then
            If btnCANCELAR_OP.Enabled Then
                Me.Invoke(Sub()
                              MsgBox(resp.MensagemErro, MsgBoxStyle.Critical)
                          End Sub)
            End If
        Else
            Me.Invoke(Sub() ExibeConfiguracoes(primme.RetornaConfig(dadosEquipamento.Config)))
        End If
    End Sub

    Private Sub btnRECEBER_Click(sender As Object, e As EventArgs)
        ' Communication options are saved only after validation, so a failed check leaves them
        ' untouched.
        If Not ConsisteDados() Then Exit Sub

        SalvarOpcoesDeComunicacao()

        pnlAVISO_PRIMEIRA_VEZ.Visible = False

        HabilitaCampos(False)

        ' The thread is not joined. Instead the loop pumps messages every 50 ms, which keeps the
        ' form responsive and lets the worker's Invoke calls run on this UI thread. A blocking
        ' wait here would stall those Invoke calls.
        Dim t As New Thread(AddressOf Receber)
        t.Start()

        While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(50)
        End While

        HabilitaCampos(True)

        ' After a receive the controls match the device, so there is nothing unsent to offer when
        ' closing.
        alterou_dados = False
    End Sub

    ''' <summary>
    ''' Reads the controls through Invoke because this runs on the worker thread. It serializes them
    ''' into dadosEquipamento.Config, and that string is what gets sent and later saved. The result
    ''' dialogs are raised directly from this thread.
    ''' </summary>
    Private Sub Enviar()
        Dim ret As New stuRESPOSTA_OFFLINE
        Dim cfgs As sDadosConfigs = Me.Invoke(Function() AtualizaConfiguracao())

        dadosEquipamento.Config = primme.RetornaStringConfig(cfgs)

        ret = primme.EnviaConfiguracoes(dadosEquipamento)

        If ret.ErroComunicacao Then
            If btnCANCELAR_OP.Enabled Then MsgBox(ret.MensagemErro, MsgBoxStyle.Critical)
        Else
            MsgBox(DLLSessao.TraduzPalavra("As configurações foram enviadas com êxito", False, False), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub btnENVIAR_Click(sender As Object, e As EventArgs)
        If Not ConsisteDados() Then Exit Sub

        SalvarOpcoesDeComunicacao()

        HabilitaCampos(False)

        Dim t As New Thread(AddressOf Enviar)
        t.Start()

        While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(50)
        End While

        HabilitaCampos(True)

        alterou_dados = False

        ' Runs after the worker ends, saving the config string Enviar built, whether or not the
        ' send succeeded.
        SalvaDados()
    End Sub

    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs)
        If Not ConsisteDados() Then Exit Sub

        ' With unsent edits and a Yes answer, the full send runs, including its own save.
        ' Otherwise the config is rebuilt from the controls without contacting the device. Either
        ' way it is then saved and the form closes.
        If alterou_dados AndAlso MsgBox(DLLSessao.TraduzPalavra("Algumas configurações foram alteradas. Deseja enviá-las agora ao equipamento?", False, False), MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            btnENVIAR_Click(sender, e)
        Else
            ' This runs on the UI thread, where Invoke executes the function synchronously.
            Dim cfgs As sDadosConfigs = Me.Invoke(Function() AtualizaConfiguracao())

            dadosEquipamento.Config = primme.RetornaStringConfig(cfgs)
        End If

        SalvaDados()

        Me.Close()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clearing the password on uncheck keeps a hidden value from being stored, and it also skips
    ''' the Primme2000 length rule.
    ''' </summary>
    Private Sub chkMENU_CheckedChanged(sender As Object, e As EventArgs)
        If chkMENU.Checked Then
            txtSENHA.Enabled = True
        Else
            txtSENHA.Text = ""
            txtSENHA.Enabled = False
        End If

        alterou_dados = True
    End Sub

    ''' <summary>
    ''' Disabling the button after the abort is the signal the worker methods check to suppress
    ''' error dialogs and stop issuing status queries.
    ''' </summary>
    Private Sub btnCANCELAR_OP_Click(sender As Object, e As EventArgs)
        primme.AbortaOperacaoCorrente()
        btnCANCELAR_OP.Enabled = False
    End Sub

    Private Sub cboMEN_ENT_L1_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' The custom text box is usable only when the combo value is 2. The entry lines clear
        ' their text when disabled, but the exit lines below keep theirs.
        txtMEN_ENT_L1.Enabled = CByte(cboMEN_ENT_L1.SelectedValue) = 2

        If Not txtMEN_ENT_L1.Enabled Then
            txtMEN_ENT_L1.Text = String.Empty
        End If

        alterou_dados = True
    End Sub

    Private Sub cboMEN_ENT_L2_SelectedIndexChanged(sender As Object, e As EventArgs)
        txtMEN_ENT_L2.Enabled = CByte(cboMEN_ENT_L2.SelectedValue) = 2

        If Not txtMEN_ENT_L2.Enabled Then
            txtMEN_ENT_L2.Text = String.Empty
        End If

        alterou_dados = True
    End Sub

    Private Sub cboMEN_SAI_L1_SelectedIndexChanged(sender As Object, e As EventArgs)
        txtMEN_SAI_L1.Enabled = CByte(cboMEN_SAI_L1.SelectedValue) = 2

        alterou_dados = True
    End Sub

    Private Sub cboMEN_SAI_L2_SelectedIndexChanged(sender As Object, e As EventArgs)
        txtMEN_SAI_L2.Enabled = CByte(cboMEN_SAI_L2.SelectedValue) = 2

        alterou_dados = True
    End Sub

    ''' <summary>
    ''' Same worker-and-pump pattern as the main send, but without validation and without resetting
    ''' alterou_dados.
    ''' </summary>
    Private Sub btnMSG_ENVIAR_Click(sender As Object, e As EventArgs)
        HabilitaCampos(False)

        Dim t As New Thread(AddressOf EnviarMSGPadrao)
        t.Start()

        While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(50)
        End While

        HabilitaCampos(True)
    End Sub

    Private Sub btnMSG_RECEBER_Click(sender As Object, e As EventArgs)
        HabilitaCampos(False)

        Dim t As New Thread(AddressOf ReceberMSGPadrao)
        t.Start()

        While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(50)
        End While

        HabilitaCampos(True)
    End Sub

    ''' <summary>
    ''' Like Enviar, it first rebuilds the config from the controls through Invoke so the current
    ''' message text goes out with the device data.
    ''' </summary>
    Private Sub EnviarMSGPadrao()
        Dim ret As New stuRESPOSTA_OFFLINE
        Dim cfgs As sDadosConfigs = Me.Invoke(Function() AtualizaConfiguracao())

        dadosEquipamento.Config = primme.RetornaStringConfig(cfgs)

        ret = primme.EnviaMensagensPadrao(dadosEquipamento)

        If ret.ErroComunicacao Then
            If btnCANCELAR_OP.Enabled Then MsgBox(ret.MensagemErro, MsgBoxStyle.Critical)
        Else
            MsgBox(DLLSessao.TraduzPalavra("Comunicação concluída com êxito", False, False), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ReceberMSGPadrao()
        Dim resp As New stuRESPOSTA_OFFLINE

        ' On success, the received messages are reflected in dadosEquipamento.Config and shown by
        ' reloading all controls from it.
        resp = primme.RecebeMensagensPadrao(dadosEquipamento)

        If resp.ErroComunicacao Then
            If btnCANCELAR_OP.Enabled Then
                Me.Invoke(Sub()
                              MsgBox(resp.MensagemErro, MsgBoxStyle.Critical)
                          End Sub)
            End If
        Else
            Me.Invoke(Sub() ExibeConfiguracoes(primme.RetornaConfig(dadosEquipamento.Config)))
        End If
    End Sub

    Private Sub btnRECEBER_STATUS_Click(sender As Object, e As EventArgs)
        HabilitaCampos(False)

        Dim t As New Thread(AddressOf ReceberStatus)
        t.Start()

        While t.IsAlive
            Application.DoEvents()
            Thread.Sleep(50)
        End While

        HabilitaCampos(True)
    End Sub

    Private Sub ReceberStatus()
        Dim resp As New stuRESPOSTA_OFFLINE
        Dim resposta As String = ""
        Dim primmeAcesso As Boolean

        Dim config As sDadosConfigs = primme.RetornaConfig(dadosEquipamento.Config)
        ' Primme2000 skips the user-count and uncollected-records queries, leaving at most three
        ' status rows instead of five.
        primmeAcesso = (config.Modelo = Galnelia.Comum.HenryPrimmeAcesso.TiposModelo.Primme2000)
        ' The status table is filled on the worker thread. The grid is unbound first, through
        ' Invoke, and bound to it again only afterwards, through Invoke.
        Me.Invoke(Sub() dgvGRADE.DataSource = Nothing)
        ' Rows from the previous run are removed, so a failed query leaves its row absent rather
        ' than stale.
        dtStatus.Rows.Clear()

        ' The first query always runs. Each later one runs only while the cancel button is
        ' enabled, and a row is added only when its query has no communication error.
        resp = primme.RecebeStatus(dadosEquipamento, TiposStatus.ContaUsuarios, resposta)
        If Not resp.ErroComunicacao Then dtStatus.Rows.Add(DLLSessao.TraduzPalavra("Quantidade de Digitais", False, False), resposta)

        If btnCANCELAR_OP.Enabled And Not primmeAcesso Then
            resp = primme.RecebeStatus(dadosEquipamento, TiposStatus.ContaCadastros, resposta)
            If Not resp.ErroComunicacao Then dtStatus.Rows.Add(DLLSessao.TraduzPalavra("Quantidade de Usuários", False, False), resposta)
        End If

        If btnCANCELAR_OP.Enabled Then
            resp = primme.RecebeStatus(dadosEquipamento, TiposStatus.ContaRegistros, resposta)
            If Not resp.ErroComunicacao Then dtStatus.Rows.Add(DLLSessao.TraduzPalavra("Quantidade de Registros", False, False), resposta)
        End If

        If btnCANCELAR_OP.Enabled And Not primmeAcesso Then
            resp = primme.RecebeStatus(dadosEquipamento, TiposStatus.ContaAguardandoColeta, resposta)
            If Not resp.ErroComunicacao Then dtStatus.Rows.Add(DLLSessao.TraduzPalavra("Registros não coletados", False, False), resposta)
        End If

        If btnCANCELAR_OP.Enabled Then
            resp = primme.RecebeStatus(dadosEquipamento, TiposStatus.ContaCartoes, resposta)
            If Not resp.ErroComunicacao Then dtStatus.Rows.Add(DLLSessao.TraduzPalavra("Quantidade de cartões", False, False), resposta)
        End If

        ' Only the last executed query decides the outcome. For example, if the card count fails
        ' the error is shown and the grid is not rebound, while an earlier failure followed by a
        ' successful last query shows the grid without that row.
        If resp.ErroComunicacao Then
            If btnCANCELAR_OP.Enabled Then
                Me.Invoke(Sub()
                              MsgBox(resp.MensagemErro, MsgBoxStyle.Critical)
                          End Sub)
            End If
        Else
            Me.Invoke(Sub()
                          AtualizaGradeStatus()
                      End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Must run on the UI thread. Setting DataSource to Nothing first forces a fresh bind of
    ''' dtStatus, whose two columns become the information and value columns, each 200 pixels wide.
    ''' </summary>
    Private Sub AtualizaGradeStatus()
        Dim dgv As DataGridView

        dgv = dgvGRADE

        dgv.DataSource = Nothing
        dgv.DataSource = dtStatus

        dgv.Columns(0).HeaderText = DLLSessao.TraduzPalavra("Informação", False, False)
        dgv.Columns(1).HeaderText = DLLSessao.TraduzPalavra("Valor", False, False)

        dgv.Columns(0).Width = 200
        dgv.Columns(1).Width = 200

        dgv.Refresh()
        dgv = Nothing
    End Sub

    ''' <summary>
    ''' Handling this event stops the grid from showing its default error dialog for bad cell data.
    ''' </summary>
    Private Sub dgvGRADE_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Marks the form as changed so that Concluir offers to send.
    ''' </summary>
    Private Sub cboTAMPER_SelectedIndexChanged(sender As Object, e As EventArgs)
        alterou_dados = True
    End Sub

    Private Sub chkDESATIVAR_ICMP_CheckedChanged(sender As Object, e As EventArgs)
        alterou_dados = True
    End Sub

End Class
