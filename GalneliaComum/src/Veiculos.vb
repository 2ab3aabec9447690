''' <summary>The vehicles linked to people (table pessoas_veiculos).</summary>
Public Class Veiculos
    ''' <summary>
    ''' The session whose database every method here reads and writes; it is set once by the
    ''' constructor.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>
    ''' Removes the link row filtered by both ids; the vehicle and person rows themselves stay.
    ''' </summary>
    Public Sub ApagaVeiculosPessoas(ByVal VeiculoID As Integer, ByVal PessoaID As Integer)
        Dim bd As Galnelia.DBA.IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Delete("pessoas_veiculos")
        bd.Insere_Where("veiculo_id", VeiculoID, Galnelia.DBA.TiposCampos.Inteiro)
        bd.Insere_Where("pessoa_id", PessoaID, Galnelia.DBA.TiposCampos.Inteiro)
        bd.Atualiza()
    End Sub

    Public Sub IncluiVeiculosPessoas(ByVal VeiculoID As Integer, ByVal PessoaID As Integer)
        ' Inserts one link through Inclui; nothing here checks whether the pair is already linked.
        Inclui(minhaSESSAO, "pessoas_veiculos", "pessoa_id", PessoaID, "veiculo_id", VeiculoID)
    End Sub

    ''' <summary>The person's vehicles as "(3,7)"; "" when none.</summary>
    Public Function RetornaLigacoesVeiculos(ByVal PessoaID As Integer) As String
        Return ListaIds(minhaSESSAO, "select veiculo_id from pessoas_veiculos where pessoa_id = @p0 order by 1", PessoaID)
    End Function
End Class
