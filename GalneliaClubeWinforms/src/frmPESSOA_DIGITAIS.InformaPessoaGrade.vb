' Code for a form that lists one person's stored biometric templates in a grid, sets up the
' available reader types and starts the capture of a new template. InformaPessoa fills PessoaID,
' the name label and PessoaNIdentificador. Atualiza_Grade filters by PessoaID, so InformaPessoa
' must run before Load. Load centres the panels, fills the grid, and reads the reader types into
' tipos_scanner, which also drives the master option, the capture link and the add flow. The grid
' rows feed RetornaNomeDedo, which picks the letter for the next template. FormClosing refuses to
' close while a capture panel or a cancelable processing panel is shown.
#Region " Imports "

Imports Galnelia.ControlsNet, System.Text
Imports Galnelia.Comum
Imports Galnelia.Comum.ScannersDigitais
Imports System.ServiceModel

#End Region

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

#Region " Controles "

#End Region

#Region " Propriedades "

    Private Sub CONTROLE_Ativar(ByVal Controle As Control, ByVal acao As Boolean)
        Controle.Enabled = acao
    End Sub

    Private Sub CONTROLE_Visivel(ByVal Controle As Control, ByVal acao As Boolean)
        Controle.Visible = acao
    End Sub

    ''' <summary>
    ''' Shows or hides the processing overlay and sets its message. BringToFront keeps the overlay
    ''' above the other centred panels that share the same area.
    ''' </summary>
    Private Sub pnlPROCESSANDO_Ativar(ByVal visivel As Boolean, ByVal mensagem As String)
        pnlPROCESSANDO.Visible = visivel
        pnlPROCESSANDO.BringToFront()
        lblPROC_AVISO.Text = mensagem
    End Sub

#End Region

#Region " InformaPessoa( int ID ) "

    ''' <summary>
    ''' When Nome is given, both values are taken as passed, even if NIdentificador is Nothing.
    ''' Otherwise both are read from the pessoas row with this ID.
    ''' </summary>
    Public Sub InformaPessoa(ByVal ID As Integer, Optional ByVal Nome As String = Nothing, Optional ByVal NIdentificador As String = Nothing)

        'Mostra o nome da pessoa

        PessoaID = ID

        ' Translates the form's captions and tooltips through the session before the name label is
        ' filled.
        DLLSessao.TraduzTela(Me, ToolTip, False, False)

        ' Verifica se o Nome falta
        If IsNothing(Nome) Then
            ' Abre Consultas
            Dim Consultas As New Consultas(DLLSessao)
            ' Cria uma tabela para os dados
            Dim dados As DataTable
            ' Reads the first row of the result, so the ID must exist in pessoas. Column 0 is nome
            ' and column 1 is n_identificador.
            dados = Consultas.RetornaTabela("select nome, n_identificador from pessoas where id = " & ID.ToString, 0, False)
            ' Se tem N Identificador faz isso
            If Not IsDBNull(dados.Rows.Item(0).Item(1)) Then
                ' Pega PessoaNIdentificador
                PessoaNIdentificador = dados.Rows.Item(0).Item(1).ToString
            End If
            ' Coloca o nome da pessoa
            lblNOME.Text = dados.Rows.Item(0).Item(0).ToString
            ' Limpa a tabela
            dados.Dispose()

        Else

            ' Coloca o nome da pessoa
            lblNOME.Text = Nome
            ' Pega PessoaNIdentificador
            PessoaNIdentificador = NIdentificador

        End If

    End Sub

#End Region

#Region " Eventos do Form "

    Private Sub frmPESSOA_DIGITAIS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' An open capture panel always blocks closing, whatever the state of the processing panel.
        If pnlDIGITAL.Visible Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve terminar a tarefa atual antes de fechar a janela"), MsgBoxStyle.Exclamation)
            e.Cancel = True
            Exit Sub
        End If

        ' Processing blocks closing only while its cancel button is enabled. A processing panel
        ' with cancel disabled lets the form close.
        If pnlPROCESSANDO.Visible And btnCANCELAR.Enabled Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve terminar a tarefa atual antes de fechar a janela"), MsgBoxStyle.Exclamation)
            e.Cancel = True
        Else
            ' **** Todo o resto fica pra baixo desse else *****
        End If

    End Sub

    Private Sub frmPESSOA_DIGITAIS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor
        telaCarregada = True

        ' Centraliza as telas no frmPESSOAS_DIGITAIS
        CentralizaObjeto(pnlDIGITAL, Me)
        ' Each overlay panel is centred once on load. btnINCLUIR_Click centres pnlDIGITAL again
        ' after resizing it.
        CentralizaObjeto(pnlEXCLUIR, Me)
        CentralizaObjeto(pnlVER_DIGITAL, Me)
        CentralizaObjeto(pnlCOMUNICAR, Me)
        CentralizaObjeto(pnlPROCESSANDO, Me)
        CentralizaObjeto(pnlDATAS_ENVIOS, Me)
        CentralizaObjeto(pnlSELECIONAR_EQUIP, Me)
        CentralizaObjeto(pnlCAPTURA, Me)

        ' The grid is filled before the reader types are read. The combos filled later do not
        ' depend on the grid.
        Atualiza_Grade()

        Dim Comunicacao As New Clube.ComunicacaoOffline(DLLSessao)
        ' Converts the returned reader-type list to Short so it can be compared directly with
        ' tipo_biometria_selecionada. An empty list disables the capture link.
        tipos_scanner = Array.ConvertAll(Comunicacao.RetornaListaBiometrias(), Function(b) CShort(b))

        If tipos_scanner.Length = 0 Then
            lnkCAPTURAR.Enabled = False
        End If

        EncheComboBiometria(False)

        ' With exactly one reader type it is selected automatically. The master option is allowed
        ' only for fingerprint, iris or no type (-1), and is otherwise cleared and disabled.
        If tipos_scanner.Length = 1 Then
            ' With a single reader type, no user choice is needed, so that type becomes the
            ' working type for the master rule, the limit check and letter numbering.
            tipo_biometria_selecionada = tipos_scanner(0)
            If tipo_biometria_selecionada = TiposBiometrias.FingerPrint Or tipo_biometria_selecionada = TiposBiometrias.Iris Or tipo_biometria_selecionada = TiposBiometrias.NaoInformado Then
                chkMASTER.Enabled = True
            Else
                chkMASTER.Checked = False
                chkMASTER.Enabled = False
            End If

            ' The Galnelia reader also disables btnCOM_ABRIR.
            If (tipo_biometria_selecionada = TiposBiometrias.Galnelia) Then
                btnCOM_ABRIR.Enabled = False
            End If
        End If

        ' Sets the initial prompt text once the reader type is known.
        lblAVISO.Text = MSG_Insira_Biometria()

        ' Faz a amarração dos ajustes de Labels do novo form
        lblNOME.Left = Label15.Left + Label15.Width + 8

        ' Places lblNOME 8 pixels to the right of Label15 before filling the other combos.
        EncheCombos()

        Cursor.Current = Cursors.Default

    End Sub

#End Region

    Private Sub Atualiza_Grade()

        ' Cria uma nova tabela
        Dim Funcoes As New Comum.Consultas(DLLSessao)
        Dim Comando As New StringBuilder
        Dim Dados As DataTable

        'SELECIONA OS DADOS QUE TEM QUE ESTAR NA GRADE
        Comando.Append("SELECT ID, template_codigo, dedo, master, panico, criacao_usu_id, criacao_data, ")
        ' Column order matters: indices 0 to 10 come from this SELECT, and the four added columns
        ' become 11 to 14. The grid code refers to columns by these positions.
        Comando.Append("alteracao_usu_id, alteracao_data, template_qualidade, tipo_biometria ")
        Comando.Append("FROM pessoas_digitais ")
        Comando.Append("WHERE pessoa_id = ")
        Comando.Append(PessoaID)
        Comando.Append(" ORDER BY tipo_biometria, dedo")
        ' Rows are ordered by reader type and then finger, so templates of one reader appear
        ' together.
        Dados = Funcoes.RetornaTabela(Comando.ToString, 0)

        With Dados
            .Columns.Add("dedo_nome", GetType(String))
            .Columns.Add("data", GetType(Date))
            .Columns.Add("biometria_nome", GetType(String))
            .Columns.Add("texto_qualidade", GetType(String))
            Dim tipo_biometria As TiposBiometrias

            For i As Integer = 0 To .Rows.Count - 1
                ' The shown date is the last change date, falling back to the creation date when
                ' the row was never changed.
                If IsDBNull(.Rows.Item(i).Item("alteracao_data")) Then 'se o item não teve nunca uma alteração então coloca a data
                    .Rows.Item(i).Item("data") = .Rows.Item(i).Item("criacao_data")
                Else
                    .Rows.Item(i).Item("data") = .Rows.Item(i).Item("alteracao_data")
                End If

                ' Converts the stored finger number to a letter by offset from 65. For example,
                ' dedo 0 gives "A" and dedo 2 gives "C".
                .Rows.Item(i).Item("dedo_nome") = Chr(CInt(.Rows.Item(i).Item("dedo")) + 65)

                If .Rows.Item(i).Item("tipo_biometria") Is DBNull.Value Then
                    ' A null reader type is treated as -1, the not-informed value.
                    tipo_biometria = -1
                Else
                    tipo_biometria = CShort(.Rows.Item(i).Item("tipo_biometria").ToString)
                End If


                Select Case tipo_biometria

                    Case TiposBiometrias.NaoInformado
                        .Rows.Item(i).Item("biometria_nome") = "Não informado"
                    Case TiposBiometrias.Henry7x
                        .Rows.Item(i).Item("biometria_nome") = "Henry 7x"
                    Case TiposBiometrias.Topdata
                        .Rows.Item(i).Item("biometria_nome") = "Topdata"
                    Case TiposBiometrias.HandKey
                        .Rows.Item(i).Item("biometria_nome") = "Handkey"
                    Case TiposBiometrias.Digicon_Sagem
                        .Rows.Item(i).Item("biometria_nome") = "Digicon - Sagem"
                    Case TiposBiometrias.Tecnibra
                        .Rows.Item(i).Item("biometria_nome") = "Tecnibra"
                    Case TiposBiometrias.TrixTXM
                        .Rows.Item(i).Item("biometria_nome") = "Trix XTM"
                    Case TiposBiometrias.Primme
                        .Rows.Item(i).Item("biometria_nome") = "Primme / Argos"
                    Case TiposBiometrias.Galnelia
                        .Rows.Item(i).Item("biometria_nome") = "Galnelia"
                    Case TiposBiometrias.Anviz
                        Dim biometria As String = "Anviz"
                        Dim BioIT As Boolean
                        ' The display name depends on the USAR_BIOIT setting. A missing or
                        ' unparsable value leaves BioIT False and keeps "Anviz".
                        Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), BioIT)

                        If BioIT Then
                            biometria = "BioIT"
                        End If

                        .Rows.Item(i).Item("biometria_nome") = biometria
                    Case TiposBiometrias.Biometrix
                        Dim biometria As String = "Biometrix"
                        Dim bEQUIP_ZK As Boolean
                        Dim bEQUIP_CONTROL_ID As Boolean
                        ' EQUIP_ZK is checked first and wins over EQUIP_CONTROL_ID. When both are
                        ' false or unparsable, the name stays "Biometrix".
                        Boolean.TryParse(DLLSessao.LerConfig("EQUIP_ZK"), bEQUIP_ZK)
                        If (bEQUIP_ZK) Then
                            biometria = "ZK"
                        Else
                            Boolean.TryParse(DLLSessao.LerConfig("EQUIP_CONTROL_ID"), bEQUIP_CONTROL_ID)
                            If bEQUIP_CONTROL_ID Then
                                biometria = "Control ID"

                            End If
                        End If

                        .Rows.Item(i).Item("biometria_nome") = biometria
                    Case TiposBiometrias.Virdi
                        .Rows.Item(i).Item("biometria_nome") = "Virdi"

                End Select

                ' Only Galnelia quality values are turned into translated text. Other readers show
                ' the raw stored number.
                If tipo_biometria = TiposBiometrias.Galnelia Then
                    .Rows.Item(i).Item("texto_qualidade") = DLLSessao.TraduzPalavra( _
                                                                Comum.BiometriaGalnelia.TextoQualidadeBiometria( _
                                                                    CByte(.Rows.Item(i).Item("template_qualidade")) _
                                                                ))
                Else
                    ' Other readers show the raw stored number as text, which gives an empty
                    ' string when the value is null.
                    .Rows.Item(i).Item("texto_qualidade") = .Rows.Item(i).Item("template_qualidade").ToString
                End If

            Next
        End With

        With Me.dgvGRADE

            ' Clearing the columns before rebinding lets the grid regenerate one column per
            ' DataTable column in table order, so the indices below match the SELECT plus the
            ' added columns.
            .Columns.Clear()
            .DataSource = Dados

            'esconder os campos que nao serao exibidos na grade
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(2).Visible = False

            .Columns(3).HeaderText = "Master"
            .Columns(3).Width = 60 ' ajustado para caber somente o titulo

            .Columns(4).HeaderText = "Pânico"
            .Columns(4).Width = 60 ' ajustado para caber somente o titulo

            .Columns(5).Visible = False
            .Columns(6).Visible = False
            .Columns(7).Visible = False
            .Columns(8).Visible = False

            .Columns(9).HeaderText = "Qualidade"
            .Columns(9).Width = 70

            .Columns(10).Visible = False
            ' Column 10 (tipo_biometria) is hidden but stays bound, because RetornaNomeDedo reads
            ' its cell values.
            .Columns(10).DisplayIndex = 12

            .Columns(11).HeaderText = "Dedo"
            .Columns(11).Width = 60

            .Columns(12).HeaderText = "Data de Alteração"
            .Columns(12).Width = 140

            .Columns(13).Width = 140
            .Columns(13).HeaderText = "Tipo de Biometria"

            ' The text quality column takes over the header, width and position of the raw quality
            ' column 9, which is then hidden.
            .Columns("texto_qualidade").HeaderText = .Columns(9).HeaderText
            .Columns("texto_qualidade").Width = .Columns(9).Width
            .Columns("texto_qualidade").DisplayIndex = .Columns(9).DisplayIndex
            .Columns(9).Visible = False

            ' For these three database types, the panico and master columns are replaced by new
            ' checkbox columns bound to the same fields. Each copies the original's header, width,
            ' position and header alignment, and the original is hidden.
            If DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.Oracle Or DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.MySQL Or DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.PostgreSQL Then
                Dim checkbox As System.Windows.Forms.DataGridViewCheckBoxColumn
                Dim column As System.Windows.Forms.DataGridViewCheckBoxColumn
                checkbox = New System.Windows.Forms.DataGridViewCheckBoxColumn()

                checkbox.DataPropertyName = "panico"
                column = checkbox
                column.HeaderText = dgvGRADE.Columns("panico").HeaderText
                column.Width = dgvGRADE.Columns("panico").Width
                column.DisplayIndex = dgvGRADE.Columns("panico").DisplayIndex
                column.HeaderCell.Style.Alignment = dgvGRADE.Columns("panico").HeaderCell.Style.Alignment

                dgvGRADE.Columns.Add(column)
                dgvGRADE.Columns("panico").Visible = False

                checkbox = New System.Windows.Forms.DataGridViewCheckBoxColumn()

                checkbox.DataPropertyName = "master"
                column = checkbox
                column.HeaderText = dgvGRADE.Columns("master").HeaderText
                column.Width = dgvGRADE.Columns("master").Width
                column.DisplayIndex = dgvGRADE.Columns("master").DisplayIndex
                column.HeaderCell.Style.Alignment = dgvGRADE.Columns("master").HeaderCell.Style.Alignment

                dgvGRADE.Columns.Add(column)
                dgvGRADE.Columns("master").Visible = False

            End If
        End With


        'traduzir a grade
        DLLSessao.TraduzGrid(dgvGRADE)

    End Sub

    ''' <summary>
    ''' With several reader types, the image combo and open-image button are disabled. This happens
    ''' before the busy check, so it applies even when the click is refused.
    ''' </summary>
    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        If tipos_scanner.Length > 1 Then
            cmbIMAGENS.Enabled = False
            cmdABRIR_IMAGEM.Enabled = False
        End If

        If pnlDIGITAL.Visible Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve terminar a tarefa atual antes de incluir uma nova digital"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        EncheComboBiometria(True)

        ' The maximum-count check runs here only when there is exactly one reader type.
        If tipos_scanner.Length = 1 Then
            If Not VerificaLimiteMaximoCadastro() Then
                Exit Sub
            End If
        End If

        ' Fills in the next finger letter from the current grid rows and clears the code, quality
        ' and flag fields for the new template.
        txtDEDO.Text = RetornaNomeDedo()
        txtCODIGO.Text = ""
        txtQUALIDADE.Text = ""
        chkMASTER.Checked = False
        chkPANICO.Checked = False

        LimparDigitais()

        pnlUSUARIOS.Visible = False
        pnlDIGITAL.Tag = 0
        ' The height is set before centring, so CentralizaObjeto places the panel using its new
        ' size.
        pnlDIGITAL.Height = 283

        ' Centraliza o pnlDIGITAL
        CentralizaObjeto(pnlDIGITAL, Me)

        pnlDIGITAL.Visible = True

        LimpaPrimeiraDigital()

        ' Calls the capture link handler directly, with no sender or arguments, so capture starts
        ' as soon as the panel opens.
        lnkCAPTURAR_LinkClicked(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Gives the next letter by offset from 65 on the count of templates already stored. With one
    ''' reader type, every grid row counts, so 3 rows give 'D'.
    ''' </summary>
    Private Function RetornaNomeDedo() As Char
        If tipos_scanner.Length > 1 Then
            Dim dedos_cadastrados As Integer = 0
            For i As Integer = 0 To dgvGRADE.RowCount - 1
                ' A null tipo_biometria cell turns into an empty string, so templates with no type
                ' count for every selected type. For example, two rows of the selected type plus
                ' one untyped row give 3, which becomes 'D'.
                If String.IsNullOrEmpty(dgvGRADE.Rows(i).Cells("tipo_biometria").Value.ToString) Then
                    dedos_cadastrados = dedos_cadastrados + 1
                Else
                    If CShort(dgvGRADE.Rows(i).Cells("tipo_biometria").Value.ToString) = tipo_biometria_selecionada Then
                        dedos_cadastrados = dedos_cadastrados + 1
                    End If
                End If
            Next
            Return Convert.ToChar(dedos_cadastrados + 65)
        Else
            Return Convert.ToChar(dgvGRADE.Rows.Count + 65)
        End If
    End Function
End Class
