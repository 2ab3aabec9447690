Imports System.Windows.Forms

''' <summary>
''' Answers the modal windows a test's action opens (message boxes, dialogs, the report window): a timer on the
''' test's thread hands each one, once, to Responde and then closes it if it is still open and unanswered.
''' Textos keeps what each showed (its texts, a grid's rows); Tabelas the report window's tables by tab.
''' </summary>
Public Class Janelas
    Implements IDisposable

    Private WithEvents mTimer As New Timer With {.Interval = 50}
    Private ReadOnly mResponde As Action(Of Form)
    Private ReadOnly mVistas As New List(Of Form)
    Public ReadOnly Textos As New List(Of String)
    Public ReadOnly Tabelas As New Dictionary(Of String, DataTable)

    Public Sub New(Optional ByVal Responde As Action(Of Form) = Nothing)
        mResponde = Responde
        mTimer.Start()
    End Sub

    ''' <summary>Answers each window with this result (Yes to a question).</summary>
    Public Sub New(ByVal Resposta As DialogResult)
        Me.New(Sub(f) f.DialogResult = Resposta)
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.Modal AndAlso f.Visible AndAlso Not mVistas.Contains(f) Then
                mVistas.Add(f)
                Textos.Add(Texto(f))
                For Each aba In TabelasDe(f)
                    Tabelas(aba.Key) = aba.Value
                Next
                If mResponde IsNot Nothing Then mResponde(f)
                If f.Visible AndAlso f.DialogResult = DialogResult.None Then f.Close()
            End If
        Next
    End Sub

    ''' <summary>The tables (by tab) of the report window last opened without a dialog; the window is closed.</summary>
    Public Shared Function Relatorio() As Dictionary(Of String, DataTable)
        Dim janela = Application.OpenForms.Cast(Of Form).Last(Function(f) TabelasDe(f).Count > 0)
        Dim tabelas = TabelasDe(janela)
        janela.Close()
        Return tabelas
    End Function

    ''' <summary>The tables of a window whose tabs each hold one grid (the report window).</summary>
    Private Shared Function TabelasDe(ByVal f As Form) As Dictionary(Of String, DataTable)
        Dim tabelas As New Dictionary(Of String, DataTable)
        For Each aba In f.Controls.OfType(Of TabControl).SelectMany(Function(t) t.TabPages.Cast(Of TabPage))
            Dim grade = aba.Controls.OfType(Of DataGridView).FirstOrDefault
            If grade IsNot Nothing AndAlso TypeOf grade.DataSource Is DataTable Then tabelas(aba.Text) = DirectCast(grade.DataSource, DataTable)
        Next
        Return tabelas
    End Function

    Private Shared Function Texto(ByVal c As Control) As String
        Dim partes As New List(Of String) From {c.Text}
        For Each campo In c.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If campo.FieldType Is GetType(String) Then partes.Add(CStr(campo.GetValue(c)))
        Next
        Dim grade = TryCast(c, DataGridView)
        If grade IsNot Nothing AndAlso TypeOf grade.DataSource Is DataTable Then
            For Each linha As DataRow In DirectCast(grade.DataSource, DataTable).Rows
                partes.Add(String.Join(" ", linha.ItemArray))
            Next
        End If
        For Each filho As Control In c.Controls
            partes.Add(Texto(filho))
        Next
        Return String.Join(" ", partes)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mTimer.Dispose()
    End Sub

    ''' <summary>Runs a method or handler of the form that a test can't reach by a button (a link, a timer, a lost focus).</summary>
    Public Shared Sub Invoca(ByVal Tela As Form, ByVal Metodo As String, ByVal ParamArray Argumentos() As Object)
        Tela.GetType.GetMethod(Metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>Types into a cell of the grid as the user does: a click on the cell, the text, Tab to the next cell.</summary>
    Public Shared Sub Digita(ByVal Grade As DataGridView, ByVal Linha As Integer, ByVal Coluna As String, ByVal Texto As String)
        Grade.Focus()
        Grade.CurrentCell = Grade.Rows(Linha).Cells(Coluna)
        Grade.BeginEdit(True)
        Grade.EditingControl.Text = Texto
        GetType(DataGridView).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Grade, {Keys.Tab})
    End Sub

    ''' <summary>Checks the row with this id in a list of rows with an id (devices).</summary>
    Public Shared Sub Marca(ByVal Lista As CheckedListBox, ByVal ID As Integer)
        For i = 0 To Lista.Items.Count - 1
            If CInt(DirectCast(Lista.Items(i), DataRowView)("id")) = ID Then Lista.SetItemChecked(i, True)
        Next
    End Sub
End Class
