' Stand-in for the report engine: keeps the template, the registered data and the variables; Show lists them in a window.

''' <summary>
''' A report: Load keeps the template, RegData keeps the tables by name, Dictionary keeps the data sources and
''' variables, Pages hold the components looked up by name. There is no rendering: Show opens a window with a grid
''' per registered table and one with the variables.
''' </summary>
Public Class StiReport
    Implements IDisposable

    Private ReadOnly dados As New Global.System.Collections.Generic.Dictionary(Of String, DataTable)
    Private arquivoModelo As String = ""
    Private modelo As Byte()

    Public Property ReportName As String = ""
    Public ReadOnly Property Dictionary As StiDictionary
    Public ReadOnly Property Pages As New List(Of StiPage) From {New StiPage()}

    Public Sub New()
        Dictionary = New StiDictionary(Me)
    End Sub

    ''' <summary>Lê o modelo de um arquivo e guarda o caminho.</summary>
    Public Sub Load(arquivo As String)
        modelo = IO.File.ReadAllBytes(arquivo)
        arquivoModelo = arquivo
    End Sub

    ''' <summary>Guarda o modelo vindo dos recursos do programa.</summary>
    Public Sub Load(conteudo As Byte())
        modelo = conteudo
        arquivoModelo = ""
    End Sub

    ''' <summary>Registra a tabela sob o nome; o dicionário ganha a fonte de dados correspondente.</summary>
    Public Sub RegData(nome As String, tabela As DataTable)
        dados(nome) = tabela
        Dictionary.Synchronize()
    End Sub

    Friend ReadOnly Property DadosRegistrados As Global.System.Collections.Generic.Dictionary(Of String, DataTable)
        Get
            Return dados
        End Get
    End Property

    ''' <summary>Todos os componentes de todas as páginas; um nome ainda não visto entra na primeira página.</summary>
    Public Function GetComponents() As StiComponentsCollection
        Dim todos As New StiComponentsCollection(Pages(0))
        For Each pagina In Pages
            todos.AddRange(pagina.Components)
        Next
        Return todos
    End Function

    ''' <summary>Abre a janela com os dados registrados e as variáveis; como diálogo quando pedido.</summary>
    Public Sub Show(Optional dialogo As Boolean = False)
        Dim janela As New Form With {.Width = 800, .Height = 600, .StartPosition = FormStartPosition.CenterScreen}
        Dim abas As New TabControl With {.Dock = DockStyle.Fill}
        Dim variaveis As New DataTable

        janela.Text = ReportName
        If janela.Text = "" Then janela.Text = IO.Path.GetFileNameWithoutExtension(arquivoModelo)

        For Each par In dados
            abas.TabPages.Add(NovaAba(par.Key, par.Value))
        Next

        variaveis.Columns.Add("Variável")
        variaveis.Columns.Add("Valor")
        For Each v In Dictionary.Variables.Lista
            variaveis.Rows.Add(v.Nome, Convert.ToString(v.ValueObject))
        Next
        abas.TabPages.Add(NovaAba("Variáveis", variaveis))

        janela.Controls.Add(abas)
        If dialogo Then
            janela.ShowDialog()
            janela.Dispose()
        Else
            janela.Show()
        End If
    End Sub

    ''' <summary>Não há designer: abre a janela de Show com os dados de que o modelo dispõe.</summary>
    Public Sub Design()
        Show(True)
    End Sub

    ''' <summary>Grava o modelo guardado (vazio quando nenhum foi lido).</summary>
    Public Sub Save(arquivo As String)
        IO.File.WriteAllBytes(arquivo, If(modelo, New Byte() {}))
    End Sub

    Private Shared Function NovaAba(titulo As String, tabela As DataTable) As TabPage
        Dim aba As New TabPage(titulo)
        aba.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .DataSource = tabela, .ReadOnly = True, .AllowUserToAddRows = False})
        Return aba
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        dados.Clear()
        modelo = Nothing
    End Sub

End Class
