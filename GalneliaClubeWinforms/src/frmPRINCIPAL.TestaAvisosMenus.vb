' Runs the main form's startup checks and hosts most of its menu, link, button and timer handlers.
' Each check builds a service object over the shared DLLSessao session and asks it whether a
' warning applies. If one does, it opens a warning form through Abre_Form; the registration and
' update checks may instead close the main form. Nearly all menu handlers just pass a form to
' Abre_Form, while a few launch external files or start online communication. tmrMSG keeps polling
' the user's pending messages and restyles the messages link to match.
Imports Galnelia.Comum

Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

#Region "Declaracoes"
#End Region

#Region "Rotinas"
    ''' <summary>
    ''' Stacks up to three warning forms down the left side, starting at (10,10), each placed 5
    ''' pixels below the one before it. For example, if the birthday form is 120 pixels high, pos_y
    ''' becomes 10 + 120 + 5 = 135, so the overdue-accounts form opens at (10,135).
    ''' </summary>
    Private Sub TestaAvisosSistema()
        Dim objAvisos As New AvisosSistema(DLLSessao)
        ' Both counters start at zero and are passed to all three Verifica calls and to all three
        ' forms, so any value an earlier check leaves in them is what the later checks and forms
        ' receive.
        Dim regAniversariantes, regCont_Atraso As Integer

        Dim pos_y As Integer = 10
        Dim pos_x As Integer = 10

        If objAvisos.VerificaAniversariantes(regAniversariantes, regCont_Atraso) Then
            Dim FormANIV As New frmAVISO_ANIVERSARIANTES
            FormANIV.InformaAniversariantes(regAniversariantes, regCont_Atraso)
            Abre_Form(FormANIV)
            ' Location is set after Abre_Form, so it replaces whatever position the form had when
            ' it was opened.
            FormANIV.Location = New Point(pos_x, pos_y)
            ' Height is read after the form is opened, and the result moves the next form's top
            ' down past this one.
            pos_y += (FormANIV.Height + 5)
        End If

        If objAvisos.VerificaContasEmAtraso(regAniversariantes, regCont_Atraso) Then
            Dim FormCont As New frmAVISO_CONTAS_ATRASO
            FormCont.InformaContas(regAniversariantes, regCont_Atraso)
            Abre_Form(FormCont)
            FormCont.Location = New Point(pos_x, pos_y)
            pos_y += (FormCont.Height + 5)
        End If

        If objAvisos.VerificaAgendas(regAniversariantes, regCont_Atraso) Then
            Dim FormAgenda As New frmAVISO_AGENDA_ATRASO
            FormAgenda.InformaAgendas(regAniversariantes, regCont_Atraso)
            Abre_Form(FormAgenda)
            ' This is the last form in the stack, so pos_y is not advanced here.
            FormAgenda.Location = New Point(pos_x, pos_y)
        End If

    End Sub

    ''' <summary>
    ''' For an unregistered system, marks the title, reads the stored access count and either blocks
    ''' (shows the registration dialog, then closes) or shows an access-count notice. For a
    ''' registered system, it may show a monthly-payment notice and, from the day after the first
    ''' recorded registration date, sends registration data once on a background thread. Both paths
    ''' end with the people-limit check.
    ''' </summary>
    Private Sub TestaRegistro()
        ' Access limit for an unregistered system: up to 40 accesses get the notice, and the 41st
        ' blocks.
        Dim periodo_gratis As Integer = 40

        If Not DLLSessao.EhSistemaRegistrado Then
            Me.Text &= " (Não registrado)"

            'Verifica quantidade de acessos, e exibe aviso caso passe de 40
            Dim dta_cfg As DataTable
            Dim cons As New Comum.Consultas(DLLSessao)
            Dim QtdeAcesso As Integer = 0

            ' Only the first column of the first row is used below.
            dta_cfg = cons.RetornaTabela("select acessos from REGISTRO_SISTEMA_config", 0, False)
            ' An empty table or a null value leaves QtdeAcesso at 0, so the user gets the notice
            ' instead of being blocked.
            If dta_cfg.Rows.Count > 0 AndAlso Not IsDBNull(dta_cfg.Rows(0)(0)) Then
                Try
                    ' A value that cannot convert to Integer is ignored, and the count stays 0.
                    QtdeAcesso = CInt(dta_cfg.Rows(0)(0))
                Catch ex As Exception
                End Try
            End If
            ' The table is disposed as soon as the count has been read, before the decision is
            ' made.
            dta_cfg.Dispose()
            'deixa somente 40 acessos para sist. n/registrado
            If QtdeAcesso > periodo_gratis Then
                ' The comparison is strictly greater: 40 accesses shows the notice, and 41 reaches
                ' here. The dialog is modal, and Me.Close runs after it returns whatever the user
                ' did there.
                frmREGISTRO.ShowDialog()
                Me.Close()
            Else
                Dim tmp_av_reg As New frmREG_AVISO
                ' The notice receives both the current count and the limit, e.g. 12 and 40.
                tmp_av_reg.InformaAcessos(QtdeAcesso, periodo_gratis)
                Abre_Form(tmp_av_reg)
            End If
        Else
            ' Registered-system branch: monthly-payment notice first, then the one-time data send.
            Dim regSistema As New RegistroSistema(DLLSessao)


            Dim dataVencimento As String = ""
            ' dataVencimento starts empty, and the notice is given whatever string it holds after
            ' this call returns.
            If regSistema.MostrarAvisoRegistroMensalidade(dataVencimento) Then
                Dim tmp_av_reg As New frmREG_AVISO_MEN
                tmp_av_reg.InformaDataVencimento(dataVencimento)
                Abre_Form(tmp_av_reg)
            End If
            ' Only the exact string "True" counts as already sent; an empty or missing setting
            ' lets the send logic run.
            If Not DLLSessao.LerConfig("DadosEnviadosParaGalnelia") = "True" Then
                If DLLSessao.LerConfig("DataRegistroSistema") = "" Then
                    ' On the first run the current date is stored in dd/MM/yyyy form, so the send
                    ' cannot happen before the next day.
                    DLLSessao.SalvarConfig("DataRegistroSistema", Now.ToString("dd/MM/yyyy"))
                End If
                Dim DataSist As String = DLLSessao.LerConfig("DataRegistroSistema")
                ' If the stored text does not parse as a date, nothing is sent and the flag stays
                ' unset, so this check repeats on every start.
                If IsDate(DataSist) Then
                    ' The stored date has no time part, so it converts to midnight of that day.
                    ' Stored day D with now at D 23:00 gives Days = 0; any time on D+1 gives Days
                    ' = 1 and triggers the send.
                    Dim dias_receb = Now - CDate(DataSist)
                    If dias_receb.Days >= 1 Then
                        Dim enviaDados As New Comum.EnviarDadosSoftware(DLLSessao, My.Application.Info.Version.ToString)
                        Dim th_envia As New System.Threading.Thread(AddressOf enviaDados.EnviarDadosRegistro)
                        ' The thread runs EnviarDadosRegistro on its own, so startup does not wait
                        ' for the send to finish.
                        th_envia.Start()
                        ' The flag is saved right after Start, without waiting for the thread's
                        ' result, so this path does not start the send again.
                        DLLSessao.SalvarConfig("DadosEnviadosParaGalnelia", "True")
                    End If

                End If

            End If
        End If

        ' Runs in every branch, including after Me.Close in the blocked path, because Close does
        ' not leave this method.
        If Comum.modPUBLICO.UltrapassaLimitePessoasSQLCE(DLLSessao, 0) Then
            'mostra aviso que passou tamanho
            Dim frm As New frmAVISO_LIMITE_PESSOAS
            Abre_Form(frm)
        End If
    End Sub

    ''' <summary>
    ''' Opens the accounts-receivable notice only when ChecaDataGeracaoContasReceber returns True.
    ''' </summary>
    Private Sub TestaGerarContas()
        Dim objSO_Contas As New ContasReceber(DLLSessao)

        If objSO_Contas.ChecaDataGeracaoContasReceber Then
            Dim frmAvisoContas As New frmAVISO_CONTAS
            Abre_Form(frmAvisoContas)
        End If
    End Sub

#End Region

    Private Sub mnu2RELPESSOAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2RELPESSOAS.Click
        Abre_Form(frmREL_PESSOAS)
    End Sub

    Private Sub mnu2ACOMPANHAMENTOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2ACOMPANHAMENTOS.Click
        Abre_Form(frmACOMP_ACESSOS)
    End Sub

    Private Sub mnu2HISTORICO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2HISTORICO.Click
        Abre_Form(frmREL_HISTORICO_NUMEROS)
    End Sub

    Private Sub mnu3INCONFORMIDADE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3INCONFORMIDADE.Click
        Abre_Form(frmREL_INCONFORMIDADES)
    End Sub

    Private Sub mnu2FECHAR_TODAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2FECHAR_TODAS.Click
        ' MdiChildren returns an array, so closing children inside the loop does not change the
        ' collection being iterated.
        For Each w As Form In Me.MdiChildren
            w.Close()
        Next
    End Sub

    Private Sub mnu2SOBRE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2SOBRE.Click
        Abre_Form(frmSOBRE)
    End Sub

    Private Sub mnu3RESUMOACESSO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3RESUMOACESSO.Click
        Abre_Form(frmREL_RESUMO_ACESSOS)
    End Sub

    Private Sub mnu2LIBEXTRAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2LIBEXTRAS.Click
        Abre_Form(frmREL_LIBERACOES_EXTRAS)
    End Sub


    Private Sub mnu4FUNCOES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu4FUNCOES.Click
        Abre_Form(frmEQUIPAMENTOS_FUNCOES)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Starts online communication directly from the button, passing False when it is
        ' constructed and 0 to Iniciar.
        Dim o As New Clube.ComunicacaoOnline(DLLSessao, False)
        o.Iniciar(0)
    End Sub


    Private Sub mnu2IMPORTAR_BANCOS_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2IMPORTAR_BANCOS.Click
        Abre_Form(frmIMPORTAR_BANCOS)
    End Sub

    Private Sub mnu2PLANTA_BAIXA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2PLANTA_BAIXA.Click
        Abre_Form(frmPLANTA_BAIXA)
    End Sub

    Private Sub mnu3EQUIP_ESP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3EQUIP_ESP.Click
        Abre_Form(frmEQUIP_ESP)
    End Sub

    Private Sub mnu2PROCESSOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2PROCESSOS.Click
        Abre_Form(frmPROCESSOS)
    End Sub

    Private Sub mnu2REL_IMAGENS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_IMAGENS.Click
        Abre_Form(frmREL_IMAGENS)
    End Sub

    Private Sub mnu3CAMERAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3CAMERAS.Click
        Abre_Form(frmCAMERAS)
    End Sub

    Private Sub mnu2IMPFUNC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2IMPFUNC.Click
        Abre_Form(frmIMPORTAR_PESSOAS)
    End Sub

    Private Sub StatusDaComunicaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3STATUS_COMU.Click
        Abre_Form(frmSTATUS_COMUNICACAO)
    End Sub

    Private Sub lnkMENSAGENS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMENSAGENS.LinkClicked
        Abre_Form(frmMENSAGENS_USUARIOS)
    End Sub

    ''' <summary>
    ''' The timer is stopped while messages are counted and restarted at the end. The next interval
    ''' therefore counts from the end of this check, and a failure is logged by GravaErro without
    ''' stopping the polling.
    ''' </summary>
    Private Sub tmrMSG_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMSG.Tick
        tmrMSG.Stop()
        Try
            Dim usuMen As New UsuariosMensagens(DLLSessao)
            ' Counts pending messages for the logged-in user's ID only.
            Dim qtdMensagens As Integer = usuMen.QuantidadeMensagensPendentes(DLLSessao.DadosUsuario.ID)
            If qtdMensagens > 0 Then
                ' Chooses the singular or plural label, both passed through translation. For
                ' example, 3 pending messages gives the translated "Mensagens Recebidas" followed
                ' by " (3)".
                If qtdMensagens = 1 Then
                    lnkMENSAGENS.Text = DLLSessao.TraduzPalavra("Mensagem Recebida", False, False)
                Else
                    lnkMENSAGENS.Text = DLLSessao.TraduzPalavra("Mensagens Recebidas", False, False)
                End If

                imgMensagemAviso.Visible = True
                lnkMENSAGENS.Text &= " (" & qtdMensagens.ToString & ")"
                ' The font is replaced only when the style differs, so repeated ticks with the
                ' same state do not create a new Font each time.
                If lnkMENSAGENS.Font.Style <> FontStyle.Bold Then lnkMENSAGENS.Font = New Font(lnkMENSAGENS.Font, FontStyle.Bold)
            Else
                ' With no pending messages the icon is hidden and the link goes back to a plain
                ' translated label with regular style.
                imgMensagemAviso.Visible = False
                lnkMENSAGENS.Text = DLLSessao.TraduzPalavra("Mensagens", False, False)
                If lnkMENSAGENS.Font.Style <> FontStyle.Regular Then lnkMENSAGENS.Font = New Font(lnkMENSAGENS.Font, FontStyle.Regular)
            End If

        Catch ex As Exception
            GravaErro(ex)
        End Try
        tmrMSG.Start()
    End Sub

    Private Sub mnu2REL_NUMEROS_PROVISORIOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_NUMEROS_PROVISORIOS.Click
        Abre_Form(frmREL_NUMEROS_PROVISORIOS)
    End Sub

    Private Sub mnu4MSGESPEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu4MSGESPEC.Click
        Abre_Form(frmMENSAGENS_ESPECIFICAS)
    End Sub

    Private Sub CópiaDeSegurançaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CópiaDeSegurançaToolStripMenuItem.Click
        Abre_Form(frmBACKUP)
    End Sub

    Private Sub mnu2GRAU_PARENTESCO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2GRAU_PARENTESCO.Click
        Abre_Form(frmGRAU_PARENTESCO)
    End Sub

    Private Sub mnu2HISTORICO_CLASSIF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2HISTORICO_CLASSIF.Click
        Abre_Form(frmREL_HISTORICO_CLASSIF)
    End Sub

    Private Sub mnu2VEICULOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2VEICULOS.Click
        Abre_Form(frmVEICULOS)
    End Sub

    ''' <summary>
    ''' Picks the help file by application title, an HTML index under Web\Help or a PDF manual in
    ''' the application folder. Any failure to open it shows the not-found message.
    ''' </summary>
    Private Sub mnu2CONTEUDO_AJUDA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2CONTEUDO_AJUDA.Click
        Dim NomeArquivo As String = ""

        If DLLSessao.TituloAplicacao = "Clube.Net" Then
            ' The path is wrapped in double quotes, so folders with spaces stay one argument.
            NomeArquivo = """" & DLLSessao.CaminhoApp & "Web\Help\index.html" & """"
        Else
            NomeArquivo = """" & DLLSessao.CaminhoApp & "Manual do Sistema.pdf" & """"
        End If

        Try
            System.Diagnostics.Process.Start(NomeArquivo)
        Catch ex As Exception
            MsgBox("Arquivo de ajuda não foi encontrado no diretório do sistema", MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub mnu2REL_DIST_HORARIOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_DIST_HORARIOS.Click
        Abre_Form(frmREL_DISTRIBUICAO_HORARIOS)
    End Sub

    Private Sub mnu3OPCOES_LIMPEZA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3OPCOES_LIMPEZA.Click
        Abre_Form(frmOPCOES_LIMPEZA)
    End Sub

    Private Sub mnu2REL_VEICULOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_VEICULOS.Click
        Abre_Form(frmREL_VEICULOS)
    End Sub

    Private Sub mnu2TIPOS_PRODUTOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2TIPOS_PRODUTOS.Click
        Abre_Form(frmTIPOS_PRODUTOS)
    End Sub

    Private Sub mnu2PRODUTOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2PRODUTOS.Click
        Abre_Form(frmPRODUTOS)
    End Sub

    Private Sub mnu2REL_PRODUTOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_PRODUTOS.Click
        Abre_Form(frmREL_PRODUTOS)
    End Sub

    Private Sub mnu3FILTRO1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3FILTRO1.Click
        Abre_Form(frmFILTRO1)
    End Sub

    Private Sub mnu3FILTRO2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3FILTRO2.Click
        Abre_Form(frmFILTRO2)
    End Sub

    Private Sub mnu3FILTRO3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3FILTRO3.Click
        Abre_Form(frmFILTRO3)
    End Sub

    Private Sub mnu3FILTRO4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3FILTRO4.Click
        Abre_Form(frmFILTRO4)
    End Sub

    Private Sub mnu3FILTRO5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3FILTRO5.Click
        Abre_Form(frmFILTRO5)
    End Sub

    Private Sub mnu2BLOQUEIOEXTRA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2BLOQUEIOEXTRA.Click
        Abre_Form(frmBLOQUEIOEXTRA)
    End Sub

    Private Sub mnu2REL_BLOQEXTRA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_BLOQEXTRA.Click
        Abre_Form(frmREL_BLOQUEIOS_EXTRAS)
    End Sub

    Private Sub mnu2TIPOS_SERVICOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2TIPOS_SERVICOS.Click
        Abre_Form(frmTIPOS_SERVICOS)
    End Sub

    Private Sub mnu2BANCOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2BANCOS.Click
        Abre_Form(frmBANCOS)
    End Sub

    Private Sub mnu2CONTAS_CORRENTES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2CONTAS_CORRENTES.Click
        Abre_Form(frmCONTAS_CORRENTES)
    End Sub

    Private Sub mnu2SERVICOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2SERVICOS.Click
        Abre_Form(frmSERVICOS)
    End Sub

    Private Sub mnu2CONTAS_RECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2CONTAS_RECEBER.Click
        Abre_Form(frmCONTAS_RECEBER)
    End Sub

    Private Sub mnu2GERAR_CONTAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2GERAR_CONTAS.Click
        Abre_Form(frmGERAR_CONTAS_RECEBER)
    End Sub

    Private Sub mnu2REL_CONTAS_RECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_CONTAS_RECEBER.Click
        Abre_Form(frmREL_CONTAS_RECEBER)
    End Sub

    Private Sub mnu2REL_CONTAS_RECEBER_ATRASO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_CONTAS_RECEBER_ATRASO.Click
        Abre_Form(frmREL_CONTAS_REC_ATRASO)
    End Sub

    Private Sub mnu3LAYOUTS_BOLETOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3LAYOUTS_BOLETOS.Click
        Abre_Form(frmBOLETOS_LAYOUTS)
    End Sub

    Private Sub mnu2TURMAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2TURMAS.Click
        Abre_Form(frmTURMA)
    End Sub

    Private Sub mnu2ETIQUETAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2ETIQUETAS.Click
        Abre_Form(frmETIQUETAS)
    End Sub

    Private Sub mnu2FICHA_INSCRICAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2FICHA_INSCRICAO.Click
        Abre_Form(frmCONFIG_FICHA_INSCRICAO)
    End Sub

    Private Sub mnu2CONTAS_PAGAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2CONTAS_PAGAR.Click
        Abre_Form(frmCONTAS_PAGAR)
    End Sub

    Private Sub mnu3REL_CONTAS_PAGAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3REL_CONTAS_PAGAR.Click
        Abre_Form(frmREL_CONTAS_PAGAR)
    End Sub

    Private Sub mnu3REL_FLUXO_CAIXA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3REL_FLUXO_CAIXA.Click
        Abre_Form(frmREL_FLUXO_CAIXA)
    End Sub

    ''' <summary>
    ''' Only administrators get this check. It sends the running version to the update service and,
    ''' if an update is available and the user agrees, stores the file path in caminho_atualizacao
    ''' before closing the main form.
    ''' </summary>
    Public Sub TestaBaixarAtualizacao()
        With DLLSessao.DadosUsuario
            If Not .Administrador Then
                Exit Sub
            End If
            Dim servOnline As New ServicosOnline(DLLSessao)

            Dim caminho_arquivo As String = String.Empty

            Dim versao As Version = My.Application.Info.Version
            servOnline.InformaVersao(versao.Major.ToString(), versao.Minor.ToString(), versao.Build.ToString())
            versao = Nothing
            ' caminho_arquivo starts empty; the path saved on Yes is whatever this call left in
            ' it.
            If servOnline.VerificaInstalarAtualizacao(caminho_arquivo) Then

                If MsgBox(DLLSessao.TraduzPalavra("Deseja instalar a atualização do sistema agora?", False, False), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' The path is stored before Me.Close, so it is already set when the form
                    ' starts closing.
                    Me.caminho_atualizacao = caminho_arquivo
                    Me.Close()
                End If
            End If
            servOnline = Nothing
        End With
    End Sub

    Private Sub mnu3AT_AUTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3AT_AUTO.Click
        Abre_Form(frmSO_AT_AUTOMATICAS)
    End Sub

    Private Sub mnu3_BAC_REMOTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3_BAC_REMOTO.Click
        Abre_Form(frmSO_BACKUP_REMOTO)
    End Sub

    ''' <summary>
    ''' Shows the backup-error notice to administrators only, when the stored flag reads "True".
    ''' </summary>
    Private Sub TestaErroBackup()
        With DLLSessao.DadosUsuario
            If Not .Administrador Then Exit Sub
            If DLLSessao.LerConfig("BackupErro") = "True" Then
                ' The flag is cleared before the notice opens, so each recorded error is reported
                ' once, not on every start.
                DLLSessao.SalvarConfig("BackupErro", "")
                Abre_Form(frmAVISO_ERRO_BACKUP)
            End If
        End With
    End Sub

    Private Sub mnu3RESTRI_CADASTROS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3RESTRI_CADASTROS.Click
        Abre_Form(frmRESTRI_CADASTRO)
    End Sub

    Private Sub mnu2AVISOS_SISTEMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2AVISOS_SISTEMA.Click
        Abre_Form(frmCONFIG_AVISOS)
    End Sub

    Private Sub mnu3VISU_ACESSOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3VISU_ACESSOS.Click
        ' Checks for the viewer executable in the application folder before launching it. A
        ' missing file gives a translated warning with a period added after the translation.
        If Not IO.File.Exists(DLLSessao.CaminhoApp & "VisuClubeNet.exe") Then
            MsgBox(DLLSessao.TraduzPalavra("Visualizador de acessos não encontrado", False, False) & ".", MsgBoxStyle.Exclamation)
        Else
            System.Diagnostics.Process.Start(DLLSessao.CaminhoApp & "VisuClubeNet.exe")
        End If

    End Sub

    Private Sub mnu2MOV_AGENDA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2MOV_AGENDA.Click
        Abre_Form(frmAGENDA)
    End Sub

    Private Sub mnu3ULTIMO_ACESSO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3ULTIMO_ACESSO.Click
        Abre_Form(frmREL_ULTIMO_ACESSO)
    End Sub

    Private Sub mnu2AVISOS_EMAILS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2AVISOS_EMAILS.Click
        Abre_Form(frmCONFIG_AVISOS_EMAIL)
    End Sub

    Private Sub mnu4LIBCATRACA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu4LIBCATRACA.Click
        Abre_Form(frmLIBERA_CATRACA)
    End Sub

    Private Sub mnu2REL_CHEQUES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_CHEQUES.Click
        Abre_Form(frmREL_CHEQUES)
    End Sub

    Private Sub mnu2REL_NUMEROS_NAO_ENCONTRADOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2REL_NUMEROS_NAO_ENCONTRADOS.Click
        Abre_Form(frmREL_NUMEROS_NAO_ENCONTRADOS)
    End Sub

    Private Sub ListaDeChamadaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListaDeChamadaToolStripMenuItem.Click
        Abre_Form(frmREL_LISTA_CHAMADA)
    End Sub

    Private Sub mnu3IMPORTACAO_BOLETOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3IMPORTACAO_BOLETOS.Click
        Abre_Form(frmBOLETOS_RETORNOS_LAYOUTS)
    End Sub

    Private Sub mnu3BOLETOS_RETORNOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3BOLETOS_RETORNOS.Click
        Abre_Form(frmBOLETOS_RETORNOS)
    End Sub

    Private Sub mnu3BOLETOS_EXPORTACAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3BOLETOS_EXPORTACAO.Click
        Abre_Form(frmBOLETOS)
    End Sub

    Private Sub EnvioDeEmailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnvioDeEmailsToolStripMenuItem.Click
        Abre_Form(frmENVIAR_EMAILS)
    End Sub

    Private Sub mnu3REL_PERSONALIZADOS_CADASTRO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3REL_PERSONALIZADOS_CADASTRO.Click
        Abre_Form(frmREL_PERSONALIZADOS)
    End Sub
End Class
