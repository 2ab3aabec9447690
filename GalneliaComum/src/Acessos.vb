Imports Galnelia.DBA

''' <summary>The accesses taken by the equipments (table eventos_acessos). GalneliaClube also uses it as Galnelia.Clube.Acessos.</summary>
Partial Public Class Acessos
    Private minhaSESSAO As Sessao

    ''' <summary>The flag changes nothing.</summary>
    Sub New(ByRef SessaoAtual As Sessao, Optional ByVal Opcao As Boolean = False)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Sub IncluirAcessos(ByVal Dados As stuACESSO)
        ' The date is stored without its time part. The time goes in hora, and the enums are
        ' stored as their integer values; LocalizarAcessos converts them back.
        Inclui(minhaSESSAO, "eventos_acessos", "pessoa_id", IDOuNulo(Dados.PessoaID), "equipamento_id", IDOuNulo(Dados.EquipamentoID),
               "data", Dados.Data.Date, "hora", Dados.Hora, "descricao", TextoOuNulo(Dados.Descricao), "negado", Dados.Negado,
               "confirmado", Dados.Confirmado, "tipo_acesso", CInt(Dados.TipoAcesso), "periferico", CInt(Dados.Periferico),
               "funcao_equipamento_id", IDOuNulo(Dados.FuncaoEquipID))
    End Sub

    ''' <summary>Confirms the last access of the equipment still waiting for the turn, with its direction.</summary>
    Public Sub ConfirmarAcesso(ByVal EquipamentoID As Integer, ByVal Confirmado As Boolean, ByVal Descricao As String, ByVal TipoAcesso As TiposRegistroAcesso)
        ' Both flags are compared with the same False parameter, so this finds the newest access
        ' of the equipment that is neither confirmed nor denied. When there is none, the result is
        ' Nothing and nothing is updated.
        Dim id As Object = Valor(minhaSESSAO, "select max(id) from eventos_acessos where equipamento_id = @p0 and confirmado = @p1 and negado = @p1", EquipamentoID, False)
        If id Is Nothing Then Exit Sub
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Update("eventos_acessos")
        bd.Insere_Campo("confirmado", Confirmado, TiposCampos.Logico)
        bd.Insere_Campo("descricao", TextoOuNulo(Descricao), TiposCampos.Texto)
        bd.Insere_Campo("tipo_acesso", CInt(TipoAcesso), TiposCampos.Inteiro)
        ' Only that one row changes: its confirmation, text and direction.
        bd.Insere_Where("id", CInt(id), TiposCampos.Inteiro)
        bd.Atualiza()
    End Sub

    ''' <summary>True when the record's person already has an access on that equipment at that moment.</summary>
    Public Function EhAcessoDuplicado(ByVal Registro As stuDADOSOFFLINE) As Boolean
        ' The person is matched by either of their numbers against the record's Matricula without
        ' leading zeros. The time is converted with Segundos for comparison with hora, and only
        ' the date part of Data is used.
        Return Valor(minhaSESSAO, "select a.id from eventos_acessos a, pessoas p where p.id = a.pessoa_id and a.equipamento_id = @p0 " &
                     "and a.data = @p1 and a.hora = @p2 and (p.n_identificador = @p3 or p.n_provisorio = @p3)", Registro.EquipamentoID,
                     Registro.Data.Date, Segundos(Registro.Hora), TiraZerosEsquerda(Registro.Matricula)) IsNot Nothing
    End Function

    Public Function LocalizarAcessos(ByVal AcessoID As Integer, ByRef Dados As stuACESSO) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select * from eventos_acessos where id = @p0", AcessoID)
            ' An unknown id returns False and leaves Dados as it was.
            If dt.Rows.Count = 0 Then Return False
            Dim linha As DataRow = dt.Rows(0)
            Dados.ID = AcessoID
            ' Nullable columns are read through LeInteiro and LeTexto. Data, hora, negado,
            ' confirmado and tipo_acesso are converted directly, so they are expected to hold
            ' values.
            Dados.PessoaID = LeInteiro(linha, "pessoa_id")
            Dados.EquipamentoID = LeInteiro(linha, "equipamento_id")
            Dados.Data = CDate(linha("data"))
            Dados.Hora = CInt(linha("hora"))
            Dados.Descricao = LeTexto(linha, "descricao")
            Dados.Negado = CBool(linha("negado"))
            Dados.Confirmado = CBool(linha("confirmado"))
            Dados.TipoAcesso = CType(CInt(linha("tipo_acesso")), TiposRegistroAcesso)
            Dados.Periferico = CType(LeInteiro(linha, "periferico"), TiposPerifericos)
            Dados.FuncaoEquipID = LeInteiro(linha, "funcao_equipamento_id")
        End Using
        Return True
    End Function
End Class
