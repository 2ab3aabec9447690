' Stand-in for the report engine: the pages of a report and the components on them.

Namespace Components

    Public Class StiPage

        Public ReadOnly Property Components As StiComponentsCollection

        Public Sub New()
            Components = New StiComponentsCollection(Me)
        End Sub

    End Class

    ''' <summary>Componentes por nome; um nome ainda não visto cria um texto na página dona (o modelo não é lido).</summary>
    Public Class StiComponentsCollection
        Inherits List(Of StiComponent)

        Private ReadOnly pagina As StiPage

        Friend Sub New(pagina As StiPage)
            Me.pagina = pagina
        End Sub

        Default Public Overloads ReadOnly Property Item(nome As String) As StiComponent
            Get
                Dim componente = Find(Function(c) c.Nome = nome)
                If componente Is Nothing Then
                    componente = New StiText With {.Nome = nome}
                    Add(componente)
                    If pagina.Components IsNot Me Then pagina.Components.Add(componente)
                End If
                Return componente
            End Get
        End Property

    End Class

    Public Class StiComponent
        Friend Nome As String
        Public Property Left As Double
        Public Property Width As Double
    End Class

    Public Class StiText
        Inherits StiComponent
        Public Property Text As String = ""
    End Class

End Namespace
