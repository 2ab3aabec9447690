''' <summary>
''' Form that edits one custom report: its name here, its SQL through a subform and its layout
''' through EditarMrt, then saves it. InformarDados should run before the links or the save are
''' used, since it loads the record into _dadosRelatorio. The SQL subform, EditarMrt and Salvar all
''' work on that same object. Salvar turns each save result code into a translated warning. On
''' success it closes the form and refreshes the report list and the main menu.
''' </summary>
Public Class frmREL_PERSONALIZADOS_DADOS

    Dim _relatorios As New Galnelia.Comum.RelatoriosPersonalizados(DLLSessao)
    ''' <summary>
    ''' DadosSql is attached at construction, so the SQL subform has an object to fill even when no
    ''' record is loaded.
    ''' </summary>
    Dim _dadosRelatorio As New Comum.RelatoriosPersonalizados.DadosRelatorioPersonalizado() With
   {
      .DadosSql = New Comum.RelatoriosPersonalizados.DadosSql(DLLSessao)
   }

    Public Sub InformarDados(id As Integer)
        ' When Localizar returns False, the name box and subtitle keep their designer defaults and
        ' the save runs on an unloaded record.
        If _relatorios.Localizar(id, _dadosRelatorio) Then
            txtNOME.Text = _dadosRelatorio.Nome

            lblSUBTITULO.Text = DLLSessao.TraduzPalavra("Editar", False, False)
        End If

        Dim restricoes As New Galnelia.Comum.RestricoesCadastros(DLLSessao)

        ' The Alterar restriction is checked whether or not a record was found. If a restriction
        ' exists for the current user, the conclude button is disabled and saving is impossible.
        btnCONCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                                                                       Comum.RestricoesCadastros.TiposTelasCadastro.RelatoriosPersonalizados,
                                                                       Comum.RestricoesCadastros.TiposAcao.Alterar)
    End Sub

    Private Sub frmREL_PERSONALIZADOS_DADOS_Load(sender As Object, e As EventArgs) Handles Me.Load
        AjustarTela()
    End Sub

    Private Sub lnkEDITAR_SQL_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEDITAR_SQL.LinkClicked
        Abre_Form(My.Forms.frmREL_PERSONALIZADOS_DADOS_SQL)
        ' The same instance is passed, so changes made in the SQL form are in the object Salvar
        ' later persists.
        My.Forms.frmREL_PERSONALIZADOS_DADOS_SQL.InformarDados(_dadosRelatorio)
    End Sub

    Private Sub lnkEDITAR_MRT_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEDITAR_MRT.LinkClicked
        ' EditarMrt signals success with a null or empty string; any other text is shown as the
        ' warning.
        Dim erro = _relatorios.EditarMrt(_dadosRelatorio)

        If Not String.IsNullOrEmpty(erro) Then
            MsgBox(erro, MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click
        Salvar()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub AjustarTela()
        Me.Location = New System.Drawing.Point(30, 40)

        DLLSessao.TraduzTela(Me, Nothing, False, False)
    End Sub

    Private Sub Salvar()
        ' The text box is copied into the record before Salvar, so validation checks the name
        ' currently typed.
        _dadosRelatorio.Nome = txtNOME.Text

        ' Name results 1 to 3 return focus to the name box. SQL and layout results 4 and 5 set no
        ' focus, since those are edited through the links.
        Select Case _relatorios.Salvar(_dadosRelatorio)
            Case Comum.RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._1_PREENCHA_NOME
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Nome", False, False) &
                       "' " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)

                txtNOME.Focus()
            Case Comum.RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._2_NOME_INVALIDO
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Nome", False, False) &
                       "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(),
                       MsgBoxStyle.Exclamation)

                txtNOME.Focus()
            Case Comum.RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._3_NOME_EXISTENTE
                MsgBox(DLLSessao.TraduzPalavra("Já existe um", False, False) & " " & DLLSessao.TraduzPalavra("relatório", False, False).ToLower() &
                       " " & DLLSessao.TraduzPalavra("cadastrado com este nome", False, False), MsgBoxStyle.Exclamation)

                txtNOME.Focus()
            Case Comum.RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._4_PREENCHA_SQL
                MsgBox(DLLSessao.TraduzPalavra("Preencha o", False, False) & " " & DLLSessao.TraduzPalavra("Comando SQL", False, False) &
                       " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
            Case Comum.RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._5_PREENCHA_LAYOUT
                MsgBox(DLLSessao.TraduzPalavra("Configure o", False, False) & " " & DLLSessao.TraduzPalavra("Layout do relatório", False, False) &
                       " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
            Case Comum.RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._6_REGISTRO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
            Case Comum.RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado._0_OK
                Me.Close()
                ' The list grid and menus refresh only after a successful save, so the saved
                ' report appears there.
                My.Forms.frmREL_PERSONALIZADOS.AtualizarGrade()
                My.Forms.frmPRINCIPAL.AjustarMenusRelatoriosPersonalizados()
        End Select

    End Sub
End Class
