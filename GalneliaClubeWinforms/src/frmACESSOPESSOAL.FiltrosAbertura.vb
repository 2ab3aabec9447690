' Collects the access report's filter settings from the form's controls into a stuFiltroRelatorio,
' including a comma-separated list of the checked equipment values. Other helpers show a layout
' example, add people rows to dtPESSOAS and run the form's setup. On load, Ajusta_tela,
' Enche_combos and Lista_pessoas are called in that order.
Imports System.Text
Imports Galnelia.Comum

Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

    Private Function RetornaFiltrosRelatorio() As stuFiltroRelatorio
        Dim Filtros As New stuFiltroRelatorio
        ' CDate throws if the masked text is not a valid date, so incomplete date fields make this
        ' method fail.
        Filtros.DataInicio = CDate(mskDATA_INI.Text)
        Filtros.DataFim = CDate(mskDATA_FIM.Text)
        Filtros.HoraInicio = mskHORA_INI.Text
        Filtros.HoraFim = mskHORA_FIM.Text
        Filtros.PrimeiraEUltima = chkPRIMEIRO_ULTIMO.Checked
        Filtros.DiasEmBranco = chkINCLUIR_DIAS_EM_BRANCO.Checked

        Filtros.TipoAcesso = cboTIPO.SelectedIndex
        Filtros.SentidoAcesso = cboSENTIDO.SelectedIndex

        Filtros.EmpresaID = CType(cboEMPRESA.SelectedValue, Integer)
        Filtros.ClassificacaoID = CType(cboCLASSIF.SelectedValue, Integer)
        Filtros.FuncaoID = CType(cboFUNCAO.SelectedValue, Integer)
        Filtros.Periferico = CType(cboPERIFERICO.SelectedValue, TiposPerifericos)

        ' Index 0 is skipped, so an unselected filter leaves its ID at the structure's default
        ' value.
        If cboFILTRO1.SelectedIndex > 0 Then Filtros.Filtro1ID = CInt(cboFILTRO1.SelectedValue)
        If cboFILTRO2.SelectedIndex > 0 Then Filtros.Filtro2ID = CInt(cboFILTRO2.SelectedValue)
        If cboFILTRO3.SelectedIndex > 0 Then Filtros.Filtro3ID = CInt(cboFILTRO3.SelectedValue)
        If cboFILTRO4.SelectedIndex > 0 Then Filtros.Filtro4ID = CInt(cboFILTRO4.SelectedValue)
        If cboFILTRO5.SelectedIndex > 0 Then Filtros.Filtro5ID = CInt(cboFILTRO5.SelectedValue)

        Filtros.PessoasIDAdManual = MontarListaPessoasAdManual()

        Dim SQLEquipamentos As New System.Text.StringBuilder()
        For i As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
            If lstEQUIPAMENTOS.GetItemChecked(i) = True Then
                ' Selecting each checked item is how its SelectedValue is read, so the list's
                ' selection ends on the last checked item.
                lstEQUIPAMENTOS.SelectedIndex = i
                SQLEquipamentos.Append(lstEQUIPAMENTOS.SelectedValue)
                SQLEquipamentos.Append(", ")
            End If
        Next

        If SQLEquipamentos.Length <> 0 Then
            ' Drops the trailing separator: checked values 3 and 7 give "3, 7, " and then "3, 7".
            ' With nothing checked the string stays empty.
            SQLEquipamentos.Remove(SQLEquipamentos.Length - 2, 2)
        End If

        Filtros.EquipamentosSQL_IN = SQLEquipamentos.ToString()

        Return Filtros
    End Function

    Private Sub AtualizaExemploLayout()

        Dim objLayout As New Galnelia.Comum.LayoutAcessoPessoal(DLLSessao)

        txtEXEMPLO_LAYOUT.Text = objLayout.ExemploLayout()

    End Sub

    Private Sub IncluiPessoa(Nome As String, ID As Integer, AdicionadoManualmente As Boolean)
        ' The values must follow dtPESSOAS column order: ID, name, then the manual-add flag.
        dtPESSOAS.Rows.Add(New Object() {ID, Nome, AdicionadoManualmente})
    End Sub

    Private Sub frmACESSOPESSOAL_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        mskDATA_INI.Focus()
    End Sub

    Private Sub frmACESSOPESSOAL_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Ajusta_tela()
        Enche_combos()
        Lista_pessoas()

    End Sub

End Class
