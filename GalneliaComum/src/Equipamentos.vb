Imports Galnelia.DBA

''' <summary>
''' The access-control equipments (table equipamentos) and the mark that one user is communicating with one
''' (comunicando, with its time in comunicando_data).
''' </summary>
Partial Public Class Equipamentos
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function LocalizarEquipamento(ByVal EquipamentoID As Integer, ByRef Dados As stuEQUIPAMENTO) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select * from equipamentos where id = @p0", EquipamentoID)
            If dt.Rows.Count = 0 Then Return False
            Dim linha As DataRow = dt.Rows(0)
            Dados.ID = EquipamentoID
            Dados.Codigo = LeTexto(linha, "codigo")
            Dados.Descricao = LeTexto(linha, "descricao")
            Dados.Tipo = LeInteiro(linha, "tipo")
            Dados.VersaoEpron = LeInteiro(linha, "versao_epron")
            Dados.IP = LeTexto(linha, "ip")
            Dados.Config = LeTexto(linha, "config")
            Dados.Online = CBool(linha("on_line"))
            Dados.ComunicarServidor = CBool(linha("comunicar_servidor"))
            Dados.Catraca = CBool(linha("catraca"))
            Dados.ControladorID = LeInteiro(linha, "controlador_id")
            Dados.AmbienteID = LeInteiro(linha, "ambiente_id")
            Dados.TempoMsg = CByte(LeInteiro(linha, "tempo_msg"))
            Dados.ControlarGiro = CBool(linha("controlar_giro"))
            Dados.ControlarUrna = CBool(linha("controlar_urna"))
            Dados.LadoAutomatico = CBool(linha("lado_automatico"))
            Dados.DesativarVisitantes = CBool(linha("desativar_visitantes"))
            Dados.IgnorarRegistro = LeInteiro(linha, "ignorar_registro")
            Dados.RevistaAcessos = LeInteiro(linha, "revista_acessos")
            Dados.ProcessoLiberadoID = LeInteiro(linha, "processo_liberado_id")
            Dados.ProcessoNegadoID = LeInteiro(linha, "processo_negado_id")
            Dados.ProcessoConectadoID = LeInteiro(linha, "processo_conectado_id")
            Dados.ProcessoDesconectadoID = LeInteiro(linha, "processo_desconectado_id")
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Marks the equipment as in use (Marcar True): False when another caller holds the mark, unless the mark is
    ''' more than an hour old (so a program that stopped midway keeps no one out). Marcar False frees it.
    ''' </summary>
    Public Function MarcaComunicando(ByVal EquipamentoID As Integer, Optional ByVal Marcar As Boolean = True) As Boolean
        If Not Marcar Then
            AtualizaCampo(minhaSESSAO, "equipamentos", EquipamentoID, "comunicando", False)
            Return True
        End If

        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Update("equipamentos")
        bd.Insere_Campo("comunicando", False, TiposCampos.Logico)
        bd.Insere_Where("id", EquipamentoID, TiposCampos.Inteiro)
        bd.Insere_Where("comunicando_data", Now.AddHours(-1), TiposCampos.Data, "<")
        bd.Atualiza()

        bd.Inicia_Update("equipamentos")
        bd.Insere_Campo("comunicando", True, TiposCampos.Logico)
        bd.Insere_Campo("comunicando_data", Now, TiposCampos.Data)
        bd.Insere_Where("id", EquipamentoID, TiposCampos.Inteiro)
        bd.Insere_Where("comunicando", False, TiposCampos.Logico)
        Return bd.Atualiza() = 1
    End Function

    ''' <summary>The template kind (ScannersDigitais.TiposBiometrias) the equipment's model reads, -1 for none.</summary>
    Public Function RetornaTipoBiometria(ByVal EquipamentoID As Integer) As Integer
        Return ListaEquipamentosDisponiveis.TipoBiometria(CInt(If(Valor(minhaSESSAO, "select tipo from equipamentos where id = @p0", EquipamentoID), 0)))
    End Function

    Public Function RetornaDescricao(ByVal EquipamentoID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "equipamentos", EquipamentoID)
    End Function

    Public Sub SalvaConfig(ByVal EquipamentoID As Integer, ByVal Config As String)
        AtualizaCampo(minhaSESSAO, "equipamentos", EquipamentoID, "config", Config)
    End Sub

    ''' <summary>
    ''' The equipments of the same area as this one, as "(1,4)", whose entries and exits must alternate; "" when it
    ''' belongs to no area.
    ''' </summary>
    Public Function RetornaConsistencias(ByVal EquipamentoID As Integer) As String
        Return ListaIds(minhaSESSAO, "select e.id from equipamentos e, equipamentos a where a.id = @p0 and e.ambiente_id = a.ambiente_id order by e.id", EquipamentoID)
    End Function
End Class
