Imports Galnelia.Comum.modPUBLICO

''' <summary>
''' What the report screens fill their combos with (id 0, "Todas", first: no filter) and the
''' report window; their lines, period and filters are frmRELATORIO's.
''' </summary>
Module modRELATORIOS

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
