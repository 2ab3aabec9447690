''' <summary>
''' The export layout of frmACESSOPESSOAL (table layout_acesso_pessoal, which
''' Relatorios.ArquivoExportacaoAcessosPessoal follows): one row per piece of a line, written in the
''' order of Ordem; Campo is what the piece writes, Valor its text, width or format.
''' </summary>
Public Class frmCONFIG_LAYOUT

    ''' <summary>The field codes ArquivoExportacaoAcessosPessoal reads, by name.</summary>
    Private Shared ReadOnly NomesCampos() As String = {"Primeira linha", "Última linha", "Sequência", "Texto fixo", "Espaços",
        "Nº identificador", "Nº folha", "Nome", "RG", "Data", "Hora", "Equipamento", "Acesso", "Código do equipamento"}

    Private Sub frmCONFIG_LAYOUT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        Dim campos As New DataTable
        campos.Columns.Add("id", GetType(Integer))
        campos.Columns.Add("descricao", GetType(String))
        For i = 0 To NomesCampos.Length - 1
            campos.Rows.Add(i, DLLSessao.TraduzPalavra(NomesCampos(i)))
        Next
        colCAMPO.DataSource = campos
        colCAMPO.ValueMember = "id"
        colCAMPO.DisplayMember = "descricao"
    End Sub

    ''' <summary>The layout saved is read each time the dialog opens.</summary>
    Private Sub frmCONFIG_LAYOUT_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub

        dgvLAYOUT.Rows.Clear()
        For Each linha As DataRow In New Comum.Consultas(DLLSessao).RetornaTabela("select ordem, campo, valor from layout_acesso_pessoal order by ordem").Rows
            dgvLAYOUT.Rows.Add(linha("ordem"), linha("campo"), linha("valor"))
        Next
    End Sub

    ''' <summary>Every row needs its order and field; the table is then written anew.</summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        dgvLAYOUT.EndEdit()
        Dim linhas = dgvLAYOUT.Rows.Cast(Of DataGridViewRow).Where(Function(l) Not l.IsNewRow).ToList

        If linhas.Any(Function(l) Not IsNumeric(l.Cells(colORDEM.Index).Value) OrElse l.Cells(colCAMPO.Index).Value Is Nothing) Then
            MsgBox(DLLSessao.TraduzPalavra("Informe a ordem e o campo de cada linha"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim bd As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(DLLSessao)
        bd.Inicia_Delete("layout_acesso_pessoal")
        bd.Atualiza()
        For Each linha In linhas
            bd.Inicia_Insert("layout_acesso_pessoal")
            bd.Insere_Campo("ordem", CInt(linha.Cells(colORDEM.Index).Value), DBA.TiposCampos.Inteiro)
            bd.Insere_Campo("campo", CInt(linha.Cells(colCAMPO.Index).Value), DBA.TiposCampos.Inteiro)
            bd.Insere_Campo("valor", linha.Cells(colVALOR.Index).Value, DBA.TiposCampos.Texto)
            bd.Atualiza()
        Next
        Me.Close()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub
End Class
