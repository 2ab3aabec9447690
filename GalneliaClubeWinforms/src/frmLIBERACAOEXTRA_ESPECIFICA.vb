''' <summary>
''' The extra releases of one person (liberacoes_extras): periods in which the access server lets
''' the person in even where the rules deny it.
''' </summary>
Public Class frmLIBERACAOEXTRA_ESPECIFICA
    Inherits frmEXTRA_ESPECIFICA

    Public Sub New()
        Me.Name = "frmLIBERACAOEXTRA_ESPECIFICA"
        Me.Text = "Liberações Extras"
    End Sub

    Protected Overrides ReadOnly Property Tabela As String
        Get
            Return "liberacoes_extras"
        End Get
    End Property

    Protected Overrides Sub InsereCampos(ByVal bd As DBA.IDBConnection)
        bd.Insere_Campo("criacao_usu_id", DLLSessao.DadosUsuario.ID, DBA.TiposCampos.Inteiro)
        bd.Insere_Campo("criacao_data", Now, DBA.TiposCampos.Data)
    End Sub
End Class
