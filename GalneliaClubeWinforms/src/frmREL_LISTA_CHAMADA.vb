' Collects a date range, a classification and a class, then builds and shows a Stimulsoft
' attendance-list report. On load the two combos are filled from the database, each with a leading
' "Todas" row of id 0. The two date buttons share one month calendar, whose Tag records which date
' field the picked day goes back to. On OK the inputs are validated and the report data is fetched
' with both combo values and texts. The report then gets its subtitle, one date column per day,
' and its unused rows are removed before it is shown.
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Clube.Relatorios
Imports System.Text

Public Class frmREL_LISTA_CHAMADA

    ''' <summary>
    ''' Validates in a fixed order and stops at the first failure, focusing the offending field.
    ''' Equal start and end dates pass, since only a start later than the end is rejected.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        If Not IsDate(mskDATA_INI.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data inicial corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        If Not IsDate(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data final corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_FIM.Focus()
            Return False
        End If

        If Date.Parse(mskDATA_INI.Text) > Date.Parse(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not ConsisteDados() Then Exit Sub

        ' Called again after the report closes, so the form's controls are toggled around the
        ' whole report run.
        EnableDisableTodos(Me)
        Dim relatorio As New Clube.Relatorios(DLLSessao)
        Dim builder As New StringBuilder

        ' Both the selected id and the display text are passed, so the default "Todas" entry
        ' arrives as id 0 together with its translated text.
        Dim agendamentos = relatorio.DtRelListaChamada(cboCLASSIFICACAO.SelectedValue,
                                                  cboCLASSIFICACAO.Text,
                                                  cboTURMA.SelectedValue,
                                                  cboTURMA.Text)

        'Relatorio
        Using nRelatorio As New Stimulsoft.Report.StiReport

            nRelatorio.Load(My.Resources.rel_lista_chamada)
            nRelatorio.RegData("datatable", agendamentos.DT)
            nRelatorio.Dictionary.Synchronize()

            ' Builds the subtitle text, for example "Período: De 01/03/2024 até 05/03/2024", from
            ' the raw masked-box text.
            builder.Append(DLLSessao.TraduzPalavra("Período", False, False))
            builder.Append(": ")
            builder.Append(DLLSessao.TraduzPalavra("De", False, False))
            builder.Append(" ")
            builder.Append(mskDATA_INI.Text)
            builder.Append(" ")
            builder.Append(DLLSessao.TraduzPalavra("até", False, False))
            builder.Append(" ")
            builder.Append(mskDATA_FIM.Text)

            ' Any subtitle returned with the data is appended after a ". " only when it is
            ' non-empty.
            If agendamentos.Subtitulo.ToString <> "" Then
                builder.Append(". ")
                builder.Append(agendamentos.Subtitulo)
            End If

            nRelatorio.Dictionary.Variables("Subtitulo").Value = builder.ToString()
            nRelatorio.Dictionary.Variables("n_identifica").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToUpper

            ' Fills variables data1, data2 and so on with the first five characters of each day's
            ' default date string. For the range 01/03 to 03/03, data1 to data3 are set and
            ' dayCount ends at 4.
            Dim dataInicio = CDate(mskDATA_INI.Text)
            Dim dayCount = 1
            While dataInicio <= CDate(mskDATA_FIM.Text)

                ' Only 23 date variables can be filled. When a 24th day is reached, the user is
                ' warned and the loop exits before incrementing, leaving dayCount at 24.
                If dayCount < 24 Then
                    nRelatorio.Dictionary.Variables("data" & dayCount).Value = dataInicio.ToString.Substring(0, 5)
                    dataInicio = dataInicio.AddDays(1)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("O limite de dias do relatório foi excedido, portando, alguns dias foram omitidos", False, False), MsgBoxStyle.Exclamation)
                    Exit While
                End If

                dayCount += 1
            End While

            ' Because + binds tighter than &, the removed name is "linha" followed by dayCount+1.
            ' In the three-day example, dayCount runs from 4 to 24, so linha5 through linha25 are
            ' removed. When the range was capped, only linha25 is removed.
            While dayCount <= 24
                nRelatorio.Pages(0).Components.Remove(nRelatorio.Pages(0).Components("linha" & dayCount + 1))
                dayCount += 1
            End While

            ConfiguraRelatorio(nRelatorio, agendamentos.Logo, DLLSessao.CaminhoApp, NomePrograma, False)
            TraduzRelatorio(nRelatorio, DLLSessao)
            nRelatorio.Show(True)
        End Using

        EnableDisableTodos(Me)
    End Sub

    Private Sub frmREL_LISTA_CHAMADA_Load(sender As Object, e As EventArgs)
        AjustaTela()
        EncheCombos()
    End Sub

    Private Sub AjustaTela()
        Me.Location = New Point(30, 30)

        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub EncheCombos()

        Dim DT As DataTable, DR As DataRow
        Dim cConsultas As New Comum.Consultas(DLLSessao)

        Dim cUsuarios As New Comum.Usuarios(DLLSessao)

        ' The user's classification restriction, when present, is appended as an IN filter on id.
        ' When it is empty, all classifications are listed.
        Dim restricoes As String = cUsuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(restricoes) Then
            restricoes = " where id in " & restricoes
        End If

        DT = cConsultas.RetornaTabela("select id, descricao from classificacoes" & restricoes & " order by descricao")
        ' A synthetic "Todas" row with id 0 is inserted at position 0 and selected by default, so
        ' that no filter is the initial choice.
        DR = DT.NewRow
        DR("id") = 0
        DR("descricao") = DLLSessao.TraduzPalavra("Todas", False, False)
        DT.Rows.InsertAt(DR, 0)

        With cboCLASSIFICACAO
            .DataSource = DT
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        DT = cConsultas.RetornaTabela("select id, nome from turmas order by nome")
        DR = DT.NewRow
        DR("id") = 0
        DR("nome") = DLLSessao.TraduzPalavra("Todas", False, False)
        DT.Rows.InsertAt(DR, 0)

        With cboTURMA
            .DataSource = DT
            .DisplayMember = "nome"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

    End Sub

    Private Sub frmREL_LISTA_CHAMADA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnDATA_INI_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click
        mc.Location = New Point(200, 62)

        If IsDate(mskDATA_INI.Text) Then mc.SetDate(CDate(mskDATA_INI.Text))

        mc.BringToFront()
        ' The Tag tells mc_DateSelected which masked box receives the picked date, because both
        ' buttons share the same calendar.
        mc.Tag = "ini"
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(sender As Object, e As EventArgs) Handles btnDATA_FIM.Click
        mc.Location = New Point(200, 62)

        If IsDate(mskDATA_FIM.Text) Then mc.SetDate(CDate(mskDATA_FIM.Text))

        mc.BringToFront()
        mc.Tag = "fim"
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mc.DateSelected
        ' Writes the date in dd/MM/yyyy form and hides the calendar. A Tag that is neither "ini"
        ' nor "fim" only hides it.
        Select Case mc.Tag.ToString
            Case "ini"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select
        mc.Visible = False
    End Sub

    ''' <summary>
    ''' This is the handler wired to the form's Load event, and it performs the screen setup before
    ''' filling the combos.
    ''' </summary>
    Private Sub frmREL_LISTA_CHAMADA_Load_1(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustaTela()
        EncheCombos()
    End Sub

End Class
