' Sets which menus, filter items and shortcut buttons the logged-in user sees, builds the
' people-screens submenu from stored screen configurations, opens child forms from menu and
' toolbar clicks, and runs startup and shutdown work for the main window. On Shown, and again
' after a user switch, VerificaOpcoes, VerificaMenus and ArrumaMenusFiltros run in that order.
' VerificaOpcoes first sets the vehicle and people-screen items from configuration. VerificaMenus
' then hides restricted items and shows the rest, except those config-driven items.
' ArrumaMenusFiltros runs last so it can hide filters that have no configured name after the walk
' has shown them. The session object DLLSessao supplies user, configuration and translation to
' every step.
Imports System.IO
Imports Galnelia.Comum

Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Labels up to five filter items with their configured plural names. An unrestricted item with
    ''' an empty name is hidden. A restricted item keeps whatever VerificaMenus gave it. For
    ''' example, if only Nome_Filtro2_Plural is filled and no filter is restricted, only mnu3FILTRO2
    ''' is shown and the group stays visible.
    ''' </summary>
    Public Sub ArrumaMenusFiltros()
        ' Becomes True as soon as any filter item is actually shown, so all five being restricted
        ' or unnamed ends with the group hidden.
        Dim _ExistFiltro As Boolean = False
        Dim _Usuarios As New Usuarios(DLLSessao)

        ' The group is shown first unless restricted, and hidden again below if no filter ends up usable.
        mnu2FILTROS.Visible = Not _Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu2FILTROS.Name)

        If Not _Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO1.Name) Then
            Dim _Texto As String = DLLSessao.LerConfig("Nome_Filtro1_Plural")
            If _Texto <> "" Then
                mnu3FILTRO1.Text = _Texto
                mnu3FILTRO1.Visible = True
                _ExistFiltro = True
            Else
                mnu3FILTRO1.Visible = False
            End If
        End If

        If Not _Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO2.Name) Then
            Dim _Texto As String = DLLSessao.LerConfig("Nome_Filtro2_Plural")
            If _Texto <> "" Then
                mnu3FILTRO2.Text = _Texto
                mnu3FILTRO2.Visible = True
                _ExistFiltro = True
            Else
                mnu3FILTRO2.Visible = False
            End If
        End If

        If Not _Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO3.Name) Then
            Dim _Texto As String = DLLSessao.LerConfig("Nome_Filtro3_Plural")
            If _Texto <> "" Then
                mnu3FILTRO3.Text = _Texto
                mnu3FILTRO3.Visible = True
                _ExistFiltro = True
            Else
                mnu3FILTRO3.Visible = False
            End If
        End If

        If Not _Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO4.Name) Then
            Dim _Texto As String = DLLSessao.LerConfig("Nome_Filtro4_Plural")
            If _Texto <> "" Then
                mnu3FILTRO4.Text = _Texto
                mnu3FILTRO4.Visible = True
                _ExistFiltro = True
            Else
                mnu3FILTRO4.Visible = False
            End If
        End If

        If Not _Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO5.Name) Then
            Dim _Texto As String = DLLSessao.LerConfig("Nome_Filtro5_Plural")
            If _Texto <> "" Then
                mnu3FILTRO5.Text = _Texto
                mnu3FILTRO5.Visible = True
                _ExistFiltro = True
            Else
                mnu3FILTRO5.Visible = False
            End If
        End If

        If Not _ExistFiltro Then
            mnu2FILTROS.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The four shortcut buttons are reset to visible first because VerificaMenu can only hide
    ''' them. Without the reset, a user switched in through cmdTROCA would inherit buttons hidden
    ''' for the previous user.
    ''' </summary>
    Sub VerificaMenus()

        cmdPESSOAS.Visible = True
        cmdHORARIOS.Visible = True
        cmdCONTAS_RECEBER.Visible = True
        cmdACESSO.Visible = True

        For Each _MenuStrip As ToolStripMenuItem In MenuStrip.Items
            VerificaMenu(_MenuStrip)
        Next

        AjustarMenusRelatoriosPersonalizados()

        ' Runs after the menu walk, because the walk would otherwise make the support item visible
        ' again.
        If EhPersonalizado() Then
            Me.mnu2OBTER_SUPORTE.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Walks the menu tree depth-first. A restricted item is hidden. Its mapped shortcut button is
    ''' also hidden when either the top-level group or the specific item is restricted, so
    ''' restricting mnu1CADASTRO hides both cmdPESSOAS and cmdHORARIOS. Children are still visited
    ''' under a hidden parent, so a restriction on a nested item still reaches its button.
    ''' </summary>
    Private Sub VerificaMenu(ByVal menu As ToolStripMenuItem)
        Dim _HaFilho As Boolean = True
        Dim _Usuarios As New Usuarios(DLLSessao)

        If _Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, menu.Name) Then

            menu.Visible = False

            If menu.Name = "mnu1CADASTRO" Or menu.Name = "mnu2PESSOA" Then
                cmdPESSOAS.Visible = False
            End If

            If menu.Name = "mnu1CADASTRO" Or menu.Name = "mnu2HORARIO" Then
                cmdHORARIOS.Visible = False
            End If

            If menu.Name = "mnu1MOVIMENTACOES" Or menu.Name = "mnu2CONTAS_RECEBER" Then
                cmdCONTAS_RECEBER.Visible = False
            End If

            If menu.Name = "mnu1RELATORIO" Or menu.Name = "mnu2ACESSOS" Or menu.Name = "mnu3ACESSOPESSOAL" Then
                cmdACESSO.Visible = False
            End If

        Else

            _HaFilho = True
            ' aqui e ativado os menus que nao estiverem com bloqueio, desde que nao
            ' sejam menus que nao tenham filhos
            Select Case menu.Name

                Case "mnu2VEICULOS"
                    _HaFilho = False

                Case "mnu2TELAS_PESSOAS"
                    _HaFilho = False

                Case "mnu2REL_VEICULOS"
                    _HaFilho = False

            End Select

            If _HaFilho Then
                menu.Visible = True
            End If

        End If

        ' Separators and other non-menu entries in the drop-down fail the type check and are
        ' skipped.
        For Each _MenuItem In menu.DropDownItems
            If TypeOf _MenuItem Is ToolStripMenuItem Then
                VerificaMenu(DirectCast(_MenuItem, ToolStripMenuItem))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the people-screens submenu from scratch on every call, so repeated calls after a
    ''' user switch do not duplicate entries. It then sets the vehicle items from the
    ''' UsarControleVeiculos setting.
    ''' </summary>
    Sub VerificaOpcoes()
        ' Removing from the last index down keeps the remaining indexes valid while the collection
        ' shrinks.
        For _Contador As Integer = mnu2TELAS_PESSOAS.DropDownItems.Count - 1 To 0 Step -1
            mnu2TELAS_PESSOAS.DropDownItems.RemoveAt(_Contador)
        Next

        Dim _ConfigTelasPessoas As New ConfigTelasPessoas(DLLSessao)
        Dim _Classificacoes As New Classificacoes(DLLSessao)

        For Each _ConfigTela As ConfigTelasPessoas.stuConfigTela In _ConfigTelasPessoas.RetornaConfigsTelas()

            ' The caption is the classification's description, and the icon is shared with the
            ' main people menu item.
            Dim _Item As New ToolStripMenuItem(_Classificacoes.RetornaDescricao(_ConfigTela.ClassificacaoID), mnu2PESSOA.Image)
            _Item.Name = "mnuTELA_PESSOA" & _ConfigTela.ClassificacaoID.ToString

            _Item.ImageScaling = ToolStripItemImageScaling.None
            ' The classification ID stored in Tag is what mnuTELA_PESSOA_Click reads back to find
            ' the screen configuration.
            _Item.Tag = _ConfigTela.ClassificacaoID
            AddHandler _Item.Click, AddressOf mnuTELA_PESSOA_Click
            mnu2TELAS_PESSOAS.DropDownItems.Add(_Item)
        Next

        ' The submenu is shown only when at least one screen configuration produced an entry.
        mnu2TELAS_PESSOAS.Visible = (mnu2TELAS_PESSOAS.DropDownItems.Count > 0)

        ' String.Equals is an exact, case-sensitive comparison, so only the text "True" turns
        ' vehicle control on; "true" or an empty value leaves it off.
        Dim _ControleVeiculoAtivo = DLLSessao.LerConfig("UsarControleVeiculos").Equals("True")

        If _ControleVeiculoAtivo Then
            mnu2VEICULOS.Visible = True
            mnu2REL_VEICULOS.Visible = True
        Else
            mnu2VEICULOS.Visible = False
            mnu2REL_VEICULOS.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Looks up the screen configuration by the clicked item's Tag. Each click opens a new
    ''' frmPESSOA instance, filtered to that classification.
    ''' </summary>
    Private Sub mnuTELA_PESSOA_Click(sender As Object, e As EventArgs)
        Dim ConfigTelasPessoas As New ConfigTelasPessoas(DLLSessao)
        Dim _ConfigTela As ConfigTelasPessoas.stuConfigTela = ConfigTelasPessoas.RetornaConfigTela(CType(DirectCast(sender, ToolStripMenuItem).Tag, Integer))

        Dim frm As New frmPESSOA()
        ' An empty colour or an ARGB value of 0 is treated as no colour set, leaving the form's
        ' default background.
        If Not _ConfigTela.CorFundoTela.IsEmpty And _ConfigTela.CorFundoTela.ToArgb <> 0 Then
            frm.BackColor = _ConfigTela.CorFundoTela
        End If

        frm.AtivarFiltroClassificacao(_ConfigTela.ClassificacaoID)
        Abre_Form(frm)
    End Sub

#Region "Barra de ferramentas"

    ''' <summary>
    ''' Runs when the main window closes. If an update file path was recorded, it starts that
    ''' installer with a silent flag and the application folder. If the file is gone, it warns and
    ''' clears both saved download settings instead. Either way the whole application then exits.
    ''' </summary>
    Private Sub frmPRINCIPAL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If caminho_atualizacao <> "" Then
            If File.Exists(caminho_atualizacao) = False Then
                MsgBox(DLLSessao.TraduzPalavra("Não foi possível localizar o arquivo de atualização"), MsgBoxStyle.Critical)
                DLLSessao.SalvarConfig("UltVersaoBaixada", "")
                DLLSessao.SalvarConfig("UltCaminhoVersaoBaixada", "")
            Else
                ' The installer path and the application folder are wrapped in quotes so paths
                ' containing spaces reach the process as single arguments.
                Call Process.Start("""" & caminho_atualizacao & """", "/silencioso=1 /caminho=""" & DLLSessao.CaminhoApp & """")
            End If
        End If
        Application.[Exit]()
    End Sub

    Private Sub frmPRINCIPAL_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

#End Region

    ''' <summary>
    ''' Applies optional branding files found in the application folder. jcm.fun sets the window
    ''' background, and jcm.brf sets the button bar background and hides the default logo and
    ''' titles. jcm.icn sets the window icon. jcm.fbt sets every shortcut button's background.
    ''' </summary>
    Private Sub frmPRINCIPAL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.WindowState = Windows.Forms.FormWindowState.Maximized

        ' Verifica se tem algum arquivo com imagem de fundo a ser exibida
        If File.Exists(DLLSessao.CaminhoApp & "jcm.fun") Then
            Me.BackgroundImage = System.Drawing.Image.FromFile(DLLSessao.CaminhoApp & "jcm.fun")
        End If

        If File.Exists(DLLSessao.CaminhoApp & "jcm.brf") Then
            pnlBOTOES.BackgroundImage = System.Drawing.Image.FromFile(DLLSessao.CaminhoApp & "jcm.brf")

            Panel1.BackgroundImage = Nothing
            imgLOGO.Visible = False
            lblGALNELIA.Visible = False
            ApplicationTitle.Visible = False
        Else
            ' The translated logo is used only when no button-bar image replaced the default logo.
            If DLLSessao.Idioma <> Idiomas.Português Then
                imgLOGO.Image = modPUBLICO.BuscarCuboSistemaTraduzido(DLLSessao)
            End If
        End If

        ' Verifica se tem algum arquivo com icone da janela a ser exibido
        If File.Exists(DLLSessao.CaminhoApp & "jcm.icn") Then
            Me.Icon = New Icon(DLLSessao.CaminhoApp & "jcm.icn")
        End If

        ' testa se ha arquivos com as imagens do submenu
        If File.Exists(DLLSessao.CaminhoApp & "jcm.fbt") Then
            Me.cmdPESSOAS.BackgroundImage = System.Drawing.Image.FromFile(DLLSessao.CaminhoApp & "jcm.fbt")
            Me.cmdHORARIOS.BackgroundImage = System.Drawing.Image.FromFile(DLLSessao.CaminhoApp & "jcm.fbt")
            Me.cmdCONTAS_RECEBER.BackgroundImage = System.Drawing.Image.FromFile(DLLSessao.CaminhoApp & "jcm.fbt")
            Me.cmdACESSO.BackgroundImage = System.Drawing.Image.FromFile(DLLSessao.CaminhoApp & "jcm.fbt")
            Me.cmdTROCA.BackgroundImage = System.Drawing.Image.FromFile(DLLSessao.CaminhoApp & "jcm.fbt")
            Me.cmdFECHAR.BackgroundImage = System.Drawing.Image.FromFile(DLLSessao.CaminhoApp & "jcm.fbt")

            ' This flag is set during Load, which completes before Shown runs the menu checks.
            personalizado = True
        End If

        ' Translation runs after the branding changes and before the title is set, so the title
        ' assigned below is not overwritten by the translation pass.
        DLLSessao.TraduzTela(Me)

        ' Caso seja a personalizacao, exibe o titulo de aplicacao no titulo da tela
        If EhPersonalizado() Then
            Me.Text = DLLSessao.TituloAplicacao
        Else
            Me.Text = "Galnelia " & DLLSessao.TituloAplicacao
        End If

        mnu2REL_NUMEROS_PROVISORIOS.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Números Provisórios")
    End Sub

    ''' <summary>
    ''' These handlers pass Visual Basic default form instances, so repeated clicks work with the
    ''' same instance of each form.
    ''' </summary>
    Private Sub mnu2EMPRESA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2EMPRESA.Click
        Abre_Form(frmEMPRESA)
    End Sub

    Private Sub mnu2PESSOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2PESSOA.Click
        Abre_Form(frmPESSOA)
    End Sub

    Private Sub mnu2CLASSIFICACAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2CLASSIFICACAO.Click
        Abre_Form(frmCLASSIFICACAO)
    End Sub

    Private Sub mnu2HORARIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2HORARIO.Click
        Abre_Form(frmHORARIO)
    End Sub

    Private Sub mnu2NIVEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2NIVEL.Click
        Abre_Form(frmNIVEL)
    End Sub

    Private Sub mnu2ESTADOCIVIL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2ESTADOCIVIL.Click
        Abre_Form(frmESTADOCIVIL)
    End Sub

    Private Sub mnu2LIBERACAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2LIBERACAO.Click
        Abre_Form(frmLIBERACAOEXTRA)
    End Sub

    Private Sub mnu2AMBIENTE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2AMBIENTE.Click
        Abre_Form(frmAMBIENTE)
    End Sub

    Private Sub mnu3CADUSU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3CADUSU.Click
        Abre_Form(frmUSUARIOS)
    End Sub

    Private Sub mnu3MENUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3MENUS.Click
        Abre_Form(frmMENUS)
    End Sub

    Private Sub mnu3LOG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3LOG.Click
        Abre_Form(frmLOG)
    End Sub

    Private Sub mnu4CADEQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu4CADEQUIP.Click
        Abre_Form(frmEQUIPAMENTOS)
    End Sub

    Private Sub mnu4AGENDA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu4AGENDA.Click
        Abre_Form(frmAGENDACOMUNICACAO)
    End Sub

    Private Sub mnu2NUMESP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2NUMESP.Click
        Abre_Form(frmNUMEROSESPECIAIS)
    End Sub

    Private Sub mnu2PERGUNTAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2PERGUNTAS.Click
        Abre_Form(frmPERGUNTASADICIONAIS)
    End Sub

    Private Sub mnu2TIPOFOTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2TIPOFOTO.Click
        Abre_Form(frmTIPOSFOTOS)
    End Sub

    Private Sub mnu3ACESSOPESSOAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3ACESSOPESSOAL.Click
        Abre_Form(frmACESSOPESSOAL)
    End Sub

    Private Sub mnu2ONLINE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2ONLINE.Click
        ' The password check returns False when access is refused, and the action is then
        ' abandoned.
        If Not Testa_Senha(Usuarios.TipoSenha.BaixaCarga) Then
            Exit Sub
        End If

        Try
            ' The agent executable is started from the application's own directory with argument
            ' 1. Any exception from starting it is caught and ignored, so the user sees no
            ' message.
            Call Process.Start(IO.Path.Combine(My.Application.Info.DirectoryPath, "ClubeNet_SOnline_Agente.exe"), "1")

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The toolbar buttons reuse the menu handlers with Nothing arguments, which works because
    ''' those handlers do not read sender or e.
    ''' </summary>
    Private Sub cmdPESSOAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPESSOAS.Click
        mnu2PESSOA_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdHORARIOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHORARIOS.Click
        mnu2HORARIO_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdCONTAS_RECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCONTAS_RECEBER.Click
        mnu2CONTAS_RECEBER_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdACESSO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdACESSO.Click
        mnu3ACESSOPESSOAL_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' After the login dialog closes, the menus are recomputed for whoever is now logged in, in the
    ''' same order used at startup.
    ''' </summary>
    Private Sub cmdTROCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTROCA.Click
        Dim frm As New frmLOGIN
        frm.TelaJaAberta = True
        frm.ShowDialog()
        VerificaOpcoes()
        VerificaMenus()
        ArrumaMenusFiltros()
    End Sub

    ''' <summary>
    ''' Closing raises FormClosed, which handles any pending update and exits the application.
    ''' </summary>
    Private Sub cmdFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFECHAR.Click
        Me.Close()
    End Sub

#Region "Barra de menus"

    Private Sub mnu2FERIADOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2FERIADOS.Click
        Abre_Form(frmFERIADO)
    End Sub

    Private Sub mnu3ACESSODIARIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3ACESSODIARIO.Click
        Abre_Form(frmACESSODIARIO)
    End Sub

    Private Sub mnu3ACESSOEQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3ACESSOEQUIP.Click
        Abre_Form(frmACESSOEQUIP)
    End Sub

    Private Sub mnu3ESTATISTICAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3ESTATISTICAS.Click
        Abre_Form(frmESTATISTICAS)
    End Sub

    ''' <summary>
    ''' Sending and receiving data requires the same password type as the online agent.
    ''' </summary>
    Private Sub mnu2ENVIARRECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2ENVIARRECEBER.Click
        If Not Testa_Senha(Usuarios.TipoSenha.BaixaCarga) Then
            Exit Sub
        End If

        Abre_Form(frmENVIAR_RECEBER)
    End Sub

    Private Sub mnu2ARQUIVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2ARQUIVO.Click
        Abre_Form(frmRECEBER_ARQUIVO)
    End Sub

    ''' <summary>
    ''' Special settings are gated by their own password type.
    ''' </summary>
    Private Sub mnu2CONFIG_ESPECIAIS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2CONFIG_ESPECIAIS.Click
        If Not Testa_Senha(Usuarios.TipoSenha.ConfigEspeciais) Then
            Exit Sub
        End If

        Abre_Form(frmCONFIG_ESPECIAIS)
    End Sub

#End Region

    ''' <summary>
    ''' Startup checks run first, then menu setup in its required order. The message timer handler
    ''' is invoked once immediately, so messages appear without waiting for the first tick.
    ''' </summary>
    Private Sub frmPRINCIPAL_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TestaFecharSplash()
        TestaRegistro()
        TestaGerarContas()
        TestaAvisosSistema()

        VerificaOpcoes()
        VerificaMenus()
        ArrumaMenusFiltros()
        tmrMSG_Tick(Nothing, Nothing)

        VerificarAvisos()
    End Sub

    ''' <summary>
    ''' Both task sources refresh their unexecuted tasks before pending warnings are read, so the
    ''' warning list includes them. The warning form opens only when there is at least one row. The
    ''' support notice is checked only when the application is not customised.
    ''' </summary>
    Private Sub VerificarAvisos()
        Dim _AvisoTarefa As New AvisoTarefa(DLLSessao)
        Dim _Tarefas As New AgendaTarefas(DLLSessao)
        Dim _Agenda As New AgendaComunicacao(DLLSessao)

        _Tarefas.AtualizarTarefasNaoExecutadas()
        _Agenda.AtualizarTarefasNaoExecutadas()

        Dim _DtAviso As DataTable = _AvisoTarefa.RetornarAvisosPendentes()

        If _DtAviso.Rows.Count > 0 Then
            Dim frm As New frmAVISO_TAREFAS
            frm.CarregarDados(_DtAviso)
            Abre_Form(frm)
        End If

        If Not EhPersonalizado() Then
            Dim _SuporteUsuario As New SuporteUsuario(DLLSessao)

            If _SuporteUsuario.DeveExibirAvisoSuporte() Then
                Abre_Form(frmAVISO_OBTER_SUPORTE)
            End If
        End If
    End Sub

End Class
