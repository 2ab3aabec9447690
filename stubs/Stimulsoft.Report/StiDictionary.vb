' Stand-in for the report engine: the dictionary of a report (its data sources and variables).

Public Class StiDictionary

    Private ReadOnly relatorio As StiReport

    Public ReadOnly Property DataSources As New List(Of StiDataSource)
    Public ReadOnly Property Variables As New StiVariablesCollection

    Friend Sub New(relatorio As StiReport)
        Me.relatorio = relatorio
    End Sub

    ''' <summary>Cria uma fonte de dados para cada tabela registrada que ainda não tem uma (renomear a fonte não a desfaz).</summary>
    Public Sub Synchronize()
        For Each par In relatorio.DadosRegistrados
            If Not DataSources.Exists(Function(f) f.Tabela Is par.Value) Then
                DataSources.Add(New StiDataSource With {.Name = par.Key, .Alias = par.Key, .Tabela = par.Value})
            End If
        Next
    End Sub

End Class

Public Class StiDataSource
    Public Property Name As String
    Public Property [Alias] As String
    Public Property Tabela As DataTable
End Class

''' <summary>As variáveis por nome; um nome ainda não visto cria a variável (o modelo não é lido).</summary>
Public Class StiVariablesCollection

    Friend ReadOnly Lista As New List(Of StiVariable)

    Default Public ReadOnly Property Item(nome As String) As StiVariable
        Get
            Dim variavel = Lista.Find(Function(v) v.Nome = nome)
            If variavel Is Nothing Then
                variavel = New StiVariable With {.Nome = nome}
                Lista.Add(variavel)
            End If
            Return variavel
        End Get
    End Property

End Class

Public Class StiVariable

    Friend Nome As String

    Public Property ValueObject As Object

    Public Property Value As String
        Get
            Return Convert.ToString(ValueObject)
        End Get
        Set(valor As String)
            ValueObject = valor
        End Set
    End Property

End Class
