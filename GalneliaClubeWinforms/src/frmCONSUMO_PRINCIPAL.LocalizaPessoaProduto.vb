' Runs a point-of-sale screen where an operator identifies a person and builds a list of products.
' On load, the form translates and lays out the screen, creates the in-memory item table bound to
' the grid, loads configuration and checks registration. A person is found either by a typed
' number under a chosen search field or by a fingerprint template sent to an online server over
' WCF net.tcp. Both paths end in LocalizaPessoa, which fills the person fields and photo or clears
' them. The methods share PessoaID, the product ID kept in txtPRODUTO_CODIGO.Tag, dtITENS and
' Configs, so AjustaTela must run before anything that reads the grid table or the search list.
Imports Galnelia.Comum
Imports Galnelia.Comum.ScannersDigitais
Imports System.IO
Imports System.ServiceModel
Imports Galnelia.Clube

Partial Public Class frmCONSUMO_PRINCIPAL
    Inherits System.Windows.Forms.Form

#Region "Eventos do Formulário"

    ''' <summary>
    ''' Closing this form ends the whole application, so it acts as the program's main window.
    ''' </summary>
    Private Sub frmCONSUMO_PRINCIPAL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The order matters: AjustaTela builds dtITENS and sets the title, and TestaRegistro then
    ''' appends to that title and may close the form before it is shown.
    ''' </summary>
    Private Sub frmCONSUMO_PRINCIPAL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AjustaTela()
        CarregaConfigs()
        TestaRegistro()
        txtBUSCA_NUMERO.Focus()

    End Sub

    ''' <summary>
    ''' Re-centres the three overlay panels on every resize so they stay in the middle of the
    ''' window.
    ''' </summary>
    Private Sub frmCONSUMO_PRINCIPAL_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        CentralizaObjeto(pnlANI, Me)
        CentralizaObjeto(pnlPROC_DIGITAL, Me)
        CentralizaObjeto(pnlTIPOS_BIOMETRIAS, Me)

    End Sub

    Private Sub frmCONSUMO_PRINCIPAL_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        TestaFecharSplash()
        ' The tick handler is called directly so its work runs once as soon as the form appears,
        ' not only after the first interval.
        tmrMSG_Tick(sender, e)

    End Sub

#End Region

#Region "Métodos Privados"

    Private Sub AjustaTela()

        Dim cColsultas As New Consultas(DLLSessao)
        Dim dt As DataTable

        DLLSessao.TraduzTela(Me, ToolTip1)

        lblSEPARADOR.Text = " | "
        lblPROC_DIG_MSG.Text = DLLSessao.TraduzPalavra("Procurando", , False) & "..."

        lblUSUARIO_NOME.Text = DLLSessao.DadosUsuario.Nome
        btnOPCOES.Enabled = DLLSessao.DadosUsuario.Administrador

        ' These configurable names, with Portuguese defaults, are reused as display texts in the
        ' search-type list built below, so they must be set first.
        lblN_IDENTIFICADOR.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador")
        lblN_FOLHA.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Título")

        'cria tabela dos itens
        dtITENS = New DataTable

        ' CalculaTotalVenda converts every row's "total" with CDbl, so each row added to this
        ' table needs a value in that column.
        dtITENS.Columns.Add("index", GetType(Integer))
        dtITENS.Columns.Add("id", GetType(Integer))
        dtITENS.Columns.Add("codigo", GetType(String))
        dtITENS.Columns.Add("descricao", GetType(String))
        dtITENS.Columns.Add("valor", GetType(Double))
        dtITENS.Columns.Add("quantidade", GetType(Double))
        dtITENS.Columns.Add("total", GetType(Double))

        dgvITENS.DataSource = dtITENS

        dgvITENS.Columns("index").Visible = False
        dgvITENS.Columns("id").Visible = False

        dgvITENS.Columns("codigo").Width = 70
        dgvITENS.Columns("codigo").HeaderText = "Código"

        dgvITENS.Columns("descricao").Width = 100
        dgvITENS.Columns("descricao").HeaderText = "Descrição"

        dgvITENS.Columns("valor").Width = 75
        dgvITENS.Columns("valor").HeaderText = "Valor"
        dgvITENS.Columns("valor").DefaultCellStyle.Format = "0.00"

        dgvITENS.Columns("quantidade").Width = 75
        dgvITENS.Columns("quantidade").HeaderText = "Quantidade"
        dgvITENS.Columns("quantidade").DefaultCellStyle.Format = "0.00"

        dgvITENS.Columns("total").Width = 75
        dgvITENS.Columns("total").HeaderText = "Total"
        dgvITENS.Columns("total").DefaultCellStyle.Format = "0.00"

        DLLSessao.TraduzGrid(dgvITENS)

        'carrega cbos
        dt = cColsultas.RetornaTabela("select id, descricao from fotos_cadastro order by ordem")

        ' Binding follows the table's "ordem" order, so the first photo type becomes the default
        ' that TrocaFoto uses.
        cboTIPO_FOTO.DataSource = dt
        cboTIPO_FOTO.DisplayMember = "descricao"
        cboTIPO_FOTO.ValueMember = "id"
        ' With no row in fotos_cadastro the list stays without a selection.
        If cboTIPO_FOTO.Items.Count > 0 Then cboTIPO_FOTO.SelectedIndex = 0

        ' Each row's id is a CamposPesquisa value cast to Integer, so cboBUSCA_TIPO.SelectedValue
        ' can go straight to LocalizaPessoa. The first row, NIdentificador, is the default and is
        ' also what TrataTemplate resets the list to.
        dt = New DataTable("BCA")

        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("descricao", GetType(String))
        dt.Rows.Add(CInt(Comum.Pessoas.CamposPesquisa.NIdentificador), lblN_IDENTIFICADOR.Text)
        dt.Rows.Add(CInt(Comum.Pessoas.CamposPesquisa.NFolha), lblN_FOLHA.Text)
        dt.Rows.Add(CInt(Comum.Pessoas.CamposPesquisa.RG), DLLSessao.TraduzPalavra("RG", , False))
        dt.Rows.Add(CInt(Comum.Pessoas.CamposPesquisa.CPF), DLLSessao.TraduzPalavra("CPF", , False))

        cboBUSCA_TIPO.DataSource = dt
        cboBUSCA_TIPO.DisplayMember = "descricao"
        cboBUSCA_TIPO.ValueMember = "id"
        cboBUSCA_TIPO.SelectedIndex = 0

        ' A logo file in the application folder wins; otherwise a translated image is loaded only
        ' for non-Portuguese languages, and the designer image stays.
        If File.Exists(DLLSessao.CaminhoApp & "jcm.lgt") Then
            imgLOGO.Image = Image.FromFile(DLLSessao.CaminhoApp & "jcm.lgt")
        ElseIf DLLSessao.Idioma <> Idiomas.Portugues Then
            imgLOGO.Image = BuscarCuboSistemaTraduzido(DLLSessao)
        End If

        ' Personalised installations drop the Galnelia name from both titles and hide its label.
        If EhPersonalizado() Then
            Me.Text = DLLSessao.TraduzPalavra("Frente de Caixa", , False) & " - " & DLLSessao.TituloAplicacao
            ApplicationTitle.Text = DLLSessao.TituloAplicacao & vbNewLine & DLLSessao.TraduzPalavra("Frente de Caixa", , False)
            lblGALNELIA.Text = ""
            lblGALNELIA.Visible = False
        Else
            Me.Text = DLLSessao.TraduzPalavra("Frente de Caixa", , False) & " - Galnelia " & DLLSessao.TituloAplicacao
            ApplicationTitle.Text = DLLSessao.TituloAplicacao & " - " & DLLSessao.TraduzPalavra("Frente de Caixa", , False)
        End If

        If File.Exists(DLLSessao.CaminhoApp & "jcm.icn") Then
            Me.Icon = New Icon(DLLSessao.CaminhoApp & "jcm.icn")
        End If

    End Sub

    ''' <summary>
    ''' Configs is kept for the session; here it only decides whether fingerprint search is offered.
    ''' </summary>
    Private Sub CarregaConfigs()

        Dim cConfig As New ConfigConsumo(DLLSessao)

        Configs = cConfig.CarregaConfigs()

        btnLOCALIZAR_BIO.Visible = Configs.LocalizarComDigital

    End Sub

#End Region

#Region "Funções"

    ''' <summary>
    ''' Clears only the person part, including the typed search number. Product fields and the item
    ''' table are cleared separately by btnLIMPAR.
    ''' </summary>
    Private Sub LimpaCampos()

        PessoaID = 0

        txtBUSCA_NUMERO.Clear()
        txtN_IDENTIFICADOR.Clear()
        txtN_FOLHA.Clear()
        txtNOME.Clear()
        txtCLASSIFICACAO.Clear()

        imgFOTO.Image = Nothing

    End Sub

    ''' <summary>
    ''' Resolves the number to an ID under the chosen field, then loads the record. A person is
    ''' shown only when the ID is positive, the load succeeds and the state is not
    ''' TipoEstadoPessoa.Todas. Any other outcome clears the person fields and resets PessoaID to 0.
    ''' </summary>
    Private Sub LocalizaPessoa(ByVal TipoBusca As Comum.Pessoas.CamposPesquisa, ByVal Numero As String)

        Dim cPessoa As New Comum.Pessoas(DLLSessao)
        Dim stuPessoa As New Comum.Pessoas.stuPESSOA
        Dim cClassificacao As New Classificacoes(DLLSessao)

        PessoaID = cPessoa.RetornaID(TipoBusca, Numero)

        If PessoaID > 0 AndAlso cPessoa.LocalizarPessoa(PessoaID, stuPessoa) AndAlso stuPessoa.Estado <> TipoEstadoPessoa.Todas Then

            txtN_IDENTIFICADOR.Text = stuPessoa.NIdentificador
            txtN_FOLHA.Text = stuPessoa.NFolha
            txtNOME.Text = stuPessoa.Nome
            txtCLASSIFICACAO.Text = cClassificacao.RetornaDescricao(stuPessoa.ClassificacaoID)

            ' TrocaFoto reads PessoaID, so it must run after the ID above has been stored.
            TrocaFoto()

        Else

            LimpaCampos()

        End If

    End Sub

#End Region

#Region "Métodos de Biometria"

    ''' <summary>
    ''' Sends a captured template to the online biometric server and loads the matching person. A
    ''' capture failure only shows its message. An empty reply leaves the panel open with a close
    ''' button. Success and errors hide the panel in the Finally block.
    ''' </summary>
    Private Sub TrataTemplate(ByVal Template As TemplateScanner, ByVal tipo As TiposBiometrias)

        If Template.Falha Then
            MsgBox(Template.MensagemFalha, MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim ip, porta, retorno As String

        Try
            ' The image is removed from the template before it is sent, so it is not serialised
            ' with the request.
            Template.Imagem = Nothing
            ip = ""
            porta = ""

            RetornaIPePortaServidorOnline(ip, porta, DLLSessao)

            lblPROC_DIG_MSG.Text = DLLSessao.TraduzPalavra("Processando", , False) & "..."
            btnPROC_BIO_FECHAR.Visible = False
            prgPROC_DIG.Visible = True
            pnlPROC_DIGITAL.BringToFront()
            pnlPROC_DIGITAL.Visible = True

            ' Refresh and DoEvents paint the panel before the blocking service call, which runs on
            ' the UI thread.
            pnlPROC_DIGITAL.Refresh()
            Application.DoEvents()

            Dim netTCP As New NetTcpBinding
            netTCP.Security.Mode = SecurityMode.None
            ' One 3-second limit covers open, send and receive, so an unreachable server fails
            ' within seconds instead of hanging the screen.
            netTCP.OpenTimeout = New TimeSpan(0, 0, 3)
            netTCP.SendTimeout = netTCP.OpenTimeout
            netTCP.ReceiveTimeout = netTCP.OpenTimeout

            Dim factory As New ChannelFactory(Of IWCFServicoOnline)(netTCP, "net.tcp://" & ip & ":" & porta)
            Dim channel As IWCFServicoOnline = factory.CreateChannel

            ' On a failed call the factory is aborted rather than closed, and the exception is
            ' rethrown to the handlers below; Close runs only after a successful reply.
            Try
                retorno = channel.ConsultaTemplateServidor(Template, tipo)
            Catch
                factory.Abort()
                Throw
            End Try
            factory.Close()

            ' An empty reply means no match. Otherwise the reply is a system code, which is
            ' searched under CodigoSistema and also shown in the search box.
            If retorno.Length = 0 Then

                lblPROC_DIG_MSG.Text = DLLSessao.TraduzPalavra("Biometria não encontrada", , False)
                btnPROC_BIO_FECHAR.Visible = True
                prgPROC_DIG.Visible = False
                LimpaCampos()

            Else

                cboBUSCA_TIPO.SelectedIndex = 0
                txtBUSCA_NUMERO.Text = retorno
                LocalizaPessoa(Comum.Pessoas.CamposPesquisa.CodigoSistema, retorno)
                pnlTIPOS_BIOMETRIAS.Visible = False

            End If

        Catch enfe As EndpointNotFoundException
            ' Raised when nothing answers at the configured address and port.
            MsgBox(DLLSessao.TraduzPalavra("Não foi possível conectar com o servidor de biometria", , False), MsgBoxStyle.Exclamation)

        Catch ex As Exception
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao comunicar com o servidor", , False) & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)

        Finally
            ' The panel stays visible only when the close button is showing, as after "not found";
            ' success and error paths hide it here.
            If Not btnPROC_BIO_FECHAR.Visible Then pnlPROC_DIGITAL.Visible = False
        End Try

    End Sub

#End Region

#Region "Trocar Foto"

    ''' <summary>
    ''' Shows the current person's photo of the selected type, or clears the picture when no person
    ''' is loaded. It runs after a lookup and whenever the photo type changes.
    ''' </summary>
    Private Sub TrocaFoto()

        Dim cPessoa As Comum.Pessoas

        If PessoaID > 0 Then
            cPessoa = New Comum.Pessoas(DLLSessao)
            imgFOTO.Image = cPessoa.AbreFoto(PessoaID, cboTIPO_FOTO.SelectedValue)
        Else
            imgFOTO.Image = Nothing
        End If

    End Sub

#End Region

#Region "Métodos Literais"

    ''' <summary>
    ''' The product ID goes into the code box's Tag, which ConsisteAdd checks. Quantity defaults to
    ''' 1 and focus moves to it for quick editing. An unknown ID clears all product fields.
    ''' </summary>
    Private Sub LocalizaProduto(ByVal ProdutoID As Integer)

        Dim cProduto As New Produtos(DLLSessao)
        Dim stuProduto As New Produtos.stuPRODUTO

        If cProduto.LocalizarProduto(ProdutoID, stuProduto) Then

            txtPRODUTO_CODIGO.Tag = ProdutoID
            txtPRODUTO_CODIGO.Text = stuProduto.Codigo
            txtPRODUTO_DESCRICAO.Text = stuProduto.Descricao
            txtPRODUTO_VALOR.Text = AcertaSeparador(stuProduto.Valor)
            txtQUANTIDADE.Text = AcertaSeparador(1)
            CalculaTotal()
            txtQUANTIDADE.Focus()

        Else

            LimpaDadosProduto()

        End If

    End Sub

    ''' <summary>
    ''' Tag 0 marks "no product selected" for ConsisteAdd.
    ''' </summary>
    Private Sub LimpaDadosProduto()

        txtPRODUTO_CODIGO.Tag = 0
        txtPRODUTO_CODIGO.Clear()
        txtPRODUTO_DESCRICAO.Clear()
        txtPRODUTO_VALOR.Clear()
        txtQUANTIDADE.Clear()
        txtTOTAL.Clear()

    End Sub

    ''' <summary>
    ''' Recomputes only when both texts are numeric; otherwise the previous total stays. For
    ''' example, quantity 3 and value 2.5 give 7.5 before AcertaSeparador formats it.
    ''' </summary>
    Private Sub CalculaTotal()

        If IsNumeric(txtQUANTIDADE.Text) And IsNumeric(txtPRODUTO_VALOR.Text) Then
            txtTOTAL.Text = AcertaSeparador(CDbl(txtQUANTIDADE.Text) * CDbl(txtPRODUTO_VALOR.Text))
        End If

    End Sub

    ''' <summary>
    ''' Sums the total column over all item rows, so an empty table shows 0.
    ''' </summary>
    Private Sub CalculaTotalVenda()

        Dim total As Double = 0.0

        For Each linha As DataRow In dtITENS.Rows
            total += CDbl(linha("total"))
        Next

        lblTOTAL.Text = AcertaSeparador(total)

    End Sub

    ''' <summary>
    ''' Guards adding an item. A product must be selected (Tag not 0, and an unset Tag converts to
    ''' 0), and the quantity must be numeric and above zero. OrElse keeps CDbl from running on text
    ''' such as "abc", while "0" and "-1" are rejected by the comparison. Focus moves to the
    ''' offending field.
    ''' </summary>
    Private Function ConsisteAdd() As Boolean

        If CInt(txtPRODUTO_CODIGO.Tag) = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", , False) & " '" & DLLSessao.TraduzPalavra("Código do Produto", , False) & "' " & _
            DLLSessao.TraduzPalavra("corretamente", , False).ToLower, MsgBoxStyle.Exclamation)
            txtPRODUTO_CODIGO.Focus()
            Return False

        ElseIf Not IsNumeric(txtQUANTIDADE.Text) OrElse CDbl(txtQUANTIDADE.Text) <= 0.0 Then
            MsgBox(DLLSessao.TraduzPalavra("O campo", , False) & " '" & DLLSessao.TraduzPalavra("Quantidade", , False) & "' " & _
            DLLSessao.TraduzPalavra("deve ser maior que zero", , False).ToLower, MsgBoxStyle.Exclamation)
            txtQUANTIDADE.Focus()
            Return False

        Else
            Return True

        End If

    End Function

#End Region

#Region "Teste de Registro"

    ''' <summary>
    ''' Unregistered installations get a title suffix and an access count read from the database. A
    ''' missing, null or unconvertible count is treated as 0.
    ''' </summary>
    Private Sub TestaRegistro()

        Const limiteAcessos As Integer = 40

        If DLLSessao.EhSistemaRegistrado() = False Then

            Me.Text = Me.Text & " (" & DLLSessao.TraduzPalavra("Não registrado", , False) & ")"

            Dim cConsulta As Comum.Consultas = New Comum.Consultas(DLLSessao)
            Dim acessos As Integer = 0
            Dim dt As DataTable = cConsulta.RetornaTabela("select acessos from REGISTRO_SISTEMA_config")

            Try
                If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0).Item(0)) Then
                    Try
                        acessos = CInt(dt.Rows(0).Item(0))
                    Catch ex As Exception

                    End Try
                End If
            Finally
                If dt IsNot Nothing Then dt.Dispose()
            End Try

            ' The check is strict: 40 accesses still opens normally, while 41 shows the
            ' registration dialog and then closes the form.
            If limiteAcessos < acessos Then
                frmREGISTRO.ShowDialog()
                Me.Close()
            End If

        End If

    End Sub

#End Region

#Region "Componentes de Tela"

    Private Sub btnSAIR_Click(sender As Object, e As EventArgs) Handles btnSAIR.Click
        Me.Close()
    End Sub

    Private Sub txtQUANTIDADE_LostFocus(sender As Object, e As EventArgs) Handles txtQUANTIDADE.LostFocus

        ' Normalises the separator and, if the text is longer than 10 characters, keeps only its
        ' rightmost 10 before recomputing the total.
        txtQUANTIDADE.Text = AcertaSeparador(txtQUANTIDADE.Text)
        If txtQUANTIDADE.TextLength > 10 Then txtQUANTIDADE.Text = txtQUANTIDADE.Text.Substring(txtQUANTIDADE.TextLength - 10)

        CalculaTotal()

    End Sub

    Private Sub cboTIPO_FOTO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_FOTO.SelectedIndexChanged

        TrocaFoto()

    End Sub

    Private Sub btnLOCALIZAR_Click(sender As Object, e As EventArgs) Handles btnLOCALIZAR.Click

        ' A miss clears the person fields, including this search box.
        LocalizaPessoa(cboBUSCA_TIPO.SelectedValue, txtBUSCA_NUMERO.Text)

    End Sub

    Private Sub txtBUSCA_NUMERO_LostFocus(sender As Object, e As EventArgs) Handles txtBUSCA_NUMERO.LostFocus

        ' Leaving the box also triggers the lookup, so tabbing away searches without pressing the
        ' button.
        LocalizaPessoa(cboBUSCA_TIPO.SelectedValue, txtBUSCA_NUMERO.Text)

    End Sub

    Private Sub btnLOCALIZAR_BIO_Click(sender As Object, e As EventArgs) Handles btnLOCALIZAR_BIO.Click

        Dim cComunicacaoOffline As New ComunicacaoOffline(DLLSessao)
        Dim Tipos() As TiposBiometrias = cComunicacaoOffline.RetornaListaBiometrias

        ' The chooser panel opens when there are several readers, or when the only one is
        ' Tecnibra. A single other reader goes straight to AbreLocalizarBiometria, and an empty
        ' list does nothing.
        If Tipos.Length > 1 OrElse (Tipos.Length = 1 AndAlso Tipos(0) = TiposBiometrias.Tecnibra) Then
            'se houver mais de um leitor digital ou um scanner, exibe opção para selecionar
            'qual scanner deseja usar

            Dim dtTipos As New DataTable
            dtTipos.Columns.Add("id", GetType(TiposBiometrias))
            dtTipos.Columns.Add("texto", GetType(String))

            ' Rows are added in a fixed order, so the preselected entry is the first present among
            ' HenrySete, Tecnibra, Galnelia and Primme.
            If Array.IndexOf(Tipos, TiposBiometrias.HenrySete) > -1 Then dtTipos.Rows.Add(TiposBiometrias.HenrySete, "Henry 7x")
            If Array.IndexOf(Tipos, TiposBiometrias.Tecnibra) > -1 Then dtTipos.Rows.Add(TiposBiometrias.Tecnibra, "Tecnibra")
            If Array.IndexOf(Tipos, TiposBiometrias.Galnelia) > -1 Then dtTipos.Rows.Add(TiposBiometrias.Galnelia, "Galnelia")
            If Array.IndexOf(Tipos, TiposBiometrias.Primme) > -1 Then dtTipos.Rows.Add(TiposBiometrias.Primme, "Primme / Argos")

            cboTIPO_BIOMETRIA.DisplayMember = "texto"
            cboTIPO_BIOMETRIA.ValueMember = "id"
            cboTIPO_BIOMETRIA.DataSource = dtTipos
            cboTIPO_BIOMETRIA.SelectedIndex = 0

            pnlTIPOS_BIOMETRIAS.Visible = True
            cboTIPO_BIOMETRIA.Focus()
            Exit Sub

        ElseIf Tipos.Length = 1 Then
            AbreLocalizarBiometria(Tipos(0))
        End If

    End Sub

    Private Sub btnLIMPAR_Click(sender As Object, e As EventArgs) Handles btnLIMPAR.Click

        ' Resets person, product and item list; recalculating then shows a sale total of 0.
        LimpaCampos()
        LimpaDadosProduto()
        dtITENS.Rows.Clear()
        CalculaTotalVenda()

    End Sub

#End Region

End Class
