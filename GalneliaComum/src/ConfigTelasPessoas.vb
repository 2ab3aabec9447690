''' <summary>The person screens per classification (table config_telas_pessoas): colour and locked filters.</summary>
Partial Public Class ConfigTelasPessoas
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>
    ''' No id or condition is passed, so the whole table is cleared. IncluirConfigTela does not
    ''' replace a row, so a second row for the same classification would leave RetornaConfigTela
    ''' taking whichever comes first.
    ''' </summary>
    Public Sub ApagaConfigTela()
        Exclui(minhaSESSAO, "config_telas_pessoas")
    End Sub

    Public Sub IncluirConfigTela(ByVal Config As stuConfigTela)
        With Config
            ' The colour is kept as its ARGB integer. Color.Empty is written as 0, and Lista reads
            ' 0 back as transparent black, which is not Color.Empty.
            Inclui(minhaSESSAO, "config_telas_pessoas", "classificacao_id", .ClassificacaoID, "cor_fundo_tela", .CorFundoTela.ToArgb,
                   "bloqueia_filtro1", .BloqueiaFiltro1, "bloqueia_filtro2", .BloqueiaFiltro2, "bloqueia_filtro3", .BloqueiaFiltro3,
                   "bloqueia_filtro4", .BloqueiaFiltro4, "bloqueia_filtro5", .BloqueiaFiltro5)
        End With
    End Sub

    Public Function RetornaConfigsTelas() As List(Of stuConfigTela)
        Return Lista("select * from config_telas_pessoas order by classificacao_id")
    End Function

    ''' <summary>The screen of the classification; an empty colour and no locked filter when none is set.</summary>
    Public Function RetornaConfigTela(ByVal ClassificacaoID As Integer) As stuConfigTela
        Return Lista("select * from config_telas_pessoas where classificacao_id = @p0", ClassificacaoID).FirstOrDefault
    End Function

    Private Function Lista(ByVal SQL As String, ByVal ParamArray Valores() As Object) As List(Of stuConfigTela)
        Dim telas As New List(Of stuConfigTela)
        ' Valores are the parameters of SQL, in the order of @p0, @p1 and so on.
        Using dt As DataTable = Consulta(minhaSESSAO, SQL, Valores)
            For Each r As DataRow In dt.Rows
                ' Only cor_fundo_tela is checked for DBNull; the five flag columns go straight to
                ' CBool, so they must hold a value.
                telas.Add(New stuConfigTela With {.ClassificacaoID = CInt(r("classificacao_id")),
                    .CorFundoTela = If(IsDBNull(r("cor_fundo_tela")), Color.Empty, Color.FromArgb(CInt(r("cor_fundo_tela")))),
                    .BloqueiaFiltro1 = CBool(r("bloqueia_filtro1")), .BloqueiaFiltro2 = CBool(r("bloqueia_filtro2")),
                    .BloqueiaFiltro3 = CBool(r("bloqueia_filtro3")), .BloqueiaFiltro4 = CBool(r("bloqueia_filtro4")),
                    .BloqueiaFiltro5 = CBool(r("bloqueia_filtro5"))})
            Next
        End Using
        Return telas
    End Function
End Class
