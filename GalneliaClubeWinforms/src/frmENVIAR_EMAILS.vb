''' <summary>
''' Lets the user gather a list of people, write a plain-text or HTML message, and email it to
''' everyone on the list who has an address. People come from frmBUSCA_PESSOAS_EMAIL filters, are
''' queried from the pessoas table, and are kept in _datatableGrid, whose sorted DefaultView feeds
''' dgvGRADE. On send, ConsistirDados validates the form and BuscaEmailPessoas fetches addresses for
''' the grid ids. PrepararListaDestinatarios then splits those rows into recipients and names
''' without email, and EnviarEmail sends on a worker thread while the UI keeps pumping messages. The
''' HTML body lives in a WebBrowser that accepts navigations only right after code raises
''' _modificarTxtMensagemHtml.
''' </summary>
Public Class frmENVIAR_EMAILS
    Private _cancelar As Boolean
    ''' <summary>
    ''' Names of people lacking an email address, rebuilt on every send by
    ''' PrepararListaDestinatarios and shown by ExibirMensagemPessoasSemEmail; it holds at most ten
    ''' names plus one trailing marker entry.
    ''' </summary>
    Private _listaPessoasSemEmail As New List(Of String)
    ''' <summary>
    ''' Holds the chosen people (id, nome); AjustarTela creates the columns and the primary key on
    ''' id, which Rows.Find in btnREMOVER_Click relies on.
    ''' </summary>
    Private _datatableGrid As New DataTable
    ''' <summary>
    ''' Raised by the KeyDown handler when a keyboard paste shortcut is pressed and consumed by the
    ''' next TextChanged.
    ''' </summary>
    Private _deveLimparFormatacao As Boolean = False

    ''' <summary>
    ''' One-shot permission for the next Navigating of txtMENSAGEMHTML; the Navigating handler
    ''' always resets it to False.
    ''' </summary>
    Private _modificarTxtMensagemHtml As Boolean

    ''' <summary>
    ''' AjustarTela builds the grid table and binding first; EncherCombos then selects index 0,
    ''' which fires cboTIPO_SelectedIndexChanged and starts the form in free-text mode.
    ''' </summary>
    Private Sub frmENVIAR_EMAILS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustarTela()
        EncherCombos()
    End Sub

    Private Sub btnADICIONAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADICIONAR.Click
        Using frm As New frmBUSCA_PESSOAS_EMAIL()
            frm.ShowDialog()
            ' The dialog's filters are read however it was closed; rows are added only when it
            ' returns a person filter or at least one service.
            If frm.FiltroPessoas.ToString <> "" OrElse frm.FiltroServicos.Count > 0 Then
                AdicionarPessoa(frm.FiltroPessoas.ToString, frm.FiltroServicos)
            End If
        End Using
    End Sub

    Private Sub btnABRIR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnABRIR.Click
        Using openFile As New OpenFileDialog()
            openFile.Filter = DLLSessao.TraduzPalavra("Arquivos Html") & "|*.html; *.htm|" & DLLSessao.TraduzPalavra("Todos os arquivos") & "|*.*"

            If openFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                ' The limit is 5 * 1024 * 1024 = 5,242,880 bytes; a file of exactly that size
                ' passes, because VerificarTamanhoArquivo rejects only strictly larger files.
                If Not VerificarTamanhoArquivo(openFile.FileName, 5 * 1024 * 1024) Then
                    MsgBox(DLLSessao.TraduzPalavra("O tamanho do arquivo ultrapassou o limite permitido pelo sistema (5MB). Selecione um arquivo menor."), MsgBoxStyle.Exclamation)
                Else
                    AbrirHtml(openFile.FileName)
                End If
            End If
        End Using
    End Sub

    Private Sub btnREMOVER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREMOVER.Click
        For Each rowPessoa As DataGridViewRow In dgvGRADE.SelectedRows
            If rowPessoa.Selected Then
                ' The grid is bound to the sorted DefaultView, so grid positions don't match table
                ' positions; the row is located by its hidden id through the primary key instead.
                _datatableGrid.Rows.Remove(_datatableGrid.Rows.Find(rowPessoa.Cells("id").Value))
            End If
        Next
    End Sub

    Private Sub txtMENSAGEM_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMENSAGEM.KeyDown
        ' Ctrl+V and Shift+Insert arm the flag and any other key clears it, so only a keyboard
        ' paste leads to LimparFormatacao on the following TextChanged.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            _deveLimparFormatacao = True
        ElseIf e.Modifiers = Keys.Shift And e.KeyCode = Keys.Insert Then
            _deveLimparFormatacao = True
        Else
            _deveLimparFormatacao = False
        End If
    End Sub

    Private Sub txtMENSAGEM_TextChanged(sender As Object, e As EventArgs) Handles txtMENSAGEM.TextChanged
        If _deveLimparFormatacao Then
            LimparFormatacao()
        End If
    End Sub

    Private Sub cboTIPO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTIPO.SelectedIndexChanged
        ' Index 1 is the "Arquivo Html" entry added second in EncherCombos; HTML mode enables file
        ' opening and swaps the visible editor.
        If cboTIPO.SelectedIndex = 1 Then
            txtMENSAGEM.Clear()
            btnABRIR.Enabled = True
            txtMENSAGEM.Visible = False
            txtMENSAGEMHTML.Visible = True
        Else
            ' Raised before DocumentText is assigned so the Navigating that the assignment
            ' triggers isn't cancelled.
            _modificarTxtMensagemHtml = True
            txtMENSAGEMHTML.DocumentText = ""
            btnABRIR.Enabled = False
            txtMENSAGEM.Visible = True
            txtMENSAGEMHTML.Visible = False
        End If
    End Sub

    Private Sub txtMENSAGEMHTML_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles txtMENSAGEMHTML.Navigating
        'Isso é necessário pois alteramos o conteúdo do txtMENSAGEMHTML diretamente do código (documentText), ao
        'navegarmos pelo webbrowser e apertá-lo para enviar email, isso faz com que essa propriedade seja alterada
        'e quando isso ocorre passamos a considerar o que está no textbox como sendo a mensagem a enviar.
        'Então primeiro preenchemos a propriedade txtMENSAGEMHTML.DocumentText com valor desejado (código) e depois
        'o Navigating é disparado caso o mesmo esteja sendo atribuído pelo programador (modificarTxtMensagemHtml = True)
        'e nesse caso atribuimos false para variavel que indica que podemos prosseguir e não cancelar a alteração.
        'No caso de ser a alteração escrita direto no webbrowser não permitimos que o valor seja alterado (modificarTxtMensagemHtml = False)
        'e o navigating é cancelado.
        If Not _modificarTxtMensagemHtml Then
            e.Cancel = True
        End If
        _modificarTxtMensagemHtml = False
    End Sub

    Private Sub lnkENVIAR_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkENVIAR.LinkClicked

        Dim datatableEmailPessoas As DataTable
        Dim listaDeDestinatarios As List(Of String)

        'Validações
        If Not ConsistirDados() Then
            Return
        End If

        'Busca dados
        datatableEmailPessoas = BuscaEmailPessoas()

        'Prepara a mensagem de destinatários e de quem não recebeu o email
        listaDeDestinatarios = PrepararListaDestinatarios(datatableEmailPessoas)

        'Exibe a mensagem para o usuário, da lista de pessoas sem email
        If _listaPessoasSemEmail.Count >= 1 Then
            ' People without email are reported before the recipient check, so if nobody has an
            ' address the user sees the list and the send then stops silently.
            ExibirMensagemPessoasSemEmail()
        End If

        If listaDeDestinatarios.Count < 1 Then
            Return
        End If

        'Exibe a interface que indica que está enviando o email
        pnlPROCESSANDO.Visible = True

        'Desabilita os botoes
        HabilitarBotoes(False)

        'Envio email
        Dim foiEnviado As Boolean = EnviarEmail(listaDeDestinatarios)

        ' foiEnviado is False only when Comum.Emails.Enviar threw inside the worker thread.
        If foiEnviado Then
            MsgBox(DLLSessao.TraduzPalavra("Email enviado com sucesso"), MsgBoxStyle.Information)
        Else
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao enviar o email. Verifique as configurações de email e a conexão do computador com a rede"), MsgBoxStyle.Critical)
        End If

        'Esconder interface de espera
        pnlPROCESSANDO.Visible = False

        'Habilitar os botoes
        HabilitarBotoes(True)
    End Sub

    ''' <summary>
    ''' Called with False before EnviarEmail and True after it, so clicks processed by its DoEvents
    ''' loop can't start a second send, close the form or change the recipients.
    ''' </summary>
    Private Sub HabilitarBotoes(ByVal habilitar As Boolean)
        btnFECHAR.Enabled = habilitar
        lnkENVIAR.Enabled = habilitar
        btnADICIONAR.Enabled = habilitar
        btnREMOVER.Enabled = habilitar
    End Sub

    Private Sub LimparFormatacao()
        ' The caret position is saved first because Clear and the Text reassignment move it;
        ' writing back the control's own plain string keeps only the characters.
        Dim posicao As Integer = txtMENSAGEM.SelectionStart
        Dim textoAtual As String = txtMENSAGEM.Text
        txtMENSAGEM.Clear()
        txtMENSAGEM.Text = textoAtual
        txtMENSAGEM.Select(posicao, 0)
        _deveLimparFormatacao = False
    End Sub

    Private Function ConsistirDados() As Boolean
        ' Checks run in order (recipients, subject, body), and the first failure shows its message
        ' and returns False.
        If _datatableGrid.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Não foi possível enviar o email pois não há pessoas selecionadas"), MsgBoxStyle.Exclamation)
            Return False
        End If
        If String.IsNullOrEmpty(txtASSUNTO.Text.Trim) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo Assunto corretamente"), MsgBoxStyle.Exclamation)
            txtASSUNTO.Focus()
            Return False
        End If

        If cboTIPO.SelectedIndex = 1 Then
            ' In HTML mode the body is the browser's DocumentText, which only AbrirHtml fills.
            If String.IsNullOrEmpty(txtMENSAGEMHTML.DocumentText.Trim) Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione o arquivo html corretamente"), MsgBoxStyle.Exclamation)
                Return False
            End If
        Else
            If String.IsNullOrEmpty(txtMENSAGEM.Text.Trim) Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo Mensagem corretamente"), MsgBoxStyle.Exclamation)
                txtMENSAGEM.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub ExibirMensagemPessoasSemEmail()
        Dim mensagemPessoasSemEmail As New System.Text.StringBuilder
        mensagemPessoasSemEmail.Append(DLLSessao.TraduzPalavra("As seguintes pessoas não têm endereço de email cadastrado e portanto, não receberão o email:"))
        ' The list is already capped by PrepararListaDestinatarios; each entry goes on its own
        ' line below the header.
        For i As Integer = 0 To _listaPessoasSemEmail.Count - 1
            mensagemPessoasSemEmail.Append(vbNewLine)
            mensagemPessoasSemEmail.Append(_listaPessoasSemEmail(i).ToString)
        Next
        MsgBox(mensagemPessoasSemEmail.ToString, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub AdicionarPessoa(ByVal filtroPessoas As String, ByVal filtroServicos As List(Of Integer))
        Dim consultas As New Comum.Consultas(DLLSessao)
        Dim sql As New System.Text.StringBuilder
        sql.Append("select pessoas.id, pessoas.nome from pessoas ")
        If filtroServicos.Count > 0 Then
            ' The grouped subquery yields each pessoa_id once, so a person holding several chosen
            ' services joins a single time; services 3 and 7 give "in (3, 7)".
            sql.Append("inner join (select ps.pessoa_id from pessoas_servicos ps where ps.servico_id in (")
            For i As Integer = 0 To filtroServicos.Count - 1
                If i > 0 Then
                    sql.Append(", ")
                End If
                sql.Append(filtroServicos(i))
            Next
            sql.Append(") group by pessoa_id) ps on ps.pessoa_id = pessoas.id ")
        End If

        ' The dialog's filter text is inserted verbatim as the whole WHERE condition.
        If Not String.IsNullOrEmpty(filtroPessoas) Then
            sql.Append("where ")
            sql.Append(filtroPessoas)
        End If

        sql.Append(" order by pessoas.nome")

        Dim table As DataTable = consultas.RetornaTabela(sql.ToString, 0)

        Using table
            For i As Integer = 0 To table.Rows.Count - 1
                ' RowFilter serves as an existence test: a person already in the grid is skipped,
                ' which avoids the duplicate-key error the id primary key would raise on Rows.Add.
                _datatableGrid.DefaultView.RowFilter = "id = " & table.Rows(i)("id").ToString
                If _datatableGrid.DefaultView.Count = 0 Then
                    _datatableGrid.Rows.Add(table.Rows(i)("id"), table.Rows(i)("nome"))
                End If
            Next
        End Using

        ' The grid is bound to this same view, so the filter must be cleared or the grid would
        ' show only the last id tested.
        _datatableGrid.DefaultView.RowFilter = ""

    End Sub

    Private Sub AbrirHtml(ByVal caminhoArquivo As String)
        Try
            'Para permitir mudar o txtMENSAGEMHTML =>
            'Explicação no método "txtMENSAGEMHTML_Navigating"
            Using Streamfiles As New IO.StreamReader(caminhoArquivo)
                ' The flag is raised only after the StreamReader opened the file, so a failed open
                ' leaves it unchanged and the next browser navigation is still blocked.
                _modificarTxtMensagemHtml = True
                txtMENSAGEMHTML.DocumentText = Streamfiles.ReadToEnd
                txtMENSAGEMHTML.Visible = True
            End Using
        Catch ex As Exception
            'Documentação Exception HRESULT: http://msdn.microsoft.com/en-us/library/windows/desktop/ms679360(v=vs.85).aspx
            'Se o erro for 0x80070020, o arquivo está aberto em algum programa. 0x80070020 = -2147024864 (Decimal)
            If System.Runtime.InteropServices.Marshal.GetHRForException(ex) = &H80070020 Then
                MsgBox(DLLSessao.TraduzPalavra("O arquivo .html encontra-se aberto, é necessário fechá-lo antes de prosseguir."), MsgBoxStyle.Critical)
                GravaErro(ex)
                Exit Sub
            End If

            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao abrir o arquivo. Certifique-se de que o mesmo seja um arquivo válido no formato Html."), MsgBoxStyle.Critical)
            GravaErro(ex)
        End Try
    End Sub

    Private Function VerificarTamanhoArquivo(ByVal caminhoArquivo As String, ByVal tamanhoMaximo As Long) As Boolean
        Dim objInfoFile As New IO.FileInfo(caminhoArquivo)

        If objInfoFile.Length > tamanhoMaximo Then
            Return False
        End If

        Return True
    End Function

    Private Sub AjustarTela()
        Me.Top = 10
        Me.Left = 10

        CentralizaObjeto(pnlPROCESSANDO, Me)

        DLLSessao.TraduzTela(Me)

        With _datatableGrid
            .Columns.Add("id", GetType(Int32))
            .Columns.Add("nome", GetType(String))
        End With

        With _datatableGrid
            ' The key makes Rows.Find work and makes Rows.Add throw on a repeated id, which
            ' AdicionarPessoa prevents with its filter check.
            .PrimaryKey = New DataColumn() {_datatableGrid.Columns("id")}
        End With

        ' Sorting the view by nome keeps the grid alphabetical whatever order people are added in.
        _datatableGrid.DefaultView.Sort = "nome"

        dgvGRADE.DataSource = _datatableGrid.DefaultView
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("nome").Width = 280
        dgvGRADE.Columns("nome").HeaderText = "Nome"
        DLLSessao.TraduzGrid(dgvGRADE)
    End Sub

    Private Sub EncherCombos()
        cboTIPO.Items.Add(DLLSessao.TraduzPalavra("Texto Livre"))
        cboTIPO.Items.Add(DLLSessao.TraduzPalavra("Arquivo Html"))

        ' Setting the index fires cboTIPO_SelectedIndexChanged, which applies the free-text
        ' layout.
        cboTIPO.SelectedIndex = 0
    End Sub

    Private Function BuscaEmailPessoas() As DataTable
        Dim consulta As New Comum.Consultas(DLLSessao)
        Dim sql As New System.Text.StringBuilder
        ' ConsistirDados guarantees at least one grid row, so the IN list is never empty; ids 4
        ' and 9 give "where pessoas.id in (4, 9)".
        sql.Append("select pessoas.id, pessoas.email, pessoas.nome from pessoas where pessoas.id in (")
        For i As Integer = 0 To _datatableGrid.Rows.Count - 1
            If i > 0 Then
                sql.Append(", ")
            End If
            sql.Append(_datatableGrid.Rows(i)("id"))
        Next
        sql.Append(")")

        Return consulta.RetornaTabela(sql.ToString, 0)
    End Function

    Private Function PrepararListaDestinatarios(ByVal datatableEmailPessoas As DataTable) As List(Of String)
        Dim listaEmails As New List(Of String)
        Dim contadorPessoasSemEmail As Integer = 0

        _listaPessoasSemEmail.Clear()

        For Each itemEmail As DataRow In datatableEmailPessoas.Rows

            'Verifica quais as pessoas que não tem endereço de email
            If itemEmail("email") Is DBNull.Value Then
                ' The first ten people without email are named, the eleventh adds the "Entre
                ' outros." marker, and later ones are only counted; with 13 such people the list
                ' holds 10 names plus the marker. Only DBNull counts as missing.
                If contadorPessoasSemEmail < 10 Then
                    _listaPessoasSemEmail.Add(itemEmail("nome").ToString)
                ElseIf contadorPessoasSemEmail = 10 Then
                    _listaPessoasSemEmail.Add(DLLSessao.TraduzPalavra("Entre outros."))
                End If
                contadorPessoasSemEmail += 1
            Else
                listaEmails.Add(itemEmail("email").ToString)
            End If

        Next

        Return listaEmails
    End Function

    Private Function EnviarEmail(ByVal listaDeDestinatarios As List(Of String)) As Boolean
        Dim emailFoiEnviado As Boolean

        Dim sender As New Comum.Emails(DLLSessao)
        Dim assunto As String = txtASSUNTO.Text
        Dim emInHtml As Boolean
        Dim mensagem As String

        emailFoiEnviado = True
        ' Subject, body and mode are read from the controls here on the UI thread, so the worker
        ' thread only uses these captured locals.
        emInHtml = If(cboTIPO.SelectedIndex = 1, True, False)

        If emInHtml Then
            mensagem = txtMENSAGEMHTML.DocumentText
        Else
            mensagem = txtMENSAGEM.Text
        End If

        ' The lambda shares emailFoiEnviado with this method; it starts as True and becomes False
        ' only if Enviar throws, and it is read only after the thread has ended.
        Dim funcao As New Threading.ThreadStart(Sub()
                                                    Try
                                                        sender.Enviar(listaDeDestinatarios, assunto, mensagem, Nothing, emInHtml)
                                                    Catch ex As Exception
                                                        emailFoiEnviado = False
                                                    End Try
                                                End Sub)

        Dim thread As New Threading.Thread(funcao)
        thread.Start()

        ' Polling with Sleep(100) and DoEvents keeps the form repainting and pnlPROCESSANDO
        ' visible during the send, and the method returns only once the thread has finished.
        Do While thread.IsAlive
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        Loop

        Return emailFoiEnviado

    End Function

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
