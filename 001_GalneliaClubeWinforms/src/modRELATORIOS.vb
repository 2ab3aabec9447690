Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.ControlsNet

''' <summary>
''' What the report screens share: the period check of frmREL_LISTA_CHAMADA, the filter combos
''' (id 0, "Todas", first: no filter) and the report window.
''' </summary>
Module modRELATORIOS

    ''' <summary>
    ''' Both dates must parse and the start must not be after the end. Focus goes to the field in
    ''' error.
    ''' </summary>
    Public Function ConsistePeriodo(ByVal Inicio As secMASKED, ByVal Fim As secMASKED) As Boolean
        If Not IsDate(Inicio.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data inicial corretamente", False, False), MsgBoxStyle.Exclamation)
            Inicio.Focus()
            Return False
        End If

        If Not IsDate(Fim.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data final corretamente", False, False), MsgBoxStyle.Exclamation)
            Fim.Focus()
            Return False
        End If

        If Date.Parse(Inicio.Text) > Date.Parse(Fim.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final", False, False), MsgBoxStyle.Exclamation)
            Inicio.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A period the report may go without: both fields blank leave the dates at Nothing (no
    ''' filter); anything typed is checked as ConsistePeriodo does.
    ''' </summary>
    Public Function LePeriodoOpcional(ByVal Inicio As secMASKED, ByVal Fim As secMASKED, ByRef DataIni As Date, ByRef DataFim As Date) As Boolean
        DataIni = Nothing
        DataFim = Nothing
        If Inicio.Text.Trim("_"c, "/"c, " "c) = "" AndAlso Fim.Text.Trim("_"c, "/"c, " "c) = "" Then Return True
        If Not ConsistePeriodo(Inicio, Fim) Then Return False

        DataIni = CDate(Inicio.Text)
        DataFim = CDate(Fim.Text)
        Return True
    End Function

    ''' <summary>"Período: De (início) até (fim)", the subtitle frmREL_LISTA_CHAMADA gives its period.</summary>
    Public Function TextoPeriodo(ByVal Inicio As String, ByVal Fim As String) As String
        Return DLLSessao.TraduzPalavra("Período", False, False) & ": " & DLLSessao.TraduzPalavra("De", False, False) & " " &
               Inicio & " " & DLLSessao.TraduzPalavra("até", False, False) & " " & Fim
    End Function

    ''' <summary>
    ''' Fills the combo with the id and the field of the table, ordered by the field, only the ids
    ''' of Restricao ("(1,2)") when given; with Todos, a row of id 0 under that name comes first and
    ''' is selected.
    ''' </summary>
    Public Sub EncheCombo(ByVal Combo As ComboBox, ByVal Tabela As String, ByVal Campo As String, Optional ByVal Restricao As String = "", Optional ByVal Todos As String = "Todas")
        Dim SQL As String = "select id, " & Campo & " from " & Tabela
        If Not String.IsNullOrEmpty(Restricao) Then SQL &= " where id in " & Restricao

        Dim DT As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela(SQL & " order by " & Campo)
        If Todos <> "" Then
            Dim DR As DataRow = DT.NewRow
            DR("id") = 0
            DR(Campo) = DLLSessao.TraduzPalavra(Todos, False, False)
            DT.Rows.InsertAt(DR, 0)
        End If

        With Combo
            .DataSource = DT
            .DisplayMember = Campo
            .ValueMember = "id"
            .SelectedIndex = If(DT.Rows.Count > 0, 0, -1)
        End With
    End Sub

    ''' <summary>The classifications the user may see.</summary>
    Public Sub EncheClassificacoes(ByVal Combo As ComboBox)
        EncheCombo(Combo, "classificacoes", "descricao", New Comum.Usuarios(DLLSessao).RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID))
    End Sub

    ''' <summary>The companies the user may see.</summary>
    Public Sub EncheEmpresas(ByVal Combo As ComboBox)
        EncheCombo(Combo, "empresas", "nome", New Comum.Usuarios(DLLSessao).RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID))
    End Sub

    ''' <summary>The devices the user may see (a combo, or a list where several are checked).</summary>
    Public Sub EncheEquipamentos(ByVal Lista As ListControl, Optional ByVal Todos As String = "Todos")
        Dim restricao As String = New Comum.Usuarios(DLLSessao).RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)
        If TypeOf Lista Is ComboBox Then
            EncheCombo(DirectCast(Lista, ComboBox), "equipamentos", "descricao", restricao, Todos)
        Else
            Dim SQL As String = "select id, descricao from equipamentos"
            If Not String.IsNullOrEmpty(restricao) Then SQL &= " where id in " & restricao
            With DirectCast(Lista, CheckedListBox)
                .DataSource = New Comum.Consultas(DLLSessao).RetornaTabela(SQL & " order by descricao")
                .DisplayMember = "descricao"
                .ValueMember = "id"
            End With
        End If
    End Sub

    ''' <summary>The ids of the checked devices.</summary>
    Public Function EquipamentosMarcados(ByVal Lista As CheckedListBox) As List(Of Integer)
        Return Lista.CheckedItems.Cast(Of DataRowView).Select(Function(l) CInt(l("id"))).ToList
    End Function

    ''' <summary>
    ''' The five person filters named in the settings (Nome_Filtro1..5): an unnamed one is hidden
    ''' and stays at "Todas", as in frmACESSOPESSOAL. They are the last lines of the screen, which
    ''' loses the lines after the last one named.
    ''' </summary>
    Public Sub EncheFiltros(ByVal Rotulos() As Label, ByVal Combos() As secCOMBOBOX)
        Dim ultimo As Integer = -1
        For i = 0 To 4
            Rotulos(i).Text = DLLSessao.LerConfig("Nome_Filtro" & (i + 1))
            Rotulos(i).Visible = Rotulos(i).Text <> ""
            Combos(i).Visible = Rotulos(i).Visible
            If Rotulos(i).Visible Then ultimo = i
            EncheCombo(Combos(i), "filtro" & (i + 1), "descricao")
        Next

        Dim tela As Form = Combos(0).FindForm
        tela.Height -= (4 - ultimo) * (Combos(1).Top - Combos(0).Top)
    End Sub

    ''' <summary>The id chosen in the combo; 0 ("Todas") when none.</summary>
    Public Function Valor(ByVal Combo As ComboBox) As Integer
        If Combo.SelectedValue Is Nothing Then Return 0
        Return CInt(Combo.SelectedValue)
    End Function

    ''' <summary>The id chosen, or Nothing for "Todas" (the reports that take the person as Object).</summary>
    Public Function ValorOuNada(ByVal Combo As ComboBox) As Object
        If Valor(Combo) = 0 Then Return Nothing
        Return Valor(Combo)
    End Function

    ''' <summary>
    ''' Shows the rows in the report window (registered as "datatable") with the subtitle, the
    ''' extra variables (name, value pairs) and what every template reads (ConfiguraRelatorio),
    ''' its texts translated; as a dialog, like frmREL_LISTA_CHAMADA. These screens have no
    ''' template of their own, so none is loaded.
    ''' </summary>
    Public Sub MostraRelatorio(ByVal Titulo As String, ByVal DT As DataTable, ByVal Subtitulo As String, ByVal Logo As Image, ByVal ParamArray Variaveis() As Object)
        Using nRelatorio As New Stimulsoft.Report.StiReport
            nRelatorio.RegData("datatable", DT)
            nRelatorio.Dictionary.Synchronize()
            nRelatorio.Dictionary.Variables("Subtitulo").Value = Subtitulo
            For i = 0 To Variaveis.Length - 2 Step 2
                nRelatorio.Dictionary.Variables(CStr(Variaveis(i))).ValueObject = Variaveis(i + 1)
            Next
            Exibe(nRelatorio, Titulo, Logo)
        End Using
    End Sub

    ''' <summary>Names, configures and translates a filled report and shows it as a dialog.</summary>
    Public Sub Exibe(ByVal nRelatorio As Stimulsoft.Report.StiReport, ByVal Titulo As String, ByVal Logo As Image)
        nRelatorio.ReportName = DLLSessao.TraduzPalavra(Titulo, False, False)
        ConfiguraRelatorio(nRelatorio, Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
        TraduzRelatorio(nRelatorio, DLLSessao)
        nRelatorio.Show(True)
    End Sub

End Module
