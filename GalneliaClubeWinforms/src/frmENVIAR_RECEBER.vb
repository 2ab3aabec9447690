Imports Galnelia.Comum

''' <summary>
''' The offline jobs of the devices the user checks, through ComunicacaoOffline:
''' send date and time, send people, receive records, receive and send fingerprints; what each
''' device did is written in the box below. The two options of the people list are the ones the
''' scheduled communication reads (EnviarReceber_*).
''' </summary>
Public Class frmENVIAR_RECEBER

    ''' <summary>
    ''' WithEvents lets MensagemEquipamento reach its handler; a new object is made for each run.
    ''' </summary>
    Private WithEvents mComunicacao As Clube.ComunicacaoOffline

    Private Sub frmENVIAR_RECEBER_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        EncheEquipamentos(lstEQUIPAMENTOS)
        ' The options are kept as text, so only the exact "True" checks the box.
        chkSOMENTE_SEM_DIGITAIS.Checked = DLLSessao.LerConfig("EnviarReceber_SomenteSemDigitais") = "True"
        chkIGNORAR_BLOQUEADOS.Checked = DLLSessao.LerConfig("EnviarReceber_IgnorarBloqueados") = "True"
    End Sub

    Private Sub btnEXECUTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXECUTAR.Click
        Dim equipamentos As List(Of Integer) = EquipamentosMarcados(lstEQUIPAMENTOS)
        ' The order is fixed: Comunicar reads index 0 as date and time, 1 people, 2 records, 3
        ' receive fingerprints, 4 send fingerprints.
        Dim tarefas As Boolean() = {chkDATA_HORA.Checked, chkPESSOAS.Checked, chkREGISTROS.Checked, chkRECEBER_DIGITAIS.Checked, chkENVIAR_DIGITAIS.Checked}

        ' Both checks come before any option is saved or button disabled, so a refused run changes
        ' nothing.
        If equipamentos.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Nenhum equipamento foi selecionado", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not tarefas.Contains(True) Then
            MsgBox(DLLSessao.TraduzPalavra("Nenhuma operação foi selecionada", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Saved only when a run starts, so the scheduled communication uses the options of the
        ' last run.
        DLLSessao.SalvarConfig("EnviarReceber_SomenteSemDigitais", chkSOMENTE_SEM_DIGITAIS.Checked)
        DLLSessao.SalvarConfig("EnviarReceber_IgnorarBloqueados", chkIGNORAR_BLOQUEADOS.Checked)

        txtRESULTADO.Clear()
        ' Disabled so the user can neither start a second run nor close the window while devices
        ' are being worked.
        btnEXECUTAR.Enabled = False
        btnFECHAR.Enabled = False
        mComunicacao = New Clube.ComunicacaoOffline(DLLSessao)
        ' mComunicacao is disposed once AguardaTrabalho returns, and the closing line is written
        ' after the devices' lines.
        AguardaTrabalho(Sub() Comunicar(equipamentos, tarefas, chkSOMENTE_SEM_DIGITAIS.Checked, chkIGNORAR_BLOQUEADOS.Checked))
        mComunicacao.Dispose()
        Escreve(DLLSessao.TraduzPalavra("Comunicação concluída", False, False))
        btnEXECUTAR.Enabled = True
        btnFECHAR.Enabled = True
    End Sub

    ''' <summary>Each device in turn, each checked job (date/time, people, records, receive and send fingerprints) that its model has.</summary>
    Private Sub Comunicar(ByVal Equipamentos As List(Of Integer), ByVal Tarefas As Boolean(), ByVal SomenteSemDigitais As Boolean, ByVal IgnorarBloqueados As Boolean)
        ' Tells, by device type, which jobs a model supports.
        Dim modelos As New ListaEquipamentosDisponiveis(DLLSessao)
        Dim cadastro As New Comum.Equipamentos(DLLSessao)

        For Each id In Equipamentos
            Dim equipamento As New Comum.Equipamentos.stuEQUIPAMENTO
            ' Fills the device's record, whose code, description and type drive the lines below.
            cadastro.LocalizarEquipamento(id, equipamento)
            Escreve(equipamento.Codigo & " - " & equipamento.Descricao)

            ' The work is passed as a lambda so that a job the model lacks is never called; each
            ' captures this device's id.
            If Tarefas(0) Then Resultado("Enviando data e hora", modelos.PermiteEnvioDataHora(equipamento.Tipo), Function() mComunicacao.EnviarDataHora(id))
            If Tarefas(1) Then Resultado("Enviando pessoas", modelos.PermiteEnvioListaAcesso(equipamento.Tipo), Function() mComunicacao.EnviarPessoas(id, SomenteSemDigitais, IgnorarBloqueados))
            If Tarefas(2) Then Resultado("Recebendo registros", modelos.PermiteRecebimentoRegistros(equipamento.Tipo), Function() ReceberRegistros(id))
            If Tarefas(3) Then Resultado("Recebendo digitais", modelos.PermiteReceberDigitais(equipamento.Tipo), Function() ReceberDigitais(id))
            If Tarefas(4) Then Resultado("Enviando digitais", modelos.PermiteEnviarDigitais(equipamento.Tipo), Function() EnviarDigitais(id))
        Next
    End Sub

    Private Sub Resultado(ByVal Tarefa As String, ByVal Permite As Boolean, ByVal Trabalho As Func(Of stuRESPOSTA_OFFLINE))
        ' Every result line starts "- job: ", e.g. "- Enviando pessoas: ".
        Dim texto As String = "- " & DLLSessao.TraduzPalavra(Tarefa, False, False) & ": "

        ' The job is reported as unsupported and its work is skipped.
        If Not Permite Then
            Escreve(texto & DLLSessao.TraduzPalavra("Função não suportada por este equipamento", False, False))
            Exit Sub
        End If

        Dim resposta As stuRESPOSTA_OFFLINE = Trabalho()
        If resposta.ErroComunicacao Then
            Escreve(texto & DLLSessao.TraduzPalavra("Houve um erro na comunicação", False, False) & ": " & resposta.MensagemErro)
        Else
            ' The count is added only when above zero, e.g. "- Enviando pessoas: Concluído (35)".
            Escreve(texto & DLLSessao.TraduzPalavra("Concluído", False, False) & If(resposta.RegistrosProcessados > 0, " (" & resposta.RegistrosProcessados & ")", ""))
        End If
    End Sub

    ''' <summary>The records become accesses; those refused are listed.</summary>
    Private Function ReceberRegistros(ByVal EquipamentoID As Integer) As stuRESPOSTA_OFFLINE
        Dim rejeitados As DataTableRejeitados = Nothing
        ' The refused records come back in rejeitados, which stays Nothing if none are returned.
        Dim resposta As stuRESPOSTA_OFFLINE = mComunicacao.RecebeRegistros(EquipamentoID, rejeitados)

        If rejeitados IsNot Nothing AndAlso rejeitados.Rows.Count > 0 Then
            ' Only how many were refused is written, indented under the device.
            Escreve("  " & DLLSessao.TraduzPalavra("Registros rejeitados", False, False) & ": " & rejeitados.Rows.Count)
        End If
        Return resposta
    End Function

    ''' <summary>Every template the device lists is read into the people's fingerprints.</summary>
    Private Function ReceberDigitais(ByVal EquipamentoID As Integer) As stuRESPOSTA_OFFLINE
        Dim lista As New DataTableListaDigitais With {.minhaSESSAO = DLLSessao}
        ' The device's list of templates is read first; the templates are then fetched by that
        ' list.
        Dim resposta As stuRESPOSTA_OFFLINE = mComunicacao.RecebeListaDigitais(EquipamentoID, lista)

        ' If the list could not be read, its error is reported and no templates are fetched.
        If resposta.ErroComunicacao Then Return resposta
        Return mComunicacao.RecebeDigitais(EquipamentoID, lista)
    End Function

    ''' <summary>The templates of its kind not sent to the device since their last change.</summary>
    Private Function EnviarDigitais(ByVal EquipamentoID As Integer) As stuRESPOSTA_OFFLINE
        ' The device's biometric type chooses which templates are listed and tags each row sent.
        Dim tipo As Integer = New Comum.Equipamentos(DLLSessao).RetornaTipoBiometria(EquipamentoID)
        Dim lista As New DataTableListaDigitais With {.minhaSESSAO = DLLSessao}

        For Each linha As DataRow In New PessoasDigitais(DLLSessao).RetornaListaManutencaoDigitais(EquipamentoID, tipo, True, False).Rows
            lista.IncluirLinha(linha("n_identificador").ToString, linha("dedo_nome").ToString, CBool(linha("master")), CBool(linha("panico")), linha("template_codigo").ToString, tipo)
        Next
        Return mComunicacao.EnviaDigitais(EquipamentoID, lista)
    End Function

    ''' <summary>
    ''' Device messages are indented two spaces under the device's heading line.
    ''' </summary>
    Private Sub mComunicacao_MensagemEquipamento(ByVal Texto As String) Handles mComunicacao.MensagemEquipamento
        Escreve("  " & Texto)
    End Sub

    ''' <summary>One line in the box, from the job's thread as well.</summary>
    Private Sub Escreve(ByVal Texto As String)
        ' Invoke runs the same call on the window's thread, where it takes the Else branch and
        ' appends.
        If txtRESULTADO.InvokeRequired Then
            txtRESULTADO.Invoke(Sub() Escreve(Texto))
        Else
            txtRESULTADO.AppendText(Texto & vbCrLf)
        End If
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
End Class
