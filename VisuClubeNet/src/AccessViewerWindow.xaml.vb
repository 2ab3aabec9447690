Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.Clube
Imports System.Runtime.InteropServices
Imports System.Windows.Media
Imports System.Windows.Input

Partial Public Class AccessViewerWindow

    ''' <summary>
    ''' Id of the newest row in eventos_acessos that has already been handled. Loaded seeds it so
    ''' that accesses from before the window opened are not shown. Each poll compares the current
    ''' newest id against it.
    ''' </summary>
    Private ultimo_acesso_id As ULong
    ''' <summary>
    ''' Works the same way as ultimo_acesso_id, but for eventos_registros. VerificaEventosRegistros
    ''' compares against it and then updates it.
    ''' </summary>
    Private ultimo_registro_id As ULong
    ''' <summary>
    ''' Set only when MaximizaOuMinimizaTelaAoFazerAcesso(True) maximizes the window because of an
    ''' event. The clear timer minimizes the window again only while this is True, so a window the
    ''' user maximized is left alone.
    ''' </summary>
    Private maximiza_por_acesso As Boolean
    ''' <summary>
    ''' Session shared by every query, translation and configuration helper in this window.
    ''' CriaSessao must fill it in before Loaded runs any query.
    ''' </summary>
    Private DLLSessao As New Galnelia.Comum.Sessao
    ''' <summary>
    ''' Equipment rows bound to lstEQUIPAMENTOS. The Selecionado flags are saved on close as "(id)"
    ''' tokens and read back by PreencheLista.
    ''' </summary>
    Private lEquipamentos As New List(Of Equipamento)
    ''' <summary>
    ''' Chooses whether the identifier is shown in the password box or the plain text box. It keeps
    ''' its default of False until Loaded reads the configuration, so the LimpaCampos call from the
    ''' constructor writes to the text box.
    ''' </summary>
    Private UsarMascaraNIdentificador As Boolean = False
    ''' <summary>
    ''' Window and canvas backgrounds captured in Loaded. LimpaCampos puts them back after
    ''' VerificaCorTela has painted a classification colour. They stay Nothing until Loaded has run.
    ''' </summary>
    Private background_fora As Brush
    Private background_dentro As Brush

    ''' <summary>
    ''' One-second polling timer. Each tick stops it first and starts it again only after the checks
    ''' finish, so a slow query can never run ticks on top of each other.
    ''' </summary>
    Private WithEvents tmrACESSOS As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(1000), .IsEnabled = False}
    ''' <summary>
    ''' One-shot timer that clears the displayed event. Its interval is replaced by the user's
    ''' seconds setting in Loaded and when the settings panel is closed.
    ''' </summary>
    Private WithEvents tmrLIMPAR As New System.Windows.Threading.DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(3000), .IsEnabled = False}
    ''' <summary>
    ''' Tray icon that is shown while the window is minimized. A double-click on it restores the
    ''' window.
    ''' </summary>
    Private WithEvents ntiICONE As New System.Windows.Forms.NotifyIcon With {.Icon = My.Resources.icone, .Text = "Visualizador de Acessos"}

    Public Sub New()
        ' Esta chamada é requerida pelo Windows Form Designer.
        InitializeComponent()
        ' AjustaTela runs before the session exists and only touches settings and controls.
        ' CriaSessao may end the whole process if no database connection file is found.
        AjustaTela()
        CriaSessao()
    End Sub

    ''' <summary>
    ''' Opens the settings panel. When automatic clearing is on and the seconds box is empty, it is
    ''' given the default of 3 so the panel never shows a blank value.
    ''' </summary>
    Private Sub lnkCONFIG_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lnkCONFIG.MouseDown
        brdEQUIPAMENTOS.Visibility = Windows.Visibility.Visible
        canEQUIPAMENTOS.Visibility = Windows.Visibility.Visible

        If chkNaoLimpar.IsChecked = False Then
            If String.IsNullOrEmpty(txtLIMPAR_SEGUNDOS.Text) Then
                txtLIMPAR_SEGUNDOS.Text = "3"
            End If
        End If
    End Sub

    Private Sub lnkFECHAR_EQUIPAMENTOS_MouseDown(sender As Object,
            e As System.Windows.Input.MouseButtonEventArgs) Handles lnkFECHAR_EQUIPAMENTOS.PreviewMouseDown
        ' Applies the clear interval when the panel is closed. Text that is not numeric or is not
        ' above zero falls back to 3 seconds, so "0" becomes 3. When clearing is turned off, the
        ' interval is left unchanged, since tmrLIMPAR is then never started.
        If IsNumeric(txtLIMPAR_SEGUNDOS.Text) AndAlso CInt(txtLIMPAR_SEGUNDOS.Text) > 0 Then
            tmrLIMPAR.Interval = TimeSpan.FromSeconds(CInt(txtLIMPAR_SEGUNDOS.Text))
        Else
            If chkNaoLimpar.IsChecked = False Then
                txtLIMPAR_SEGUNDOS.Text = "3"
                tmrLIMPAR.Interval = TimeSpan.FromSeconds(CInt(txtLIMPAR_SEGUNDOS.Text))
            End If
        End If

        brdEQUIPAMENTOS.Visibility = Windows.Visibility.Hidden
        canEQUIPAMENTOS.Visibility = Windows.Visibility.Hidden
    End Sub

    Private Sub lnkSAIR_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lnkSAIR.MouseDown
        Me.Close()
    End Sub

    ''' <summary>
    ''' Brings the window back from the tray: it is made visible, the icon is hidden and the state
    ''' is set back to Normal.
    ''' </summary>
    Private Sub ntiICONE_DoubleClick(sender As Object, e As System.EventArgs) Handles ntiICONE.DoubleClick
        Me.Visibility = Windows.Visibility.Visible
        ntiICONE.Visible = False
        Me.Show()
        Me.WindowState = Windows.WindowState.Normal
    End Sub

    ''' <summary>
    ''' Leaving "select" mode clears every saved selection. Refresh makes the list show the cleared
    ''' flags, and the list is disabled because all equipment is now shown.
    ''' </summary>
    Private Sub radEQUIPAMENTOS_SELECIONAR_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles radEQUIPAMENTOS_SELECIONAR.Unchecked
        Dim x As Integer

        For x = 0 To lEquipamentos.Count - 1
            lEquipamentos(x).Selecionado = False
        Next
        lstEQUIPAMENTOS.Items.Refresh()
        lstEQUIPAMENTOS.IsEnabled = False
    End Sub

    Private Sub radEQUIPAMENTOS_TODOS_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles radEQUIPAMENTOS_TODOS.Unchecked
        lstEQUIPAMENTOS.IsEnabled = True
    End Sub

    ''' <summary>
    ''' When the checks succeed, TestaAcessos restarts the timer itself. When they throw, the timer
    ''' is restarted here, so one failed query does not stop the polling.
    ''' </summary>
    Private Sub tmrACESSOS_Tick(sender As Object, e As System.EventArgs) Handles tmrACESSOS.Tick
        tmrACESSOS.Stop()
        Try
            TestaAcessos()
        Catch ex As System.Exception
            tmrACESSOS.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per countdown: it clears the display and, when auto-maximize is on, hands the
    ''' window back to the minimized state only if an event maximized it.
    ''' </summary>
    Private Sub tmrLIMPAR_Tick(sender As Object, e As System.EventArgs) Handles tmrLIMPAR.Tick
        tmrLIMPAR.Stop()

        LimpaCampos()

        If chkMAXIMIZAR_EM_ACESSOS.IsChecked.GetValueOrDefault Then
            MaximizaOuMinimizaTelaAoFazerAcesso(False)
        End If
    End Sub

    ''' <summary>
    ''' Stops both timers, hides the tray icon and saves every user choice. For example, selected
    ''' ids 3 and 12 are saved as "(3)(12)". The parentheses keep a lookup of "(1)" from matching
    ''' "(12)" in PreencheLista.
    ''' </summary>
    Private Sub winVISU_ACESSOS_Closed(sender As Object, e As System.EventArgs) Handles Me.Closed
        tmrACESSOS.IsEnabled = False
        tmrLIMPAR.IsEnabled = False
        ntiICONE.Visible = False

        'Se tem equipamentos selecionados, salva nas configurações
        Dim equipamentos As New System.Text.StringBuilder

        For x = 0 To lEquipamentos.Count - 1
            If lEquipamentos(x).Selecionado Then
                equipamentos.Append("(")
                equipamentos.Append(lEquipamentos(x).ID.ToString)
                equipamentos.Append(")")
            End If
        Next
        My.Settings.Equipamentos = equipamentos.ToString

        'Posição da tela
        If Me.WindowState = windows.windowstate.Maximized Then
            ' Saved as either "Max" or "height;width;left;top". AjustaTela parses this same format
            ' on the next start.
            My.Settings.TamanhoJanela = "Max"
        Else
            My.Settings.TamanhoJanela = Me.Height.ToString & ";" & Me.Width.ToString & ";" & Me.Left.ToString & ";" & Me.Top.ToString
        End If

        My.Settings.MaximizarEmAcessos = chkMAXIMIZAR_EM_ACESSOS.IsChecked.Value
        My.Settings.NaoLimparDados = chkNaoLimpar.IsChecked.Value
        ' An empty clear time is saved when clearing is off. Loaded treats an empty or non-numeric
        ' value as 3 when clearing is on.
        If chkNaoLimpar.IsChecked = True Then
            My.Settings.TempoLimparTela = ""
        Else
            My.Settings.TempoLimparTela = txtLIMPAR_SEGUNDOS.Text
        End If
        My.Settings.Save()

        lEquipamentos = Nothing
        DLLSessao = Nothing
        GC.Collect()
    End Sub

    Private Sub winVISU_ACESSOS_Loaded(sender As Object,
            e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        ' Steps run in this order: translate the screen, fill the equipment list, apply the
        ' permission for manual entry, restore the user settings, seed the last ids, start
        ' polling, then capture the backgrounds.
        DLLSessao.TraduzTela(Me)
        Me.Title = DLLSessao.TraduzPalavra("Clube.Net", False, False) & " - " & _
                DLLSessao.TraduzPalavra("Visualizador de Acessos", False, False)
        lblTITULO.Content = DLLSessao.TraduzPalavra("Clube.Net", False, False) & " - " & _
                DLLSessao.TraduzPalavra("Visualizador de Acessos", False, False)

        PreencheLista()

        ' An empty Permitir_Acessos_Via_Visualizador setting turns off manual identifier entry.
        ' When it has a value, the boxes are highlighted and the key handler sends that value to
        ' the online server.
        If String.IsNullOrEmpty(DLLSessao.LerConfig("Permitir_Acessos_Via_Visualizador")) Then
            Me.txtN_IDENTIFICADOR.IsReadOnly = True
            Me.pwdN_IDENTIFICADOR.IsEnabled = False
        Else
            Me.txtN_IDENTIFICADOR.Background = System.Windows.Media.Brushes.LightYellow
            Me.pwdN_IDENTIFICADOR.Background = System.Windows.Media.Brushes.LightYellow
        End If

        chkMAXIMIZAR_EM_ACESSOS.IsChecked = My.Settings.MaximizarEmAcessos
        chkNaoLimpar.IsChecked = My.Settings.NaoLimparDados
        If chkNaoLimpar.IsChecked = False Then
            ' Ignores a saved clear time that is not numeric or is not above zero. For example, ""
            ' or "0" becomes 3 seconds.
            If Not IsNumeric(My.Settings.TempoLimparTela) OrElse CInt(My.Settings.TempoLimparTela) <= 0 Then
                txtLIMPAR_SEGUNDOS.Text = "3"
            Else
                txtLIMPAR_SEGUNDOS.Text = My.Settings.TempoLimparTela
            End If
            tmrLIMPAR.Interval = TimeSpan.FromSeconds(CInt(txtLIMPAR_SEGUNDOS.Text))
        End If

        ' Only the exact text "True" turns masking on. Any other value, including different
        ' casing, leaves the identifier visible.
        UsarMascaraNIdentificador = DLLSessao.LerConfig("UsarMascaraNIdentificador").Equals("True")

        If UsarMascaraNIdentificador Then
            txtN_IDENTIFICADOR.Visibility = Windows.Visibility.Hidden
            pwdN_IDENTIFICADOR.Visibility = Windows.Visibility.Visible
        Else
            txtN_IDENTIFICADOR.Visibility = Windows.Visibility.Visible
            pwdN_IDENTIFICADOR.Visibility = Windows.Visibility.Hidden
        End If

        ' Reads the current newest ids so that only events created after opening are displayed. If
        ' a table is empty the id stays 0, and its first row is treated as new.
        Dim oCONSULTA As New CONSULTAS(DLLSessao)
        Dim dt As DataTable
        dt = oCONSULTA.RetornaTabela("select id from eventos_acessos order by id desc", 1, False)
        If dt.Rows.Count > 0 Then
            ultimo_acesso_id = ULong.Parse(dt.Rows(0)("id").ToString)
        End If
        dt = oCONSULTA.RetornaTabela("select id from eventos_registros order by id desc", 1, False)
        If dt.Rows.Count > 0 Then
            ultimo_registro_id = CULng(dt.Rows(0)("id"))
        End If

        ' Polling starts only after both ids are seeded, so the first tick cannot show an old
        ' event.
        tmrACESSOS.Start()
        ' The backgrounds are captured here, before any classification colour is applied, so
        ' LimpaCampos restores the colours defined for the window.
        background_fora = Me.Background
        background_dentro = Me.canPRINCIPAL.Background

        ' The application title comes from the "tipo" setting. A blank value or "CLUBE.NET" (any
        ' casing) is replaced by the translated product name, which makes EhPersonalizado return
        ' False.
        DLLSessao.TituloAplicacao = DLLSessao.LerConfig("tipo")
        If DLLSessao.TituloAplicacao.ToUpper = "CLUBE.NET" Or String.IsNullOrEmpty(DLLSessao.TituloAplicacao) Then
            DLLSessao.TituloAplicacao = DLLSessao.TraduzPalavra("Clube.Net", False, False)
        End If

        ' A jcm.lgt file in the application folder takes precedence as the logo. Otherwise, a
        ' language other than pt_BR gets a translated image. Otherwise the image from the window
        ' markup stays.
        If System.IO.File.Exists(DLLSessao.CaminhoApp & "jcm.lgt") Then
            imgICONE.Source = New System.Windows.Media.Imaging.BitmapImage(New System.Uri(DLLSessao.CaminhoApp & "jcm.lgt"))
        ElseIf DLLSessao.Idioma <> Idiomas.pt_BR Then
            imgICONE.Source = ConverterBitmapEmBitmapImage(BuscarCuboSistemaTraduzido(DLLSessao))

        End If

        ' A custom title is split into two parts: the translated window name becomes the title and
        ' the custom name becomes the subtitle.
        If EhPersonalizado() Then
            Me.Title = DLLSessao.TraduzPalavra("Visualizador de Acessos", False, False) & " - " & DLLSessao.TituloAplicacao
            lblTITULO.Content = DLLSessao.TraduzPalavra("Visualizador de Acessos", False, False)
            lblSUBTITULO.Content = DLLSessao.TituloAplicacao
        End If
    End Sub

    ''' <summary>
    ''' True when TituloAplicacao differs from the translated product name, which after Loaded means
    ''' "tipo" held some other name.
    ''' </summary>
    Public Function EhPersonalizado() As Boolean
        Return (DLLSessao.TituloAplicacao <> DLLSessao.TraduzPalavra("Clube.Net", False, False))
    End Function

    ''' <summary>
    ''' Minimizing hides the window from the taskbar and leaves only the tray icon.
    ''' ntiICONE_DoubleClick reverses this.
    ''' </summary>
    Private Sub winVISU_ACESSOS_StateChanged(sender As Object, e As EventArgs) Handles Me.StateChanged
        If Me.WindowState = System.Windows.WindowState.Minimized Then
            Me.Visibility = Windows.Visibility.Hidden
            ntiICONE.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Restores the saved window geometry unless "Max" (any casing) was saved. Each part that is
    ''' not an integer falls back to its default: height 752, width 854, left 0, top 0. For example,
    ''' "600;800;10;20" gives a 600 by 800 window at 10,20.
    ''' </summary>
    Private Sub AjustaTela()
        LimpaCampos()

        If My.Settings.TamanhoJanela.ToUpper <> "MAX" Then
            Me.WindowState = windows.windowstate.Normal
            Dim appGRID As String() = My.Settings.TamanhoJanela.Split(New Char() {";"c})
            Dim nTamanho As Integer = 0
            Me.Height = If(Integer.TryParse(appGRID(0), nTamanho), nTamanho, 752)
            Me.Width = If(Integer.TryParse(appGRID(1), nTamanho), nTamanho, 854)
            Me.Left = If(Integer.TryParse(appGRID(2), nTamanho), nTamanho, 0)
            Me.Top = If(Integer.TryParse(appGRID(3), nTamanho), nTamanho, 0)
        End If
    End Sub

    ''' <summary>
    ''' Sets a fixed system type and language, and an application path that ends in a backslash.
    ''' Later calls append file names directly to that path.
    ''' </summary>
    Private Sub CriaSessao()
        DLLSessao.TipoSistema = TiposSistema.Clube_Net
        DLLSessao.CaminhoApp = My.Application.Info.DirectoryPath & "\"
        DLLSessao.Idioma = Idiomas.pt_BR
        DLLSessao.NomeSistema = "Visualizador de Acessos"

        ' Without conexao_db.ini the configurator is launched and End terminates this application
        ' immediately.
        If Not System.IO.File.Exists(DLLSessao.CaminhoApp & "conexao_db.ini") Then
            MsgBox(DLLSessao.TraduzPalavra("A conexão com o banco de dados ainda não foi configurada. O sistema irá abrir o configurador de banco de dados agora.", False, False), _
                    MsgBoxStyle.Critical)
            Process.Start(DLLSessao.CaminhoApp & "ConfiguradorBancoDeDados.exe")
            End
        End If

        ' Loads the connection file, builds the connection string, and only then reads the
        ' language file through the session.
        Dim oBANCO As New ConexaoBancoDeDados(DLLSessao)
        Dim stCONFIG As ConexaoBancoDeDados.stuCONFIG_BANCO = oBANCO.CarregaArquivo(DLLSessao.CaminhoApp & "conexao_db.ini")

        DLLSessao.TipoBancoDeDados = stCONFIG.TipoBancoDados
        DLLSessao.ConexaoBancoDeDados = oBANCO.RetornaStringConexao(stCONFIG, False)
        DLLSessao.LerArquivoIdioma()

        Dim oCOMUM_USUARIOS As New Galnelia.Comum.Usuarios(DLLSessao)
        Dim stDadosUsuario As New Galnelia.Comum.Usuarios.stuUSUARIOS

        'Captura os dados do usuários
        oCOMUM_USUARIOS.LocalizarUsuario(1, stDadosUsuario)
        DLLSessao.DadosUsuario = stDadosUsuario
        oCOMUM_USUARIOS.RegistraLogin(stDadosUsuario.ID)
    End Sub

    ''' <summary>
    ''' Rebuilds the equipment list from the database. Each row is marked selected when its "(id)"
    ''' token appears in the saved setting.
    ''' </summary>
    Private Sub PreencheLista()
        Dim oCONSULTA As New CONSULTAS(DLLSessao)
        Dim dt As DataTable

        dt = oCONSULTA.RetornaTabela("select id, codigo + ' - ' + descricao as descricao from equipamentos order by codigo", 0, False)
        lEquipamentos.Clear()
        If dt.Rows.Count > 0 Then
            For Each dr As DataRow In dt.Rows
                lEquipamentos.Add(New Equipamento With {.ID = Integer.Parse(dr("id").ToString), .Descricao = dr("descricao").ToString, .Selecionado = My.Settings.Equipamentos.Contains("(" & dr("id").ToString & ")")})
            Next
        End If
        ' If any saved selection exists, select mode is turned on so the saved choice takes
        ' effect. With no saved selection, the radio buttons keep their defaults.
        For x = 0 To lEquipamentos.Count - 1 'Verifica se algum item está selecionado
            If lEquipamentos(x).Selecionado Then
                radEQUIPAMENTOS_SELECIONAR.IsChecked = True
                Exit For
            End If
        Next

        lstEQUIPAMENTOS.ItemsSource = lEquipamentos
    End Sub

    ''' <summary>
    ''' Empties every displayed field and restores the captured backgrounds. The Nothing checks are
    ''' there because the constructor calls this before Loaded has captured them.
    ''' </summary>
    Private Sub LimpaCampos()
        txtDATA_HORA.Text = ""
        SetaTextoNIdentificador("")
        txtEQUIPAMENTO.Text = ""
        txtRG.Text = ""
        txtNOME.Text = ""
        txtCLASSIFICACAO.Text = ""
        imgFOTO.Source = Nothing
        lblACESSO.Content = ""

        txtAVISO_VENCTO.Text = ""
        If background_dentro IsNot Nothing Then Me.canPRINCIPAL.Background = background_dentro
        If background_fora IsNot Nothing Then Me.Background = background_fora
    End Sub

    ''' <summary>
    ''' Checks accesses first, then free registrations. The poll timer is restarted only when both
    ''' return without error.
    ''' </summary>
    Private Sub TestaAcessos()
        VerificaEventosAcessos()
        VerificaEventosRegistros()
        tmrACESSOS.Start()
    End Sub

    ''' <summary>
    ''' Writes to whichever identifier box is currently visible, as chosen by
    ''' UsarMascaraNIdentificador.
    ''' </summary>
    Private Sub SetaTextoNIdentificador(ByVal texto As String)
        If UsarMascaraNIdentificador Then
            pwdN_IDENTIFICADOR.Password = texto
        Else
            txtN_IDENTIFICADOR.Text = texto
        End If
    End Sub

    ''' <summary>
    ''' The password box shares the Enter handling of the text box.
    ''' </summary>
    Private Sub pwdN_IDENTIFICADOR_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles pwdN_IDENTIFICADOR.KeyDown
        txtN_IDENTIFICADOR_KeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' On Enter, the typed identifier is sent to the online server over net.tcp with no security
    ''' and 10-second timeouts. An empty identifier is ignored. The server address and port come
    ''' from RetornaIPePortaServidorOnline.
    ''' </summary>
    Private Sub txtN_IDENTIFICADOR_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles txtN_IDENTIFICADOR.KeyDown
        If e.Key = Key.Enter Then
            Dim N_identificador As String
            Dim permissao As Integer
            If UsarMascaraNIdentificador Then
                N_identificador = pwdN_IDENTIFICADOR.Password
            Else
                N_identificador = txtN_IDENTIFICADOR.Text
            End If

            If N_identificador = String.Empty Then
                Exit Sub
            End If

            Try
                Dim Ip As String = ""
                Dim Porta As String = ""
                Galnelia.Comum.modPUBLICO.RetornaIPePortaServidorOnline(Ip, Porta, DLLSessao)
                Dim xBinding As New System.ServiceModel.NetTcpBinding
                xBinding.Security.Mode = SecurityMode.None
                xBinding.OpenTimeout = New TimeSpan(0, 0, 10)
                xBinding.SendTimeout = xBinding.OpenTimeout
                xBinding.ReceiveTimeout = xBinding.OpenTimeout
                Dim xFabrica As New ChannelFactory(Of Galnelia.Comum.IWCFServicoOnline)(xBinding, "net.tcp://" & Ip & ":" & Porta)
                Try
                    Dim xCanal = xFabrica.CreateChannel
                    ' The permission setting must be an integer. Otherwise CInt throws and the
                    ' general handler below shows the error message. The same value is later
                    ' passed to LiberarAcesso as the equipment id.
                    permissao = CInt(DLLSessao.LerConfig("Permitir_Acessos_Via_Visualizador"))
                    Dim resposta As Galnelia.Comum.stuRESPOSTA_ONLINE

                    resposta = xCanal.ProcuraPessoaServidor(N_identificador, permissao)
                    LiberarAcesso(xCanal, permissao, resposta)

                    xFabrica.Close()
                Catch
                    xFabrica.Abort()
                    Throw
                End Try
            Catch ex As EndpointNotFoundException
                MsgBox(DLLSessao.TraduzPalavra("Não foi possível conectar com o servidor online", False, False), MsgBoxStyle.Exclamation)
            Catch ex As System.Exception
                MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao comunicar com o servidor", False, False) & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Forwards the server's answer only when the equipment id is found and its Tipo is 19. For any
    ''' other equipment, or an unknown id, nothing is sent.
    ''' </summary>
    Private Sub LiberarAcesso(ByVal s As Galnelia.Comum.IWCFServicoOnline, ByVal equipamentoId As Integer, ByVal respostaOnline As Galnelia.Comum.stuRESPOSTA_ONLINE)
        Dim oEquipamento As New Galnelia.Comum.Equipamentos(DLLSessao)
        Dim stEquip As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        stEquip = New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        If oEquipamento.LocalizarEquipamento(equipamentoId, stEquip) Then
            If stEquip.Tipo = 19 Then
                s.LiberarAcesso(equipamentoId, respostaOnline)
            End If
        End If
    End Sub

    ''' <summary>
    ''' First reads only the newest access id. When it equals ultimo_acesso_id, nothing has changed.
    ''' Only the newest event is shown, so events that arrive between two ticks are skipped except
    ''' the last one.
    ''' </summary>
    Private Sub VerificaEventosAcessos()
        Dim sSQL As New Text.StringBuilder
        Dim dt As DataTable
        Dim oCONSULTA As New CONSULTAS(DLLSessao)

        dt = oCONSULTA.RetornaTabela("select id from eventos_acessos order by id desc", 1, False)
        If dt.Rows.Count <= 0 OrElse ULong.Parse(dt.Rows(0)("id").ToString) = ultimo_acesso_id Then
            Exit Sub
        End If

        ' The id is recorded before the detail query, so an event whose joins return no row is not
        ' queried again on every tick.
        ultimo_acesso_id = ULong.Parse(dt.Rows(0)("id").ToString)

        sSQL.Append("select a.pessoa_id, a.negado, a.descricao, a.equipamento_id,")
        sSQL.Append(" p.n_identificador, p.nome, p.rg, a.data, a.hora,")
        sSQL.Append(" e.codigo as equip_codigo, e.descricao as equip_descricao,")
        sSQL.Append(" c.descricao as classificacao, p.classificacao_id")
        sSQL.Append(" from eventos_acessos a, pessoas p, equipamentos e, classificacoes c")
        ' Inner joins require the person, the equipment and the person's classification to exist.
        ' If any is missing, no row comes back and nothing is displayed.
        sSQL.Append(" where p.id = a.pessoa_id and e.id = a.equipamento_id and c.id = p.classificacao_id and a.id = ")
        sSQL.Append(ultimo_acesso_id.ToString)
        dt = oCONSULTA.RetornaTabela(sSQL.ToString, 0, False)
        If dt.Rows.Count = 0 Then
            Exit Sub
        End If

        Dim pode_visualizar As Boolean = False

        ' In select mode the event is displayed only when its equipment is one of the selected
        ' items in lEquipamentos.
        If radEQUIPAMENTOS_TODOS.IsChecked Then
            pode_visualizar = True
        Else
            For x = 0 To lEquipamentos.Count - 1
                If lEquipamentos(x).Selecionado And lEquipamentos(x).ID = Integer.Parse(dt.Rows(0)("equipamento_id").ToString) Then
                    pode_visualizar = True
                    Exit For
                End If
            Next
        End If

        If pode_visualizar Then
            ' Stops any running countdown so a clear timer started by the previous event cannot
            ' wipe this one early. It is started again at the end of this method.
            tmrLIMPAR.Stop()

            LimpaCampos()
            Dim oMSGESPEC As New MensagensEspecificas(DLLSessao)

            'Obtém o ID da mensagem
            Dim msgEspecificaID As Integer
            ' A message set for this person and equipment pair opens in a separate popup window in
            ' addition to the normal display.
            msgEspecificaID = oMSGESPEC.RetornaID(CInt(dt.Rows(0)("pessoa_id")),
                                                  CInt(dt.Rows(0)("equipamento_id")), True)

            If msgEspecificaID > 0 Then
                'Busca a mensagem a ser exibida
                Dim stDadosMsg As New MensagensEspecificas.stuMensagemEspecifica
                oMSGESPEC.LocalizarMensagem(msgEspecificaID, stDadosMsg)

                'Exibe a mensagem de alerta
                Dim msg As New winAVISO_ACESSO
                msg.Pessoa = dt.Rows(0)("nome").ToString
                msg.Aviso = stDadosMsg.MensagemPopup
                msg.Show()
            End If

            ' The date is shown as dd/MM/yyyy. The hora column is an integer that HoraSegundos
            ' formats.
            txtDATA_HORA.Text = CDate(dt.Rows(0)("data")).ToString("dd/MM/yyyy") & " - " & modPUBLICO.HoraSegundos(CInt(dt.Rows(0)("hora")))
            SetaTextoNIdentificador(dt.Rows(0)("n_identificador").ToString)
            txtEQUIPAMENTO.Text = dt.Rows(0)("equip_codigo").ToString & " - " & dt.Rows(0)("equip_descricao").ToString
            txtRG.Text = dt.Rows(0)("rg").ToString
            txtNOME.Text = dt.Rows(0)("nome").ToString
            txtCLASSIFICACAO.Text = dt.Rows(0)("classificacao").ToString

            VerificaFoto(CInt(dt.Rows(0)("pessoa_id")))
            VerificaCorTela(CInt(dt.Rows(0)("classificacao_id")))

            ' The negado column chooses the colour of the result text: red when access was denied,
            ' green when it was allowed.
            If CBool(dt.Rows(0)("negado").ToString) Then
                lblACESSO.Foreground = Brushes.Red
            Else
                lblACESSO.Foreground = Brushes.Green
            End If

            lblACESSO.Content = dt.Rows(0)("descricao").ToString
        Else
            lblACESSO.Foreground = Brushes.Red
            lblACESSO.Content = "Você não tem permissão para visualizar o acesso"
        End If

        ' Auto-maximize happens only when the window is minimized. An open window is left as it
        ' is.
        If chkMAXIMIZAR_EM_ACESSOS.IsChecked.GetValueOrDefault(False) AndAlso Me.WindowState = Windows.WindowState.Minimized Then
            MaximizaOuMinimizaTelaAoFazerAcesso(True)
        End If

        If Not chkNaoLimpar.IsChecked Then
            tmrLIMPAR.Start()
        End If
    End Sub

    ''' <summary>
    ''' True maximizes the window, shows it and brings it to the front, and records that an event
    ''' caused this. False minimizes the window only if that record is set. The StateChanged handler
    ''' then hides it behind the tray icon.
    ''' </summary>
    Sub MaximizaOuMinimizaTelaAoFazerAcesso(ByVal estado As Boolean)
        If estado Then
            If Me.WindowState <> Windows.WindowState.Maximized Then
                Me.WindowState = Windows.WindowState.Maximized
                Me.Visibility = Windows.Visibility.Visible
                Me.Topmost = True
                Me.Activate()
                maximiza_por_acesso = True
            End If
        Else
            If maximiza_por_acesso Then
                Me.WindowState = Windows.WindowState.Minimized
                Me.Visibility = Windows.Visibility.Hidden
                maximiza_por_acesso = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same newest-id pattern as VerificaEventosAcessos, but uses left joins, so
    ''' registrations with no person are still shown. Their text is always red, and no equipment
    ''' filter is applied.
    ''' </summary>
    Private Sub VerificaEventosRegistros()
        Dim sSQL As New Text.StringBuilder
        Dim dt As DataTable
        Dim oCONSULTA As New CONSULTAS(DLLSessao)

        dt = oCONSULTA.RetornaTabela("select id from eventos_registros order by id desc", 1, False)

        If dt.Rows.Count <= 0 OrElse CULng(dt.Rows(0)("id")) = ultimo_registro_id Then
            Exit Sub
        End If

        ultimo_registro_id = CULng(dt.Rows(0)("id"))

        sSQL.Append("select er.data, er.hora, er.descricao, ")
        sSQL.Append("p.id as pessoa_id, p.n_identificador, p.nome, p.rg, ")
        sSQL.Append("c.descricao as classificacao, c.id as classificacao_id ")
        sSQL.Append("from eventos_registros er ")
        sSQL.Append("left join pessoas p on er.pessoa_id = p.id ")
        sSQL.Append("left join classificacoes c on p.classificacao_id = c.id ")
        sSQL.Append("where er.id = ")
        sSQL.Append(ultimo_registro_id)

        dt = oCONSULTA.RetornaTabela(sSQL.ToString, 0, False)

        If dt.Rows.Count <= 0 Then
            Exit Sub
        End If

        tmrLIMPAR.Stop()

        LimpaCampos()

        txtDATA_HORA.Text = CDate(dt.Rows(0)("data")).ToString("dd/MM/yyyy") & " - " &
            HoraSegundos(CInt(dt.Rows(0)("hora")))

        lblACESSO.Foreground = Brushes.Red
        lblACESSO.Content = dt.Rows(0)("descricao").ToString

        ' Person fields, photo and classification colour are filled only when the registration is
        ' linked to a person. A missing RG shows as empty text.
        If Not dt.Rows(0)("pessoa_id") Is DBNull.Value Then
            SetaTextoNIdentificador(dt.Rows(0)("n_identificador").ToString)
            txtNOME.Text = dt.Rows(0)("nome").ToString
            txtRG.Text = If(dt.Rows(0)("rg") Is DBNull.Value, "", dt.Rows(0)("rg").ToString)
            txtCLASSIFICACAO.Text = dt.Rows(0)("classificacao").ToString

            VerificaFoto(CInt(dt.Rows(0)("pessoa_id")))
            VerificaCorTela(CInt(dt.Rows(0)("classificacao_id")))
        End If

        If chkMAXIMIZAR_EM_ACESSOS.IsChecked.GetValueOrDefault(False) AndAlso Me.WindowState = Windows.WindowState.Minimized Then
            MaximizaOuMinimizaTelaAoFazerAcesso(True)
        End If

        If Not chkNaoLimpar.IsChecked Then
            tmrLIMPAR.Start()
        End If
    End Sub

    ''' <summary>
    ''' Paints the window with the background colour configured for the classification. A
    ''' ClassificacaoID of 0 means no configuration was found. An empty colour, or one whose ARGB
    ''' value is 0, leaves the current background.
    ''' </summary>
    Private Sub VerificaCorTela(ByVal classificacaoId As Integer)
        Dim telas As New ConfigTelasPessoas(DLLSessao)
        Dim configTela = telas.RetornaConfigTela(classificacaoId)

        If configTela.ClassificacaoID > 0 Then
            If Not configTela.CorFundoTela.IsEmpty And Not configTela.CorFundoTela.ToArgb = 0 Then
                Dim myBrush As New SolidColorBrush(System.Windows.Media.Color.FromArgb(configTela.CorFundoTela.A, configTela.CorFundoTela.R, configTela.CorFundoTela.G, configTela.CorFundoTela.B))
                Me.Background = myBrush
                Me.canPRINCIPAL.Background = myBrush
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tries the photo slots marked mostrar_visu in their configured order and stops at the first
    ''' photo found. When no slot is marked, slot 1 is used.
    ''' </summary>
    Private Sub VerificaFoto(ByVal pessoaId As Integer)
        Dim oCLUBE_PESSOAS As New Galnelia.Clube.Pessoas(DLLSessao)
        Dim foto As System.Drawing.Image = Nothing

        Dim oCONSULTAS As New Galnelia.Comum.Consultas(DLLSessao)
        Using dt = oCONSULTAS.RetornaTabela(("select id from fotos_cadastro where mostrar_visu = " &
                                                oCONSULTAS.BooleanSQL(True) & " order by ordem"), 0, False)
            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    foto = oCLUBE_PESSOAS.AbreFoto(pessoaId, CInt(dr("id")))
                    If Not foto Is Nothing Then
                        Exit For
                    End If
                Next
            Else
                foto = oCLUBE_PESSOAS.AbreFoto(pessoaId, 1)
            End If
        End Using

        ' The drawing image is converted for WPF by saving it as GIF into memory. Position is
        ' reset to 0 so BitmapImage reads the stream from its start.
        If Not foto Is Nothing Then
            Dim ms As New System.IO.MemoryStream()
            foto.Save( _
                ms,
                System.Drawing.Imaging.ImageFormat.Gif)
            foto.Dispose()
            ms.Position = 0

            Dim b = New System.Windows.Media.Imaging.BitmapImage()

            b.BeginInit()
            b.StreamSource = ms
            b.EndInit()

            imgFOTO.Source = b
        End If
    End Sub

    ''' <summary>
    ''' Turning clearing off blanks and locks the seconds box. Turning it back on restores the
    ''' default of 3.
    ''' </summary>
    Private Sub chkNaoLimpar_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chkNaoLimpar.Checked
        txtLIMPAR_SEGUNDOS.IsEnabled = False
        txtLIMPAR_SEGUNDOS.Text = ""
    End Sub

    Private Sub chkNaoLimpar_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chkNaoLimpar.Unchecked
        txtLIMPAR_SEGUNDOS.IsEnabled = True
        txtLIMPAR_SEGUNDOS.Text = "3"
    End Sub

    ''' <summary>
    ''' Normalizes the typed seconds when the box loses focus. A failed parse leaves 0, so "abc" or
    ''' "-5" becomes "3", while "10" stays as it is.
    ''' </summary>
    Private Sub txtLIMPAR_SEGUNDOS_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txtLIMPAR_SEGUNDOS.LostFocus
        Dim segundos As Integer

        Integer.TryParse(txtLIMPAR_SEGUNDOS.Text, segundos)
        If segundos <= 0 Then
            segundos = 3
        End If
        txtLIMPAR_SEGUNDOS.Text = segundos.ToString
    End Sub

End Class
