''' <summary>Events of the equipments that are no access of a known person (table eventos_registros), e.g. an unknown card.</summary>
Partial Public Class EventosRegistros
    Private minhaSESSAO As Sessao

    ''' <summary>The flag, False at every caller, changes nothing.</summary>
    Sub New(ByRef SessaoAtual As Sessao, Optional ByVal Opcao As Boolean = False)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Sub IncluirRegistro(ByVal NIdentificador As String, ByVal Descricao As String, ByVal DataHora As Date, ByVal EquipamentoID As Integer)
        Inclui(minhaSESSAO, "eventos_registros", "n_identificador", TextoOuNulo(NIdentificador), "descricao", TextoOuNulo(Descricao),
               "data", DataHora.Date, "hora", CInt(Fix(DataHora.TimeOfDay.TotalSeconds)), "equipamento_id", IDOuNulo(EquipamentoID))
    End Sub

    ''' <summary>True when the record's number already has an event on that equipment at that moment.</summary>
    Public Function EhRegistroDuplicado(ByVal Registro As stuDADOSOFFLINE) As Boolean
        Return Valor(minhaSESSAO, "select id from eventos_registros where equipamento_id = @p0 and data = @p1 and hora = @p2 and n_identificador = @p3",
                     Registro.EquipamentoID, Registro.Data.Date, Segundos(Registro.Hora), Registro.Matricula) IsNot Nothing
    End Function

    Public Function LocalizarRegistro(ByVal RegistroID As Integer, ByRef Dados As stuREGISTRO) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select * from eventos_registros where id = @p0", RegistroID)
            If dt.Rows.Count = 0 Then Return False
            Dados.PessoaID = LeInteiro(dt.Rows(0), "pessoa_id")
            Dados.NIdentificador = LeTexto(dt.Rows(0), "n_identificador")
            Dados.EquipamentoID = LeInteiro(dt.Rows(0), "equipamento_id")
            Dados.Data = CDate(dt.Rows(0)("data"))
            Dados.Hora = CInt(dt.Rows(0)("hora"))
        End Using
        Return True
    End Function
End Class
