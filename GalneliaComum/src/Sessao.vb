Imports System.IO
Imports Galnelia.DBA

''' <summary>
''' What one running program knows about itself: where it runs, its database, the logged-in user,
''' its language, and the settings kept in table configs (nome, valor).
''' </summary>
Public Class Sessao
    Public Property CaminhoApp As String = ""
    Public Property TipoSistema As TiposSistema
    Public Property NomeSistema As String = ""
    Public Property TituloAplicacao As String = ""
    Public Property TipoBancoDeDados As TiposBancoDeDados
    Public Property ConexaoBancoDeDados As String = ""
    Public Property ExecutandoViaRede As Boolean
    Public Property RodandoWeb As Boolean
    Public Property Idioma As Idiomas
    Public Property DadosUsuario As Usuarios.stuUSUARIOS

    ''' <summary>Portuguese text → text in Idioma, from the language file.</summary>
    Private ReadOnly mTraducoes As New Dictionary(Of String, String)

    ''' <summary>The value of a setting; "" when it is missing or NULL.</summary>
    Public Function LerConfig(ByVal Nome As String) As String
        Return If(Valor(Me, "select valor from configs where nome = @p0", Nome), "").ToString
    End Function

    Public Sub SalvarConfig(ByVal Nome As String, ByVal Valor As String)
        Dim bd As IDBConnection = Cria_Database(Me)
        bd.Inicia_Update("configs")
        bd.Insere_Campo("valor", Valor, TiposCampos.Texto)
        bd.Insere_Where("nome", Nome, TiposCampos.Texto)
        If bd.Atualiza() = 0 Then
            bd.Inicia_Insert("configs")
            bd.Insere_Campo("nome", Nome, TiposCampos.Texto)
            bd.Insere_Campo("valor", Valor, TiposCampos.Texto)
            bd.Atualiza()
        End If
    End Sub

    ''' <summary>The label configured under Chave, or Padrao when none is set.</summary>
    Public Function RetornaNomeCampo(ByVal Chave As String, ByVal Padrao As String) As String
        Dim valor As String = LerConfig(Chave)
        Return If(valor = "", Padrao, valor)
    End Function

#Region "Idioma"

    ''' <summary>
    ''' Reads idioma.txt from CaminhoApp when it exists: its first line names the language (a
    ''' name of Idiomas), each other line holds a Portuguese text, a tab and its translation.
    ''' Without the file the texts stay in Portuguese, as written.
    ''' </summary>
    Public Sub LerArquivoIdioma()
        mTraducoes.Clear()
        Dim arquivo As String = CaminhoApp & "idioma.txt"
        If Not File.Exists(arquivo) Then Return

        Dim linhas As String() = File.ReadAllLines(arquivo)
        If linhas.Length = 0 Then Return
        Idioma = CType([Enum].Parse(GetType(Idiomas), linhas(0).Trim, True), Idiomas)

        For i As Integer = 1 To linhas.Length - 1
            Dim partes As String() = linhas(i).Split(ControlChars.Tab)
            If partes.Length = 2 Then mTraducoes(partes(0)) = partes(1)
        Next
    End Sub

    ''' <summary>
    ''' The text in the session's language; a text with no translation comes back as it is. The
    ''' callers' two flags change nothing in the result.
    ''' </summary>
    Public Function TraduzPalavra(ByVal Texto As String, Optional ByVal Opcao1 As Boolean = False, Optional ByVal Opcao2 As Boolean = False) As String
        Dim traducao As String = Nothing
        If Texto IsNot Nothing AndAlso mTraducoes.TryGetValue(Texto, traducao) Then Return traducao
        Return Texto
    End Function

    ''' <summary>Translates the texts of a window, its controls, menus, grids and tool tips.</summary>
    Public Sub TraduzTela(ByVal Tela As Object, Optional ByVal Dica As ToolTip = Nothing, Optional ByVal Opcao1 As Boolean = False, Optional ByVal Opcao2 As Boolean = False)
        If mTraducoes.Count = 0 OrElse Not TypeOf Tela Is Control Then Return
        TraduzControle(CType(Tela, Control), Dica)
    End Sub

    Public Sub TraduzGrid(ByVal Grade As DataGridView, Optional ByVal Opcao As Boolean = False)
        For Each coluna As DataGridViewColumn In Grade.Columns
            coluna.HeaderText = TraduzPalavra(coluna.HeaderText)
        Next
    End Sub

    Private Sub TraduzControle(ByVal Controle As Control, ByVal Dica As ToolTip)
        Controle.Text = TraduzPalavra(Controle.Text)
        If Dica IsNot Nothing Then Dica.SetToolTip(Controle, TraduzPalavra(Dica.GetToolTip(Controle)))

        If TypeOf Controle Is ToolStrip Then
            For Each item As ToolStripItem In CType(Controle, ToolStrip).Items
                TraduzItem(item)
            Next
        ElseIf TypeOf Controle Is DataGridView Then
            TraduzGrid(CType(Controle, DataGridView))
        End If

        For Each filho As Control In Controle.Controls
            TraduzControle(filho, Dica)
        Next
    End Sub

    Private Sub TraduzItem(ByVal Item As ToolStripItem)
        Item.Text = TraduzPalavra(Item.Text)
        If TypeOf Item Is ToolStripDropDownItem Then
            For Each filho As ToolStripItem In CType(Item, ToolStripDropDownItem).DropDownItems
                TraduzItem(filho)
            Next
        End If
    End Sub

#End Region

#Region "Registro do sistema"

    ''' <summary>
    ''' A registration is a key issued and checked by the maker, which this program cannot reach;
    ''' none is accepted, so the system runs unregistered.
    ''' </summary>
    Public Function EhSistemaRegistrado() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Counts this start in registro_sistema_config.acessos while the system is unregistered; the
    ''' main windows read the count against the free period.
    ''' </summary>
    Public Sub TestaRegistroSistema()
        If EhSistemaRegistrado() Then Return

        Dim bd As IDBConnection = Cria_Database(Me)
        Using dt As DataTable = bd.RetornaTabela("select acessos from registro_sistema_config", 1)
            If dt.Rows.Count = 0 Then
                bd.Inicia_Insert("registro_sistema_config")
                bd.Insere_Campo("acessos", 1, TiposCampos.Inteiro)
            Else
                bd.Inicia_Update("registro_sistema_config")
                bd.Insere_Campo("acessos", If(IsDBNull(dt.Rows(0)(0)), 0, CInt(dt.Rows(0)(0))) + 1, TiposCampos.Inteiro)
            End If
        End Using
        bd.Atualiza()
    End Sub

#End Region

    Public Sub FazerLogout()
        RegistraLog(Me, DadosUsuario.ID, Usuarios.LOG_LOGOUT, "Logout " & NomeSistema)
        DadosUsuario = New Usuarios.stuUSUARIOS
    End Sub

    ''' <summary>Turns on the customer-specific behaviour named in the setting Config_Especial.</summary>
    Public Sub IniciaEspeciais()
        Dim especial As String = LerConfig("Config_Especial").Trim.ToUpper
        ESPECIAL_CYLANEX = (especial = "CYLANEX")
        ESPECIAL_RALVIRO = (especial = "RALVIRO")
        ESPECIAL_OBVALIA_ATLAS = (especial = "OBVALIA_ATLAS")
    End Sub

    ''' <summary>
    ''' Dumps the PostgreSQL database to Arquivo with pg_dump (custom format). Returns "" when it
    ''' worked, else the error.
    ''' </summary>
    Public Function ExecutaBackup(ByVal Arquivo As String) As String
        If TipoBancoDeDados <> TiposBancoDeDados.PostgreSQL Then Return "Backup disponível apenas para PostgreSQL"

        Try
            Dim cn As New Npgsql.NpgsqlConnectionStringBuilder(ConexaoBancoDeDados)
            Dim info As New ProcessStartInfo("pg_dump", "-F c -h """ & cn.Host & """ -p " & cn.Port & " -U """ & cn.Username & """ -f """ & Arquivo & """ """ & cn.Database & """") With {
                .UseShellExecute = False, .RedirectStandardError = True, .CreateNoWindow = True}
            info.EnvironmentVariables("PGPASSWORD") = cn.Password

            Using processo As Process = Process.Start(info)
                Dim erro As String = processo.StandardError.ReadToEnd()
                processo.WaitForExit()
                Return If(processo.ExitCode = 0, "", If(erro.Trim = "", "pg_dump: " & processo.ExitCode, erro.Trim))
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
End Class
