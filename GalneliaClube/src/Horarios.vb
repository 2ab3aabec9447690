Imports Galnelia.DBA

''' <summary>The access schedules (table horarios; 1 and 2 are the reserved pseudo-schedules).</summary>
Public Class Horarios
    ''' <summary>
    ''' Every query in this class opens its database connection from this session, so the session
    ''' must be valid for the object's whole lifetime.
    ''' </summary>
    Private minhaSESSAO As Comum.Sessao

    Sub New(ByRef SessaoAtual As Comum.Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>
    ''' Only the first matching row is read, and an empty string comes back when no schedule has
    ''' that id.
    ''' </summary>
    Public Function RetornaNome(ByVal HorarioID As Integer) As String
        Using dt As DataTable = Consulta("select nome from horarios where id = @v", HorarioID, TiposCampos.Inteiro)
            If dt.Rows.Count = 0 Then Return ""
            Return dt.Rows(0)("nome").ToString
        End Using
    End Function

    ''' <summary>The id of the schedule with that name, or 0.</summary>
    Public Function RetornaID(ByVal Nome As String) As Integer
        ' Ordering by id means duplicate names resolve to the lowest id.
        Using dt As DataTable = Consulta("select id from horarios where nome = @v order by id", Nome, TiposCampos.Texto)
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)("id"))
        End Using
    End Function

    Private Function Consulta(ByVal SQL As String, ByVal Valor As Object, ByVal Tipo As TiposCampos) As DataTable
        Dim bd As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        bd.PreparaSelectComando(SQL, 1)
        bd.Insere_Parametro("@v", Valor, Tipo)
        Return bd.RetornaSelectComando()
    End Function
End Class
