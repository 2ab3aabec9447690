' Handles saving and deleting a person's fingerprints and fills the form's combo boxes. Saving
' builds a record from the best captured template, the typed-in or derived template code and every
' capture image, then inserts or updates it depending on the id kept in pnlDIGITAL.Tag. Digicon
' needs two passes: the first finger's template and images are held in tmp_antes and
' imagens_antes, and capture restarts before the save joins both. Deletion can first run the
' device exclusion flow and wait on the shared comunicando flag, then removes the rows in the
' database. The image combo's indexes match lstTEMPLATES, which the viewer reads directly.
Imports Galnelia.Comum
Imports Galnelia.Comum.ScannersDigitais

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    'Para inserir a digital 2


#Region "Operadoras"

    Private Sub btnDIG_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDIG_OK.Click

        ' A Tag above zero holds the id of the stored fingerprint being edited; zero means a new
        ' one.
        Dim EditarTemplate As Boolean = (tipo_biometria_selecionada = TiposBiometrias.Trix_Xtm) AndAlso (CInt(pnlDIGITAL.Tag) > 0)

        'Se for edição, inclui o template inalterado para conseguir comparar o antes e depois
        If EditarTemplate Then

            ' The stored template is added before ConsisteDados runs, so it is already added even
            ' when validation then stops the save.
            Dim templateAlteracao As New TemplateScanner
            Dim objConsultas As New Galnelia.Comum.Consultas(DLLSessao)

            Using dtTemplateAlteracao As DataTable = objConsultas.RetornaTabela("select template from pessoas_digitais where id = " & CInt(pnlDIGITAL.Tag).ToString, 0)

                If dtTemplateAlteracao.Rows.Count > 0 Then
                    templateAlteracao.Template = DirectCast(dtTemplateAlteracao.Rows(0)(0), Byte())
                    AdicionaDigital(templateAlteracao)
                End If

            End Using

        End If

        If ConsisteDados() = False Then
            Exit Sub
        End If

        ' Digicon captures one finger and then asks for a second; tmp_antes is Nothing only during
        ' the first pass.
        Dim CapturarNovamente As Boolean = (tipo_biometria_selecionada = TiposBiometrias.Digicon AndAlso (Not (tmp_antes IsNot Nothing)))

        If CapturarNovamente Then

            ' A template longer than 404 bytes on the first pass hides the panel without saving
            ' and without asking for a second finger.
            If melhor_template.Template.Length > 404 Then
                pnlDIGITAL.Visible = False
            Else
                MsgBox(DLLSessao.TraduzPalavra("Cadastre o segundo dedo"), vbInformation)

                ' The first finger's images are kept so that the final save can store them
                ' together with the second finger's images.
                For i As Integer = 0 To lstTEMPLATES.Count - 1
                    imagens_antes.Add(lstTEMPLATES(i).Imagem)
                Next

                tmp_antes = melhor_template.Template
                ' Restarting capture with tmp_antes now set means the next OK click takes the save
                ' branch below.
                lnkCAPTURAR_LinkClicked(sender, Nothing)
            End If

        Else

            btnDIG_OK.Enabled = False
            Cursor.Current = Cursors.WaitCursor

            Dim objPessoasDigitais As New PessoasDigitais(DLLSessao)
            Dim tpl_digital As New PessoasDigitais.stuDIGITAL
            Dim objHenry7x As New Henry7x(DLLSessao)
            Dim objInner As New Inner(DLLSessao)
            Dim strCodigo As String = ""
            Dim lista As New List(Of System.Drawing.Image)
            ' The finger letter becomes a zero-based index from its first character: "A" gives 0,
            ' "C" gives 2.
            Dim dedo As Byte = Asc(txtDEDO.Text) - Asc("A")


            tpl_digital.Master = chkMASTER.Checked
            tpl_digital.Panico = chkPANICO.Checked
            tpl_digital.Dedo = dedo
            tpl_digital.MatriculaDigital = PessoaNIdentificador
            tpl_digital.PessoaID = PessoaID
            tpl_digital.Template = melhor_template.Template
            tpl_digital.TemplateQualidade = melhor_template.Qualidade
            tpl_digital.TipoBiometria = tipo_biometria_selecionada


            ' A code typed by the user takes priority over any generated code.
            If txtCODIGO.Text.Length <> 0 Then

                Dim usarBioIT As Boolean
                ' If the setting is missing or not a valid Boolean, TryParse leaves usarBioIT
                ' False and the text is used unchanged.
                Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), usarBioIT)

                If usarBioIT Then
                    ' Under BioIT the code is stored with the Anviz prefix, e.g. "BioIT-123-2"
                    ' becomes "Anviz-123-2", matching the codes built for Anviz below.
                    strCodigo = txtCODIGO.Text.Replace("BioIT", "Anviz")
                Else
                    strCodigo = txtCODIGO.Text
                End If

            ElseIf tipo_biometria_selecionada = TiposBiometrias.Henry_7x Then

                ' Henry 7x gets its code from the device helper; an empty result aborts the save
                ' and re-enables the button.
                strCodigo = objHenry7x.RetornaTemplateCodigo7x(tpl_digital.MatriculaDigital, dedo, tpl_digital.Master)

                If String.IsNullOrEmpty(strCodigo) Then
                    MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao processar a digital no Henry7x"), vbExclamation)
                    Cursor.Current = Cursors.Default
                    btnDIG_OK.Enabled = True

                    Exit Sub
                End If

            ElseIf tipo_biometria_selecionada = TiposBiometrias.Digicon Or
                   tipo_biometria_selecionada = TiposBiometrias.Tecnibra Or
                   tipo_biometria_selecionada = TiposBiometrias.Handkey Then

                ' These readers use the bare matrícula as the code, with no finger suffix.
                strCodigo = tpl_digital.MatriculaDigital

            ElseIf tipo_biometria_selecionada = TiposBiometrias.Anviz Then

                ' Example: matrícula "123" and finger 2 give "Anviz-123-2".
                strCodigo = "Anviz-" & tpl_digital.MatriculaDigital & "-" & CInt(tpl_digital.Dedo).ToString

            ElseIf tipo_biometria_selecionada = TiposBiometrias.Virdi Then

                strCodigo = "Virdi-" & tpl_digital.MatriculaDigital & "-" & CInt(tpl_digital.Dedo).ToString

            Else
                ' Any other reader gets matrícula and finger only, e.g. "123-2".
                strCodigo = tpl_digital.MatriculaDigital & "-" & CInt(tpl_digital.Dedo).ToString

            End If

            tpl_digital.TemplateCodigo = strCodigo

            'Particularidade biometria Digicon
            If tipo_biometria_selecionada = TiposBiometrias.Digicon Then

                For Each img As Image In imagens_antes
                    lista.Add(img)
                Next

                ' The two Digicon captures are merged into one template: the first from tmp_antes,
                ' the second from this pass.
                tpl_digital.Template = objInner.CriaTemplateInner(tpl_digital.MatriculaDigital, tmp_antes, tpl_digital.Template)
            End If

            ' Digicon images from the first finger come first in the list, followed by this
            ' capture's images.
            For i As Integer = 0 To lstTEMPLATES.Count - 1
                lista.Add(lstTEMPLATES(i).Imagem)
            Next
            tpl_digital.ImagensDigitais = lista.ToArray

            Dim retorno As PessoasDigitais.ResultadoGravacaoDigital
            ' Tag zero inserts a new row; any other value updates the row with that id.
            If CInt(pnlDIGITAL.Tag) = 0 Then
                retorno = objPessoasDigitais.IncluirDigital(tpl_digital)
            Else
                retorno = objPessoasDigitais.AlterarDigital(CInt(pnlDIGITAL.Tag), tpl_digital)
            End If

            ' Only failure results show a message; any other result passes silently. In every case
            ' the grid is refreshed and the panel closed afterwards.
            Select Case retorno
                Case PessoasDigitais.ResultadoGravacaoDigital.CodigoDuplicado
                    MsgBox(DLLSessao.TraduzPalavra("Digital já existe"), MsgBoxStyle.Exclamation)
                Case PessoasDigitais.ResultadoGravacaoDigital.CodigoInvalido
                    MsgBox(DLLSessao.TraduzPalavra("Matrícula") & " " & DLLSessao.TraduzPalavra("contém caracteres inválidos"), MsgBoxStyle.Exclamation)
                Case PessoasDigitais.ResultadoGravacaoDigital.NIdentificadorInvalido
                    MsgBox(DLLSessao.TraduzPalavra("Preencha o") & " " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " " & DLLSessao.TraduzPalavra("antes de cadastrar digitais"), MsgBoxStyle.Exclamation)
                Case PessoasDigitais.ResultadoGravacaoDigital.PessoaNaoEncontrada
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                Case PessoasDigitais.ResultadoGravacaoDigital.TemplateInvalido
                    MsgBox(DLLSessao.TraduzPalavra("Código do Template") & " " & DLLSessao.TraduzPalavra("contém caracteres inválidos"), MsgBoxStyle.Exclamation)
                Case PessoasDigitais.ResultadoGravacaoDigital.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            End Select


            Atualiza_Grade()
            pnlDIGITAL.Visible = False
            objHenry7x = Nothing
            Cursor.Current = Cursors.Default
            btnDIG_OK.Enabled = True
        End If

    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim dedo As String

        If dgvGRADE.Rows.Count = 0 Then
            Beep()
        Else
            ' The grid's last row is the one "delete last" acts on; optEXC_ULTIMO is preselected
            ' before the panel opens.
            dedo = dgvGRADE.Rows(dgvGRADE.Rows.Count - 1).Cells("dedo_nome").Value.ToString
            optEXC_ULTIMO.Checked = True
            pnlEXCLUIR.Visible = True
        End If

    End Sub

    Private Sub btnEXC_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXC_OK.Click
        Dim i As Integer
        Dim DigitalID As Integer
        Dim resposta As Boolean

        Cursor.Current = Cursors.WaitCursor

        Dim objPessoasDigitais As New PessoasDigitais(DLLSessao)

        'Perguntar se o usuário deseja que o programa exclua automaticamente os registros das catracas


        If optEXC_ULTIMO.Checked = False And btnCOM_ABRIR.Enabled = True Then

            resposta = (MsgBox(DLLSessao.TraduzPalavra("Deseja que o sistema exclua automaticamente as digitais nos equipamentos?"), vbQuestion + vbYesNo) = vbYes)

            If resposta Then
                ' The communication panel is set to the exclusion operation on the first
                ' equipment, and then its OK handler is called directly.
                PreparaComboEquipamentos()
                optCOM_EXCLUIR.Checked = True
                cmbEQUIPAMENTO.SelectedIndex = 0

                btnCOM_OK_Click(Nothing, Nothing)
                ' The pause lets the communication start; the loop then keeps the UI pumping
                ' messages until comunicando goes False, so device deletion finishes before the
                ' database rows are removed.
                System.Threading.Thread.Sleep(1000)

                While comunicando
                    Application.DoEvents()
                End While

                System.Threading.Thread.Sleep(1000)
            End If

        End If


        ' "Delete last" removes only the final grid row's id; otherwise every row's id is deleted
        ' one by one.
        If optEXC_ULTIMO.Checked Then
            DigitalID = CInt(dgvGRADE.Rows(dgvGRADE.Rows.Count - 1).Cells("id").Value)
            objPessoasDigitais.ExcluirDigital(DigitalID)
        Else
            For i = 0 To dgvGRADE.Rows.Count - 1
                DigitalID = CInt(dgvGRADE.Rows(i).Cells("id").Value)
                objPessoasDigitais.ExcluirDigital(DigitalID)
            Next
        End If


        pnlEXCLUIR.Visible = False
        Cursor.Current = Cursors.Default
        ' The grid is reloaded after deletion so it no longer lists the removed rows.
        Atualiza_Grade()

    End Sub

    Private Sub btnEXC_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXC_FECHAR.Click
        pnlEXCLUIR.Visible = False

    End Sub

#End Region

#Region "Combos"

    ''' <summary>
    ''' Fills the image combo with one entry per captured template, labelled from 1, so entry index
    ''' i matches lstTEMPLATES(i).
    ''' </summary>
    Private Sub EncheCombos()
        Dim i As Integer

        ' BeginUpdate and EndUpdate keep the combo from repainting once per added item.
        cmbIMAGENS.BeginUpdate()

        With cmbIMAGENS.Items

            .Clear()

            For i = 0 To lstTEMPLATES.Count - 1
                .Add(String.Format(DLLSessao.TraduzPalavra("Biometria") & " {0}", i + 1))
            Next

        End With

        cmbIMAGENS.EndUpdate()

        ' With no templates the combo and the open-image button keep their current Enabled state.
        If cmbIMAGENS.Items.Count <> 0 Then
            cmbIMAGENS.SelectedIndex = 0
            cmbIMAGENS.Enabled = True
            cmdABRIR_IMAGEM.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Builds two lists of reader types from the same filter: cboTIPO_BIOMETRIA may begin with "Não
    ''' Informado", while cmbSEL_EQUIP never has it.
    ''' </summary>
    Private Sub EncheComboBiometria(Optional ByVal EsconderNaoInformado As Boolean = False)

        Dim dtTiposBiometria As New DataTable
        Dim dtTiposBiometria_Outher As New DataTable


        dtTiposBiometria.Columns.Add("id", GetType(TiposBiometrias))
        dtTiposBiometria.Columns.Add("texto", GetType(String))

        dtTiposBiometria_Outher.Columns.Add("id", GetType(TiposBiometrias))
        dtTiposBiometria_Outher.Columns.Add("texto", GetType(String))

        Dim nome As String
        Dim usarBioIT As Boolean

        ' Hiding "Não Informado" also disables the type combo, leaving the user on whatever type
        ' it shows.
        If Not EsconderNaoInformado Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.NaoInformado, "Não Informado")
            cboTIPO_BIOMETRIA.Enabled = True
        Else
            cboTIPO_BIOMETRIA.Enabled = False
        End If

        ' A reader type is listed only when its value, as a Short, appears in tipos_scanner;
        ' entries keep the fixed order of these checks.
        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.Henry7x)) > -1 Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.Henry7x, "Henry 7x")
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.Henry7x, "Henry 7x")
        End If

        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.Topdata)) > -1 Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.Topdata, "Topdata")
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.Topdata, "Topdata")
        End If

        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.HandKey)) > -1 Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.HandKey, "Handkey")
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.HandKey, "Handkey")
        End If

        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.Digicon_Sagem)) > -1 Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.Digicon_Sagem, "Digicon/Sagem")
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.Digicon_Sagem, "Digicon/Sagem")
        End If

        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.Tecnibra)) > -1 Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.Tecnibra, "Tecnibra")
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.Tecnibra, "Tecnibra")
        End If

        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.TrixTXM)) > -1 Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.TrixTXM, "Trix XTM")
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.TrixTXM, "Trix XTM")
        End If

        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.Primme)) > -1 Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.Primme, "Primme / Argos")
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.Primme, "Primme / Argos")
        End If

        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.Galnelia)) > -1 Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.Galnelia, "Galnelia")
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.Galnelia, "Galnelia")
        End If

        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.Anviz)) > -1 Then
            nome = "Anviz"
            ' Anviz is shown as "BioIT" when the setting parses to True; its id stays Anviz either
            ' way.
            Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), usarBioIT)
            If usarBioIT Then nome = "BioIT"

            dtTiposBiometria.Rows.Add(TiposBiometrias.Anviz, nome)
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.Anviz, nome)
        End If

        If Array.IndexOf(tipos_scanner, CShort(TiposBiometrias.Virdi)) > -1 Then
            dtTiposBiometria.Rows.Add(TiposBiometrias.Virdi, "Virdi")
            dtTiposBiometria_Outher.Rows.Add(TiposBiometrias.Virdi, "Virdi")
        End If

        ' DisplayMember and ValueMember are set before DataSource, so binding shows the text
        ' column and SelectedValue returns the enum id.
        cboTIPO_BIOMETRIA.DisplayMember = "texto"
        cboTIPO_BIOMETRIA.ValueMember = "id"
        cboTIPO_BIOMETRIA.DataSource = dtTiposBiometria

        cmbSEL_EQUIP.DisplayMember = "texto"
        cmbSEL_EQUIP.ValueMember = "id"
        cmbSEL_EQUIP.DataSource = dtTiposBiometria_Outher
    End Sub
#End Region

#Region "Visualizar Digital"

    Private Sub cmdPIC_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPIC_FECHAR.Click
        pnlVER_DIGITAL.Visible = False

    End Sub

    Private Sub cmdABRIR_IMAGEM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdABRIR_IMAGEM.Click

        ' SelectedIndex is -1 when no entry is chosen, for example when there are no templates.
        If cmbIMAGENS.SelectedIndex < 0 Then
            Beep()
            Exit Sub
        End If

        ' The combo index is used directly as the lstTEMPLATES index, which relies on EncheCombos
        ' having listed the templates in the same order.
        picVER_DIGITAL.Image = lstTEMPLATES(cmbIMAGENS.SelectedIndex).Imagem

        pnlVER_DIGITAL.Visible = True
        ' BringToFront keeps the viewer from being hidden behind other panels on the form.
        pnlVER_DIGITAL.BringToFront()

    End Sub

#End Region
End Class
