' Event handlers for the person form that manage its secondary access levels, class enrolment,
' billing, consumption-password and dependant panels, plus links to related forms and a
' registration-sheet report. Secondary levels and classes are held in the form-level tables
' dtOUTROS_NIVEIS and dtTURMAS. Their add and remove helpers scan those tables by id, so an id can
' appear at most once. Most panels are overlays shown with BringToFront and Visible, and each has
' a close button that hides it again. Each link that opens a form for this person first calls
' EnviaDados and stops if it returns False.
Imports Galnelia.Comum
Imports Galnelia.Clube

Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves first. The vehicles form runs modally, and only an OK result replaces veiculos with
    ''' the dialog's list, so Cancel keeps the previous list. The form is disposed explicitly
    ''' because ShowDialog does not dispose it on close.
    ''' </summary>
    Private Sub lnkVEICULOS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVEICULOS.LinkClicked
        If Not EnviaDados() Then Exit Sub

        Dim frm = New frmPESSOA_VEICULOS
        frm.InformarPessoa(Me.xID_PESSOA)

        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then veiculos = frm.RetornaVeiculos()

        frm.Dispose()
    End Sub

    Private Sub imgFOTO_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgFOTO.DoubleClick
        ' With no photo loaded nothing happens; otherwise the current image is handed to a new
        ' frmDVR_CAPTURAR through AbreFotoPessoa.
        If imgFOTO.Image Is Nothing Then Exit Sub
        Dim frm As New frmDVR_CAPTURAR
        frm.AbreFotoPessoa(imgFOTO.Image)
    End Sub


    Private Sub btnOUTROS_NIVEIS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOUTROS_NIVEIS.Click
        ' BringToFront comes before showing so the overlay draws above sibling controls that share
        ' its area.
        Me.pnlOUTROS_NIVEIS.BringToFront()
        Me.pnlOUTROS_NIVEIS.Visible = True
    End Sub

    Private Sub btnOUTROS_NIVEIS_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOUTROS_NIVEIS_FECHAR.Click
        Me.pnlOUTROS_NIVEIS.Visible = False
    End Sub

    ''' <summary>
    ''' Keeps ids unique with a linear scan of dtOUTROS_NIVEIS. A duplicate id shows a translated
    ''' warning and returns False, leaving the table unchanged. Otherwise a row with descricao and
    ''' id is appended and True is returned, which callers use to decide whether to close the add
    ''' panel.
    ''' </summary>
    Private Function AdicionarOutroNivel(ByVal Descricao As String, ByVal ID As Integer) As Boolean

        ' testa se já existe
        Dim drFind As DataRow
        For Each drFind In dtOUTROS_NIVEIS.Rows
            If CInt(drFind("id")) = ID Then
                MsgBox(DLLSessao.TraduzPalavra("O Nível de Acesso selecionado já está na lista"), MsgBoxStyle.Exclamation)
                Return False
            End If
        Next

        Dim drNovo As DataRow = dtOUTROS_NIVEIS.NewRow
        drNovo("descricao") = Descricao
        drNovo("id") = ID
        dtOUTROS_NIVEIS.Rows.Add(drNovo)

        Return True

    End Function

    ''' <summary>
    ''' Removes the first row whose id matches and returns True at once. Returning inside the For
    ''' Each means the loop never continues over the collection it just modified. An id that is not
    ''' present, such as one already removed, returns False.
    ''' </summary>
    Private Function RemoverOutroNivel(ByVal ID As Integer) As Boolean
        For Each drFind As DataRow In dtOUTROS_NIVEIS.Rows
            If CInt(drFind("id")) = ID Then
                dtOUTROS_NIVEIS.Rows.Remove(drFind)
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub btnREMOVER_NIVEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREMOVER_NIVEL.Click
        ' With nothing selected the handler exits. Otherwise SelectedValue is converted implicitly
        ' to the Integer parameter, and the False result for an unknown id is ignored.
        If Me.lstOUTROS_NIVEIS.SelectedValue Is Nothing Then Exit Sub
        RemoverOutroNivel(Me.lstOUTROS_NIVEIS.SelectedValue)
    End Sub

    Private Sub btnADD_OUTRO_NIVEL_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD_OUTRO_NIVEL_FECHAR.Click
        Me.pnlADD_OUTRO_NIVEL.Visible = False
    End Sub

    Private Sub btnADD_OUTRO_NIVEL_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD_OUTRO_NIVEL_OK.Click
        If Me.cboADD_OUTRO_NIVEL.SelectedItem Is Nothing Then Exit Sub

        ' The combo's items are DataRowView rows, so descricao and id are read from the selected
        ' row.
        Dim drvSelecionado As DataRowView = Me.cboADD_OUTRO_NIVEL.SelectedItem

        ' The panel closes only when the level was really added. After a duplicate warning it
        ' stays open so another level can be picked.
        If AdicionarOutroNivel(drvSelecionado("descricao").ToString, drvSelecionado("id")) Then Me.pnlADD_OUTRO_NIVEL.Visible = False
    End Sub

    Private Sub btnADICIONAR_NIVEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADICIONAR_NIVEL.Click
        Me.pnlADD_OUTRO_NIVEL.BringToFront()
        Me.pnlADD_OUTRO_NIVEL.Visible = True
        ' The first entry is preselected only when the combo has items, so OK works at once. With
        ' an empty list, OK exits at its selection check.
        If Me.cboADD_OUTRO_NIVEL.Items.Count > 0 Then Me.cboADD_OUTRO_NIVEL.SelectedIndex = 0
        Me.cboADD_OUTRO_NIVEL.Focus()
    End Sub

    Private Sub chkOUTROS_NIVEIS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOUTROS_NIVEIS.CheckedChanged
        ' The checkbox gates the list and both buttons together. Unchecking disables them but
        ' leaves the rows of dtOUTROS_NIVEIS in place.
        Me.lstOUTROS_NIVEIS.Enabled = Me.chkOUTROS_NIVEIS.Checked
        Me.btnADICIONAR_NIVEL.Enabled = Me.chkOUTROS_NIVEIS.Checked
        Me.btnREMOVER_NIVEL.Enabled = Me.chkOUTROS_NIVEIS.Checked
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBLOQUEIOS_EXTRAS.LinkClicked
        ' Saves, opens the shared frmBLOQUEIOEXTRA_ESPECIFICA instance, and only then passes it
        ' the person id.
        If Not EnviaDados() Then Exit Sub

        Abre_Form(frmBLOQUEIOEXTRA_ESPECIFICA)
        frmBLOQUEIOEXTRA_ESPECIFICA.InformaPessoa(xID_PESSOA)
    End Sub

    Private Sub lnkSERVICOS_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSERVICOS.LinkClicked
        If Not EnviaDados() Then Exit Sub

        ' Unlike the extra-blocks link, this creates a new services form and gives it the person
        ' id before Abre_Form opens it.
        Dim frm As New frmPESSOA_SERVICOS
        frm.InformaPessoa(xID_PESSOA)
        Abre_Form(frm)
    End Sub

    Private Sub chkGERAR_AUTO_COBRANCA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGERAR_AUTO_COBRANCA.CheckedChanged
        Me.cboCONTA_BOLETO.Enabled = Me.chkGERAR_AUTO_COBRANCA.Checked
        ' The selected account is cleared on every toggle, enabling as well as disabling, so an
        ' account must be picked again after the box is rechecked.
        Me.cboCONTA_BOLETO.SelectedIndex = -1
    End Sub

    Private Sub chkUSAR_ENDERECO_COBRANCA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUSAR_ENDERECO_COBRANCA.CheckedChanged
        Me.txtCOBRANCA_BAIRRO.Enabled = Me.chkUSAR_ENDERECO_COBRANCA.Checked
        Me.txtCOBRANCA_CEP.Enabled = Me.chkUSAR_ENDERECO_COBRANCA.Checked
        Me.txtCOBRANCA_CIDADE.Enabled = Me.chkUSAR_ENDERECO_COBRANCA.Checked
        Me.txtCOBRANCA_ENDERECO.Enabled = Me.chkUSAR_ENDERECO_COBRANCA.Checked
        Me.txtCOBRANCA_ESTADO.Enabled = Me.chkUSAR_ENDERECO_COBRANCA.Checked

        ' Turning the option off wipes the billing address. The CEP box is reset to its underscore
        ' placeholder pattern rather than to an empty string.
        If Not Me.chkUSAR_ENDERECO_COBRANCA.Checked Then
            Me.txtCOBRANCA_BAIRRO.Text = ""
            Me.txtCOBRANCA_CEP.Text = "_____-___"
            Me.txtCOBRANCA_CIDADE.Text = ""
            Me.txtCOBRANCA_ENDERECO.Text = ""
            Me.txtCOBRANCA_ESTADO.Text = ""
        End If
    End Sub

    Private Sub lnkCOBRANCA_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCOBRANCA.LinkClicked
        ' Shown without BringToFront, so this panel keeps its existing z-order.
        Me.pnlCOBRANCA.Visible = True
    End Sub

    Private Sub btnFECHAR_COBRANCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR_COBRANCA.Click
        Me.pnlCOBRANCA.Visible = False
    End Sub

    Private Sub lnkTURMAS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTURMAS.LinkClicked
        Me.pnlTURMA.BringToFront()
        Me.pnlTURMA.Visible = True
    End Sub

    Private Sub btnTURMA_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTURMA_FECHAR.Click
        Me.pnlTURMA.Visible = False
    End Sub

    Private Sub btnADD_TURMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD_TURMA.Click
        Me.pnlTURMA_ADD.BringToFront()
        Me.pnlTURMA_ADD.Visible = True
        Me.cboTURMA.Focus()
    End Sub

    Private Sub btnADD_TURMA_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD_TURMA_FECHAR.Click
        Me.pnlTURMA_ADD.Visible = False
    End Sub

    ''' <summary>
    ''' Applies the same uniqueness rule as AdicionarOutroNivel, but against dtTURMAS and with the
    ''' id and nome columns. The parameter order is id first, then name, which is the reverse of
    ''' AdicionarOutroNivel.
    ''' </summary>
    Private Function AdicionarTurma(ByVal ID As Integer, ByVal Nome As String) As Boolean

        ' testa se já existe
        Dim drFind As DataRow
        For Each drFind In dtTURMAS.Rows
            If CInt(drFind("id")) = ID Then
                MsgBox(DLLSessao.TraduzPalavra("A turma selecionada já está incluida na lista"), MsgBoxStyle.Exclamation)
                Return False
            End If
        Next

        Dim drNovo As DataRow = dtTURMAS.NewRow
        drNovo("id") = ID
        drNovo("nome") = Nome
        dtTURMAS.Rows.Add(drNovo)

        Return True

    End Function

    ''' <summary>
    ''' Returns right after Remove so enumeration does not continue over the changed rows. False
    ''' means the id was not in dtTURMAS.
    ''' </summary>
    Private Function RemoverTurma(ByVal ID As Integer) As Boolean
        For Each drFind As DataRow In dtTURMAS.Rows
            If CInt(drFind("id")) = ID Then
                dtTURMAS.Rows.Remove(drFind)
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub btnADD_TURMA_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD_TURMA_OK.Click
        If Me.cboTURMA.SelectedIndex = -1 Then
            ' The warning is assembled from three separately translated words, with the last one
            ' lowercased.
            MsgBox(DLLSessao.TraduzPalavra("Seleciona uma") & " '" & DLLSessao.TraduzPalavra("Turma") & "' " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            Me.cboTURMA.Focus()
            Exit Sub
        End If

        ' SelectedValue supplies the id and the combo's displayed Text becomes the stored nome.
        ' The add panel closes only on a successful add.
        If AdicionarTurma(Me.cboTURMA.SelectedValue, Me.cboTURMA.Text) Then Me.pnlTURMA_ADD.Visible = False
    End Sub

    Private Sub btnREM_TURMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREM_TURMA.Click
        If Me.lstTURMA.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Seleciona uma") & " '" & DLLSessao.TraduzPalavra("Turma") & "' " & DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
            Me.lstTURMA.Focus()
            Exit Sub
        End If

        ' The removal result is ignored; an id that is absent simply leaves dtTURMAS as it is.
        RemoverTurma(Me.lstTURMA.SelectedValue)
    End Sub

    Private Sub lnkVER_CONTAS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVER_CONTAS.LinkClicked
        ' Follows the same order as the extra-blocks link: save, open the shared receivables form,
        ' then pass the person id.
        If Not EnviaDados() Then Exit Sub
        Abre_Form(frmCONTAS_RECEBER)
        frmCONTAS_RECEBER.InformaPessoa(xID_PESSOA)
    End Sub

    Private Sub btnDEPENDENTE_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDEPENDENTE_FECHAR.Click
        Me.pnlDEPENDENTES_ACAO.Visible = False
    End Sub

    Private Sub btnOK_DEPENDENTES_ACAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK_DEPENDENTES_ACAO.Click
        ' An existing person is chosen through AbrePessoasProcura, and its id goes straight to
        ' AdicionaDependente.
        If Me.optDEPENDENTE_EXISTENTE.Checked Then
            ' abrir form com grid pra pegar o ID 
            Dim ID As Integer = AbrePessoasProcura(True, False)
            AdicionaDependente(ID)
        Else
            ' A second instance of this form opens modally in dependant mode. Links that do not
            ' apply are hidden and lnkTURMAS is disabled. incluindo_dependente is set before
            ' ShowDialog so cboCLASSIF_SelectedValueChanged in that instance does not re-show
            ' those links. A positive xID_PESSOA after the dialog closes is taken as the new
            ' dependant's id.
            Dim frmDep = New frmPESSOA_DADOS
            frmDep.lnkDEPENDENTES.Visible = False
            frmDep.lnkSERVICOS.Visible = False
            frmDep.lnkVER_CONTAS.Visible = False
            frmDep.lnkTURMAS.Enabled = False
            frmDep.StartPosition = FormStartPosition.CenterScreen
            frmDep.incluindo_dependente = True
            frmDep.ShowDialog()
            If frmDep.xID_PESSOA > 0 Then AdicionaDependente(frmDep.xID_PESSOA)
            frmDep.Dispose()
        End If
        Me.pnlDEPENDENTES_ACAO.Visible = False
    End Sub

    Private Sub lnkREL_FICHA_INSCRICAO_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkREL_FICHA_INSCRICAO.LinkClicked
        If Not EnviaDados() Then Exit Sub

        Dim rel As Galnelia.Clube.Relatorios = New Galnelia.Clube.Relatorios(DLLSessao)
        ' Builds the registration-sheet data for this person. A resultado of 10 shows the
        ' file-error message and stops before any report object is created.
        Dim stDtRel As Galnelia.Clube.Relatorios.stuLISTAPESSOAS = rel.DtRelFichaInscricao(New Galnelia.Clube.Relatorios.stuREL_PESSOAS, xID_PESSOA)

        If stDtRel.resultado = 10 Then
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao abrir o arquivo. Certifique-se de que o mesmo seja um arquivo válido no formato RTF e não esteja sendo usado"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The layout is loaded from an embedded resource and fed the returned DataTable under the
        ' name datatable. Synchronize rebuilds the report dictionary from the registered data. The
        ' first data source is then given that name and alias, which requires at least one source
        ' to exist after Synchronize.
        Dim report As Stimulsoft.Report.StiReport = New Stimulsoft.Report.StiReport
        With report
            .Load(My.Resources.rel_ficha_inscricao)

            'Alimenta o dataset do relatório com o datatable
            .RegData("datatable", stDtRel.dt)
            .Dictionary.Synchronize()
            .Dictionary.DataSources(0).Name = "datatable"
            .Dictionary.DataSources(0).Alias = "datatable"
        End With

        'Exibição do relatório
        Galnelia.Comum.modPUBLICO.ConfiguraRelatorio(report, Nothing, DLLSessao.CaminhoApp, modPRINCIPAL.NomePrograma)
        report.Show(True)
    End Sub

    Private Sub cboCLASSIF_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCLASSIF.SelectedValueChanged
        Dim marcar As Boolean

        ' Any classification value other than 1 shows the links, and 1 hides them. When
        ' SelectedValue is Nothing, CInt gives 0, so the links show.
        marcar = CInt(Me.cboCLASSIF.SelectedValue) <> 1

        Me.lnkREL_FICHA_INSCRICAO.Visible = marcar
        Me.lnkCOBRANCA.Visible = marcar

        ' In dependant mode only the report and billing links follow the classification, so the
        ' hidden or disabled state set by the parent form is not overwritten.
        If Not Me.incluindo_dependente Then
            Me.lnkDEPENDENTES.Visible = marcar
            Me.lnkSERVICOS.Visible = marcar
            Me.lnkVER_CONTAS.Visible = marcar
            Me.lnkTURMAS.Visible = marcar
        End If
    End Sub

    Private Sub cboTURMA_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTURMA.SelectedIndexChanged

        ' Both labels reset to 0 first, so a cleared selection or an empty or DBNull result shows
        ' 0 instead of the previous class's figures.
        Me.lblTURMA_QTD_ATUAL.Text = "0"
        Me.lblTURMA_QTD_MAXIMA.Text = "0"

        If Me.cboTURMA.SelectedIndex = -1 Then Exit Sub

        Dim consulta = New Galnelia.Comum.Consultas(DLLSessao)
        ' The selected value is normalised through CInt into the string used by both queries.
        Dim idTurma As String = CInt(Me.cboTURMA.SelectedValue).ToString
        Dim dt As DataTable
        Dim dtMax As DataTable

        'QTD ATUAL
        dt = consulta.RetornaTabela("select count(pessoa_id) as c from pessoas_turmas, pessoas where pessoas_turmas.pessoa_id = pessoas.id " & _
                                    " AND estado <> " & Galnelia.Comum.stuPESSOAS.PessoaEstado.Suspensa & " AND turma_id = " & idTurma)
        Try
            If dt.Rows.Count > 0 AndAlso dt.Rows(0)("c") IsNot DBNull.Value Then
                Me.lblTURMA_QTD_ATUAL.Text = dt.Rows(0)("c").ToString
            End If
        Finally
            If Not dt Is Nothing Then dt.Dispose()
        End Try


        'QTD MAXIMA
        dtMax = consulta.RetornaTabela("select quantidade_max from turmas where id = " & idTurma)
        Try
            If dtMax.Rows.Count > 0 AndAlso dtMax.Rows(0)("quantidade_max") IsNot DBNull.Value Then
                Me.lblTURMA_QTD_MAXIMA.Text = dtMax.Rows(0)("quantidade_max").ToString
            End If
        Finally
            If Not dtMax Is Nothing Then dtMax.Dispose()
        End Try

    End Sub

    Private Sub lnkCONSUMO_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONSUMO.LinkClicked
        Me.pnlCONSUMO.BringToFront()
        Me.pnlCONSUMO.Visible = True
    End Sub

    Private Sub chkEXIGIR_SENHA_CONSUMO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEXIGIR_SENHA_CONSUMO.CheckedChanged
        If Me.chkEXIGIR_SENHA_CONSUMO.Checked Then
            ' Checking unlocks only the first password box. The repeat box unlocks on the first
            ' edit of the password, through txtSENHA_CONSUMO_TextChanged.
            Me.txtSENHA_CONSUMO.Enabled = True
        Else
            Me.txtSENHA_CONSUMO.Enabled = False
            Me.txtSENHA_CONSUMO.Text = ""
            ' This must follow the clearing of txtSENHA_CONSUMO, because that clear raises
            ' txtSENHA_CONSUMO_TextChanged, which re-enables this box.
            Me.txtREPETIR_SENHA_CONSUMO.Enabled = False
            Me.txtREPETIR_SENHA_CONSUMO.Text = ""
        End If
    End Sub

    Private Sub txtSENHA_CONSUMO_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSENHA_CONSUMO.TextChanged
        ' Any text change enables the repeat box, including clearing the password. The unchecked
        ' path of chkEXIGIR_SENHA_CONSUMO relies on disabling it again afterwards.
        Me.txtREPETIR_SENHA_CONSUMO.Enabled = True
    End Sub

    Private Sub cmdCC_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCC_FECHAR.Click
        Me.pnlCONSUMO.Visible = False
    End Sub

    Private Sub TestaLimitePessoas()

        Dim classif = New Galnelia.Comum.Classificacoes(DLLSessao)
        Dim sis = New Galnelia.Comum.RegistroSistema(DLLSessao)

        Dim limiteGeral, limiteVisitante As Integer

        ' The flag passed is whether the classification equals 1. When ConsultaLimitePessoas
        ' returns True, the warning form opens with Visitante set from that same comparison.
        If sis.ConsultaLimitePessoas(limiteGeral, limiteVisitante, CInt(Me.cboCLASSIF.SelectedValue) = 1) Then

            frmAVISO_LIMITE_PESSOAS_REGISTRO.Visitante = CInt(Me.cboCLASSIF.SelectedValue) = 1
            Abre_Form(frmAVISO_LIMITE_PESSOAS_REGISTRO)

        End If


    End Sub


    Private Sub mskNASCIMENTO_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskNASCIMENTO.TextChanged
        ' The age is recalculated on every text change of the mask, not only when the date is
        ' complete.
        CalculaIdade()
    End Sub

    Private Sub CalculaIdade()
        Dim idade As Integer
        ' An incomplete or invalid mask fails IsDate, so idade stays at its default of 0.
        If IsDate(Me.mskNASCIMENTO.Text) Then
            ' Implicit String-to-Date conversion, reached only after IsDate has accepted the text.
            Dim data As Date = Me.mskNASCIMENTO.Text

            idade = RetornaIdade(data)
        End If

        ' Any age that is not above zero gives an empty label, so a result of 0 shows nothing
        ' rather than "0 anos".
        If idade > 0 Then
            Me.lblIDADE.Text = idade & " " & DLLSessao.TraduzPalavra("anos")
        Else
            Me.lblIDADE.Text = ""
        End If

    End Sub

    Private Sub txtFOLHA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFOLHA.LostFocus
        ' Each time the box loses focus, its text is replaced with what TiraZerosEsquerda returns
        ' for it.
        Me.txtFOLHA.Text = TiraZerosEsquerda(Me.txtFOLHA.Text)
    End Sub

End Class
