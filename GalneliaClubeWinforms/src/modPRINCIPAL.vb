' Holds startup, shutdown and helper routines for the WinForms client, all sharing one global
' session object. Inicia_APP must run first: it creates the session, picks the system type from
' the command line, loads the language file, configures the database connection from the
' connection file, checks registration and sets the title. Every other routine reads that session
' for paths, translation or database type. Finaliza_APP logs out any user and exits. The rest are
' lookups in combos, tables and grids, form opening, error logging and input filtering.
Imports System.IO
Imports System.Text
Imports Galnelia.Comum.Usuarios

Module modPRINCIPAL
    ''' <summary>
    ''' Reassigned by Inicia_APP, either to the translated short name or to a custom title from
    ''' configuration.
    ''' </summary>
    Public NomePrograma As String = "Galnelia Clube.Net"
    Public Const NomeCurtoPrograma As String = "Clube.Net"
    ''' <summary>
    ''' Nothing until Inicia_APP runs and again after Finaliza_APP, so routines that use it fail
    ''' outside that window.
    ''' </summary>
    Public DLLSessao As Comum.Sessao

    Public Sub Finaliza_APP()
        ' An ID of zero means nobody is logged in, so logout is skipped.
        If DLLSessao.DadosUsuario.ID <> 0 Then
            DLLSessao.FazerLogout()
        End If

        DLLSessao = Nothing
        GC.Collect()

        Application.Exit()
    End Sub

    Public Sub Inicia_APP()
        DLLSessao = New Comum.Sessao
        DLLSessao.TipoSistema = Comum.TiposSistema.CLUBE

        For Each argumento As String In My.Application.CommandLineArgs
            ' The match ignores case, so "-CON" and "-consumo" both select consumption mode, and
            ' no later argument switches it back.
            If argumento.ToLower.StartsWith("-con") Then
                DLLSessao.TipoSistema = Comum.TiposSistema.CONSUMO
            End If
        Next argumento

        ' The trailing backslash lets file names be appended directly, as the later checks do.
        DLLSessao.CaminhoApp = My.Application.Info.DirectoryPath & "\"

        ' The language file has to be loaded before TraduzPalavra is used just below.
        DLLSessao.LerArquivoIdioma()

        NomePrograma = "Galnelia " & DLLSessao.TraduzPalavra(NomeCurtoPrograma, False, False)

        If DLLSessao.TipoSistema <> Comum.TiposSistema.ACADEMIA Then
            ' About 1.5 s of pumped messages lets the splash paint before the slower steps that
            ' follow.
            frmSPLASH.Show()

            For i = 1 To 3
                Application.DoEvents()
                Threading.Thread.Sleep(500)
            Next i
        End If

        If DLLSessao.TipoSistema = Comum.TiposSistema.CLUBE Then
            DLLSessao.NomeSistema = "Sistema Principal"
        ElseIf DLLSessao.TipoSistema = Comum.TiposSistema.CONSUMO Then
            DLLSessao.NomeSistema = "Módulo Consumo"
        End If

        ' Without the connection file nothing can continue, so the splash closes, the configurator
        ' starts and this process ends.
        If File.Exists(DLLSessao.CaminhoApp & "conexao_db.ini") = False Then
            frmSPLASH.DoClose()

            MsgBox("A conexão com o banco de dados ainda não foi configurada. O sistema irá abrir o configurador de banco de dados agora.", MsgBoxStyle.Critical)
            Process.Start(DLLSessao.CaminhoApp & "ConfiguradorBancoDeDados.exe")
            End
        End If

        'CARREGA CONFIGURACOES DO BANCO DE DADOS
        Dim arquivo As New Comum.ConexaoBancoDeDados(DLLSessao)
        Dim stu As Comum.ConexaoBancoDeDados.stuCONFIG_BANCO = arquivo.CarregaArquivo(DLLSessao.CaminhoApp & "conexao_db.ini")
        DLLSessao.TipoBancoDeDados = stu.TipoBancoDados
        DLLSessao.ConexaoBancoDeDados = arquivo.RetornaStringConexao(stu, False)

        ' A path starting with two backslashes is a UNC path, so the program is running from a
        ' network share.
        If DLLSessao.CaminhoApp.StartsWith("\\") Then
            DLLSessao.ExecutandoViaRede = True
        End If

        If DLLSessao.ExecutandoViaRede And DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLServerCompact Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível executar o sistema através de um computador remoto utilizando SQL Server Compact Edition", False, False), MsgBoxStyle.Exclamation)
            End
        End If

        If File.Exists(DLLSessao.CaminhoApp & "Stimulsoft.Localization.xml") Then
            Stimulsoft.Report.StiConfig.LoadLocalization(DLLSessao.CaminhoApp & "Stimulsoft.Localization.xml")
        End If

        'VERIFICA SE O SISTEMA ESTA REGISTRADO
        DLLSessao.TestaRegistroSistema()

        DLLSessao.TituloAplicacao = DLLSessao.LerConfig("tipo")
        ' An empty "tipo" value, or one equal to the short name ignoring case, keeps the
        ' translated default title; any other value becomes both the title and the program name.
        If DLLSessao.TituloAplicacao.ToUpper = NomeCurtoPrograma.ToUpper Or String.IsNullOrEmpty(DLLSessao.TituloAplicacao) Then
            DLLSessao.TituloAplicacao = DLLSessao.TraduzPalavra(NomeCurtoPrograma, False, False)
        Else
            NomePrograma = DLLSessao.TituloAplicacao
        End If

        DLLSessao.IniciaEspeciais()
    End Sub

    ''' <summary>
    ''' Each entry holds a separator, a timestamp, the message, the inner exception or a blank line,
    ''' the source and the stack trace, appended to Log-Erros.txt in the startup folder.
    ''' </summary>
    Public Sub GravaErro(ByVal e As Exception)
        Dim log As New StringBuilder

        log.AppendLine(StrDup(30, "-"))
        log.AppendLine(Now.ToString)
        log.AppendLine(e.Message)

        If IsNothing(e.InnerException) Then
            log.AppendLine("")
        Else
            log.AppendLine(e.InnerException.ToString())
        End If

        log.AppendLine(e.Source)
        log.AppendLine(e.StackTrace)

        ' Up to 10 attempts 500 ms apart (about 5 s) cover a locked file; if all fail, the entry
        ' is silently dropped.
        For i = 1 To 10
            Try
                Dim str As New StreamWriter(Application.StartupPath & "\Log-Erros.txt", True)
                str.WriteLine(log)
                str.Close()
                str.Dispose()

                Exit For
            Catch ex As Exception
                Threading.Thread.Sleep(500)
            End Try
        Next i
    End Sub

    Public Sub Abre_Form(ByVal xFORM As Form)
        ' Only in club mode does the form become a child of the main MDI window; otherwise it
        ' opens on its own.
        If DLLSessao.TipoSistema = Comum.TiposSistema.CLUBE Then
            xFORM.MdiParent = frmPRINCIPAL
        End If

        xFORM.Show()
    End Sub

    Public Function MsgCaracteresInvalidos() As String
        Dim mensagem As New StringBuilder
        mensagem.AppendLine(DLLSessao.TraduzPalavra("Verifique a existência destas palavras/letras: ", False, False))
        mensagem.AppendLine("FROM, ")
        mensagem.AppendLine("SELECT, ")
        mensagem.AppendLine("INSERT, ")
        mensagem.AppendLine("DELETE, ")
        mensagem.AppendLine("DROP, ")
        mensagem.AppendLine("; (" & DLLSessao.TraduzPalavra("ponto-vírgula", False, False) & "), ")
        mensagem.AppendLine("' (" & DLLSessao.TraduzPalavra("aspas simples", False, False) & "), ")
        mensagem.AppendLine("* (" & DLLSessao.TraduzPalavra("asterisco", False, False) & "), ")
        mensagem.AppendLine("-- (" & DLLSessao.TraduzPalavra("hífens", False, False) & ")")

        Return mensagem.ToString
    End Function

    ''' <summary>
    ''' Items must be DataRowView; the first whose first column text equals xTEXTO exactly is
    ''' selected and True returned, otherwise the selection stays at -1 and the default False is
    ''' returned.
    ''' </summary>
    Public Function Procura_Item_Combo(ByRef xCOMBO As Galnelia.ControlsNet.secCOMBOBOX, ByVal xTEXTO As String) As Boolean
        xCOMBO.SelectedIndex = -1

        For i = 0 To xCOMBO.Items.Count - 1
            Dim i_linha As DataRowView = xCOMBO.Items(i)
            If i_linha.Row.Item(0).ToString = xTEXTO Then
                xCOMBO.SelectedIndex = i
                Return True
            End If
        Next
    End Function

    Public Function AbrePessoasProcura(Optional ByVal SemVisitantes As Boolean = False, Optional ByVal SomenteVisitantes As Boolean = False, Optional ByVal ClassificacaoID As Integer = 0) As Integer
        Dim busca As New frmPESSOA_BUSCA
        busca.SemVisitantes = SemVisitantes
        busca.SomenteVisitante = SomenteVisitantes
        busca.ClassificacaoID = ClassificacaoID
        ' The dialog is modal, so PESSOA_ID is read only after it closes.
        busca.ShowDialog()

        Return busca.PESSOA_ID
    End Function

    Public Function Procura_Item_Datatable(ByRef xDT As DataTable, ByVal xCOLUNA As String, ByVal xVALOR As String) As Integer
        Dim retorno As Integer = -1

        For i = 0 To xDT.Rows.Count - 1
            ' Both sides are trimmed, so a cell " 12 " matches "12"; the first match wins and -1
            ' means none.
            If CType(xDT.Rows(i)(xCOLUNA), String).Trim = xVALOR.Trim() Then
                retorno = i
                Exit For
            End If
        Next i

        Return retorno
    End Function

    Public Function Procura_Item_Datagrid(ByRef xGRID As DataGridView, ByVal xCOLUNA As String, ByVal xVALOR As Object) As Integer
        For i = 0 To xGRID.Rows.Count - 1
            ' Unlike the table search there is no trimming: string forms must match exactly.
            If xGRID.Rows(i).Cells(xCOLUNA).Value.ToString = xVALOR.ToString Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Sub CentralizaObjeto(ByVal controle As Control, ByVal pai As Control)
        Dim MedidaY As Integer = pai.Height
        ' For a form whose direct base type is Form, 34 pixels come off the height; a 600-high
        ' form and a 100-high control give Y = 566 \ 2 - 50 = 233.
        If pai.GetType.BaseType Is GetType(Form) Then MedidaY -= 34

        Try
            With controle
                .Location = New Point((pai.Width \ 2) - (.Width \ 2), (MedidaY \ 2) - (.Height \ 2))
            End With
        Catch ex As Exception

        End Try
    End Sub

    Public Function Testa_Senha(ByVal tipo As Comum.Usuarios.TipoSenha) As Boolean
        Dim form As New frmSENHA_USUARIO

        Dim retorno As Boolean

        ' When InformarTipoSenha returns False no password is asked and access is granted.
        If form.InformarTipoSenha(tipo) Then
            form.ShowDialog()
            retorno = form.LoginSucceeded
        Else
            retorno = True
        End If

        form.Dispose()
        form = Nothing

        Return retorno
    End Function

    Public Function VerificaFormAberto(ByVal form As String) As Boolean
        For Each Item As Form In Application.OpenForms
            ' Forms are matched by their Name property, not by type.
            If Item.Name = form Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub TestaFecharSplash()
        For contador = 0 To Application.OpenForms.Count - 1
            If Application.OpenForms(contador).Name = "frmSPLASH" Then
                Dim form As frmSPLASH = Application.OpenForms(contador)
                form.DoClose()
                Exit For
            End If
        Next
    End Sub

    Public Sub ExecutarPrograma(ByVal programa As String, Optional ByVal parametro As String = "")
        ' A name with no backslash is resolved against the application folder.
        If programa.IndexOf("\") = -1 Then
            programa = DLLSessao.CaminhoApp & programa
        End If

        If File.Exists(programa) = False Then
            MsgBox("Arquivo não encontrado" & vbNewLine & programa, MsgBoxStyle.Critical)
            Exit Sub
        End If

        System.Diagnostics.Process.Start(programa, parametro)
    End Sub

    Public Function CharsPermitidos(ByVal key As Char) As Boolean
        Dim Retorno As Boolean

        ' True only for digits and control characters such as Backspace; anything else returns
        ' False.
        If Char.IsDigit(key) Or Char.IsControl(key) Then
            Retorno = True
        End If

        Return Retorno
    End Function

    Public Sub AddColunaCheckBox(ByRef grid As DataGridView, ByVal nome_coluna As String)
        ' Only for these three database types is a check box column bound to the same property
        ' added, copying the existing column's header, width, position and alignment, and the
        ' original is hidden; other types leave the grid unchanged.
        If DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.PostgreSQL Or DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLServer Or DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.Firebird Then
            Dim coluna As New Windows.Forms.DataGridViewCheckBoxColumn With {.DataPropertyName = nome_coluna}

            With coluna
                .HeaderText = grid.Columns(nome_coluna).HeaderText
                .Width = grid.Columns(nome_coluna).Width
                .DisplayIndex = grid.Columns(nome_coluna).DisplayIndex

                .HeaderCell.Style.Alignment = grid.Columns(nome_coluna).HeaderCell.Style.Alignment
            End With

            grid.Columns.Add(coluna)
            grid.Columns(nome_coluna).Visible = False
        End If
    End Sub

    Public Sub MsgTestaSistemaRegistrado()
        If DLLSessao.EhSistemaRegistrado() = False Then
            MsgBox(DLLSessao.TraduzPalavra("Esse sistema ainda não está registrado!", False, False) & vbNewLine & DLLSessao.TraduzPalavra("Registre o programa para continuar o uso.", False, False), MsgBoxStyle.Information)
        End If
    End Sub

    Public Function EhPersonalizado() As Boolean
        ' True when the title differs from the translated default, meaning Inicia_APP applied a
        ' custom "tipo" title.
        Return (DLLSessao.TituloAplicacao <> DLLSessao.TraduzPalavra(NomeCurtoPrograma, False, False))
    End Function

End Module
