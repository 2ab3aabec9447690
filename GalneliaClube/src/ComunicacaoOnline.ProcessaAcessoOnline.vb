' Decides, for one credential read on an access-control device, whether the holder may pass, and
' returns the verdict, the display text and the denial reason in a stuRESPOSTA_ONLINE. The device
' is loaded first, then the person is found by identifier or by provisional number, and a chain of
' checks runs on one shared Retorno: person state, extra blocks, validity period, schedule and
' route per level, group schedules, anti-passback, finance, search counter and room capacity. Each
' check can only set NaoAutorizado, and later overrides (immediate release, Master, extra
' releases) can turn a denial back into an authorisation. The outcome is then written as an access
' event, optionally raised as RegistroOnline, and always passed to VerificaProcesso. The method
' also updates state shared with the rest of the class: the lstEQUIPAMENTOS/arrCONFIGS pair (same
' index, same device), lstSENHAS, and counters in the database.
Imports Galnelia.Comum
Imports Galnelia.Comum.Acessos
Imports System.Text
Imports System.ServiceModel
Imports Galnelia.Comum.Mensagens
Imports Galnelia.DBA

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

    ''' <summary>
    ''' Funcao = 255 means no device function key was pressed, and it then adds nothing to the event
    ''' description. DataHora defaults to the Date default value, so callers that leave it out are
    ''' handled as "now" below. Master forces an authorisation near the end whatever the earlier
    ''' checks decided.
    ''' </summary>
    Private Function ProcessaAcessoOnline(ByVal Matricula As String, ByVal IDEquipamento As Integer, ByVal EhSaida As Boolean, Optional ByVal Funcao As Byte = 255, Optional ByVal Master As Boolean = False, Optional ByVal DataHora As Date = #12:00:00 AM#, Optional ByVal TipoPeriferico As TiposPerifericos = TiposPerifericos.None, Optional ByVal ViaVisualizador As Boolean = False, Optional ByVal ViaLeitoraUrnaDigicon As Boolean = False) As stuRESPOSTA_ONLINE
        Dim lclAmbientes As New Galnelia.Comum.Ambientes(minhaSESSAO)
        Dim lclConsultas As New Consultas(minhaSESSAO)
        Dim lclAcessos As New Acessos(minhaSESSAO, True)
        Dim StcAcesso As New Acessos.stuACESSO
        Dim lclEquipamentosApp As New Equipamentos(minhaSESSAO)
        Dim StcEquipamento As New Equipamentos.stuEQUIPAMENTO
        Dim lclPessoas As New Pessoas(minhaSESSAO)
        Dim lclContasReceber As New ContasReceber(minhaSESSAO)
        Dim cTurmas As New Galnelia.Comum.Turmas(minhaSESSAO)
        Dim lclTurmas As New Galnelia.Comum.Turmas.stuTURMA
        Dim lclAvisosVencimento As New AvisosVencimento(minhaSESSAO)
        Dim EquipsISREP As New EquipamentosFuncoes(minhaSESSAO)
        Dim DisplayLiberadoAlterado As String = ""
        Dim NegadoBloqueio As Boolean = False
        Dim ObsAvisoBloqueio As String = ""

        Dim strSQL As New StringBuilder
        Dim EquipRota As New StringBuilder
        Dim EquipamentoRota As Boolean = False
        Dim EquipamentosPessoa As New StringBuilder

        Dim Retorno As New stuRESPOSTA_ONLINE

        Dim GravarN_ProvisorioBloqueado As Boolean
        Dim lclNFolha As String
        Dim provisCadastroAtivo As Boolean

        Dim TestarNIdentificador As Boolean
        Dim BloquearNIdentificador As Boolean
        ' TryParse leaves BloquearNIdentificador False when the setting is missing or is not a
        ' boolean text, so the block on identifier-with-provisional-number is off unless it is set
        ' explicitly.
        Boolean.TryParse(minhaSESSAO.LerConfig("BloquearAcessoNIdentificadorQuandoTiverNProvisorio"), BloquearNIdentificador)

        ' The two IDs read from the person row are kept apart from the ...ByID pair read from the
        ' device. VerificaProcesso receives both pairs, and both stay DBNull when the method
        ' leaves before those reads.
        Dim ProcessoLiberadoID As Object = DBNull.Value
        Dim ProcessoNegadoID As Object = DBNull.Value
        Dim ExcecaoRota As String
        Dim PularTestaHorario As Boolean
        Dim ProcessoNegadoByID As Object = DBNull.Value
        Dim ProcessoLiberadoByID As Object = DBNull.Value
        Dim Filtro1ByID As Object = DBNull.Value
        Dim Filtro2ByID As Object = DBNull.Value
        Dim Filtro3ByID As Object = DBNull.Value
        Dim Filtro4ByID As Object = DBNull.Value
        Dim Filtro5ByID As Object = DBNull.Value
        Dim PessoaID As Integer
        Dim sqlTabela As DataTable
        Dim dtNivel As DataTable
        Dim dtEventosAcessos As DataTable
        Dim dtRotas As DataTable
        Dim dtRotasEquipamentosDoNivel As DataTable
        Dim dtLiberacaoHoje As DataTable
        Dim respostaRotas As stuRESPOSTA_ONLINE
        Dim RotasRetorno As List(Of Integer)
        Dim Contador As Integer
        Dim linha As DataRow
        Dim TestaTurma As Boolean
        Dim EquipamentosLiberacao() As String
        Dim Erro As Exception
        Dim Contador2 As Integer
        Dim UsarLote As Boolean
        Dim DataHoraSaidaPermitida As Date
        Dim MargemSeguranca As Integer
        Dim lclMensagensEspecificas As MensagensEspecificas
        Dim IDMensagemEspecifica As Integer
        Dim DadosMensagemEspecifica As MensagensEspecificas.stuMensagemEspecifica
        Dim DadosOnline As stuDADOSONLINE
        Dim RazaoSocial As String

        Try
            'Limita aos protocolos do equipamento
            StcAcesso.Periferico = TipoPeriferico
            ' This value is the display time when something fails before the device is read. It
            ' becomes 5 when the device is unknown and is then replaced by the device's own
            ' TempoMsg.
            Retorno.TempoMensagem = 3

            If Not lclEquipamentosApp.LocalizarEquipamento(IDEquipamento, StcEquipamento) Then
                Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Equip_N_Existe'"
                Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                Retorno.TempoMensagem = 5
                Retorno.TipoAcessoNegado = TipoAcessoNegado.EquipamentoNaoExiste
                ' Exit Try skips the access record, and control goes straight to VerificaProcesso
                ' with empty person data. The same holds for the password and not-found exits
                ' below.
                Exit Try
            End If
            If ViaVisualizador Then
                ' Reads arriving through the viewer never wait for a turnstile rotation, except on
                ' load-control readers. They are also always recorded, because IgnorarRegistro is
                ' cleared.
                If StcEquipamento.Tipo <> Galnelia.Comum.Equipamentos.TiposEquipamento.LeitorControleCarga Then
                    StcEquipamento.ControlarGiro = False
                End If
                StcEquipamento.IgnorarRegistro = 0
            End If

            'Marca a hora e data do último acesso neste leitor
            For indCONFIG = 0 To (lstEQUIPAMENTOS.Count - 1)
                ' lstEQUIPAMENTOS and arrCONFIGS are parallel: the same index refers to the same
                ' device. The cached device is replaced by StcEquipamento, so it receives the
                ' viewer adjustments made above.
                If lstEQUIPAMENTOS.Item(indCONFIG).ID = StcEquipamento.ID Then
                    arrCONFIGS(indCONFIG).UltimoAcesso = Now

                    If Not Object.Equals(lstEQUIPAMENTOS.Item(indCONFIG), StcEquipamento) Then
                        lstEQUIPAMENTOS.Item(indCONFIG) = StcEquipamento
                    End If

                    Exit For
                End If
            Next

            Retorno.TempoMensagem = StcEquipamento.TempoMsg

            If StcEquipamento.ProcessoLiberadoID <> 0 Then
                ProcessoLiberadoByID = StcEquipamento.ProcessoLiberadoID
            End If

            If StcEquipamento.ProcessoNegadoID <> 0 Then
                ProcessoNegadoByID = StcEquipamento.ProcessoNegadoID
            End If

            ' ExcecaoRota is pasted straight after "IN" in later queries. It must therefore
            ' already be a parenthesised list of device IDs, or an empty string, which turns off
            ' the direction inference and the anti-passback check.
            ExcecaoRota = lclEquipamentosApp.RetornaConsistencias(IDEquipamento)

            ' The matricula is normalised before both the password comparison and the two lookups,
            ' so stored numbers must match the normalised form.
            Matricula = Galnelia.Comum.modPUBLICO.TiraZerosEsquerda(Matricula)
            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.Autorizado

            ' The optional parameter's default equals Nothing for Date, so a call that omits
            ' DataHora is evaluated against the current time.
            If DataHora = Nothing Then
                DataHora = Now
            End If

            If Not (ESPECIAL_RALVIRO) Then
                'Caso seja uma senha individual...
                For indice As Integer = 0 To (lstSENHAS.Count - 1)
                    ' Only the first pending password for this device is used. It is removed
                    ' whether the typed value matched or not, so each pending password allows
                    ' exactly one attempt, and the person checks are skipped entirely.
                    If IDEquipamento = lstSENHAS.Item(indice).IDEquipamento Then
                        If Matricula = lstSENHAS.Item(indice).Senha Then
                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.Autorizado
                            Retorno.Mensagem = "liberado"
                        Else
                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Senha_Incorreta'"
                            Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                            Retorno.TipoAcessoNegado = TipoAcessoNegado.SenhaIncorreta
                        End If

                        lstSENHAS.RemoveAt(indice)

                        Exit Try
                    End If
                Next
            End If

            strSQL.Remove(0, strSQL.Length)
            strSQL.Append("SELECT pessoas.rg, pessoas.id, n_identificador,n_provisorio, nome, ultimo_acesso_entrada, provisorio_inicio, ")
            strSQL.Append("provisorio_fim, estado, validade_data_ini, validade_hora_ini, validade_data_fim, ")
            strSQL.Append("validade_hora_fim, nivel_id, horario_id, liberacao_imediata,  ")
            strSQL.Append("classificacoes.descricao as classif,  ")
            strSQL.Append("id_externo, n_folha, processo_id_liberado, processo_id_negado, ")
            strSQL.Append("filtro1_id, filtro2_id, filtro3_id, filtro4_id, filtro5_id ")
            strSQL.Append(", pessoas.sem_digital ")
            strSQL.Append("from pessoas, classificacoes ")
            strSQL.Append("where classificacao_id = classificacoes.id ")

            ' The identifier lookup comes first. Only when it finds no row is the same text tried
            ' as a provisional number, and that path sets GravarN_ProvisorioBloqueado for the
            ' provisional validity checks.
            lclConsultas.PreparaSelectComando(strSQL.ToString & " AND n_identificador = @matricula", 0)
            lclConsultas.Insere_Parametro("@matricula", Matricula, TiposCampos.Texto)
            sqlTabela = lclConsultas.RetornaSelectComando

            'Verifica se é um n provisório.
            If sqlTabela.Rows.Count = 0 Then
                lclConsultas.PreparaSelectComando(strSQL.ToString & " AND n_provisorio = @matricula", 0)
                lclConsultas.Insere_Parametro("@matricula", Matricula, TiposCampos.Texto)
                sqlTabela = lclConsultas.RetornaSelectComando
                'não encontrou ninguém com a matricula informada
                If sqlTabela.Rows.Count = 0 Then
                    Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Nao_encontrado'"
                    Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                    Retorno.TipoAcessoNegado = TipoAcessoNegado.MatriculaNaoEncontrado
                    ' An unknown number produces no access event, because there is no person ID to
                    ' record. Instead a general registry entry is written, naming the number, the
                    ' configured field label and the device.
                    Dim EventosRegistros As New EventosRegistros(minhaSESSAO, False)
                    Dim NomeSistemaNIdentificador As String

                    NomeSistemaNIdentificador = minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")
                    EventosRegistros.IncluirRegistro(Matricula, NomeSistemaNIdentificador & " " & minhaSESSAO.TraduzPalavra("não encontrado", False, False), Now, IDEquipamento)
                    Exit Try

                Else
                    GravarN_ProvisorioBloqueado = True
                End If
            End If

            ' This display text is only provisional. On authorisation it is rebuilt further down,
            ' and denial branches replace it with their own message.
            If xUSA_NFOLHA_MENSAGEM Then
                lclNFolha = FormataNFolhaDisplay(sqlTabela.Rows(0)("n_folha"))
                Retorno.Mensagem = lclNFolha
            Else
                Retorno.Mensagem = sqlTabela.Rows(0)("nome").ToString
            End If

            ' All later code reads Rows(0). When a number matches more than one person, the first
            ' row returned decides for everyone.
            ProcessoLiberadoID = sqlTabela.Rows(0)("processo_id_liberado")
            ProcessoNegadoID = sqlTabela.Rows(0)("processo_id_negado")

            Filtro1ByID = sqlTabela.Rows(0)("filtro1_id")
            Filtro2ByID = sqlTabela.Rows(0)("filtro2_id")
            Filtro3ByID = sqlTabela.Rows(0)("filtro3_id")
            Filtro4ByID = sqlTabela.Rows(0)("filtro4_id")
            Filtro5ByID = sqlTabela.Rows(0)("filtro5_id")

            PessoaID = sqlTabela.Rows(0)("id")

            Retorno.SemDigital = CBool(sqlTabela.Rows(0)("sem_digital").ToString)

            ' A person counts as a visitor when the classification description contains
            ' "visitante" in any letter case, for example "Visitante Temporário".
            Retorno.EhVisitante = (CStr(sqlTabela.Rows(0)("classif")).ToLower.IndexOf("visitante") <> (-1))

            If StcEquipamento.Tipo = Galnelia.Comum.Equipamentos.TiposEquipamento.Catraca Or StcEquipamento.Tipo = Galnelia.Comum.Equipamentos.TiposEquipamento.LeitoraCartaoDeProxChrono Then
                'Só de saída
                If EhSaida AndAlso Retorno.EhVisitante Then
                    If Not ViaLeitoraUrnaDigicon Then
                        Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                        Retorno.Mensagem = RetornarMensagemDisplay("MSG_Saida_Neg")
                        Retorno.TipoAcessoNegado = TipoAcessoNegado.SaidaNegada
                    End If
                End If
            End If

            With strSQL
                .Length = 0
                .Append("select fechamento_rota, tempo_maximo, rota_sem_funcao ")
                .Append(" from niveis where id = @nivel_id")
            End With

            ' This is the person's own level row. Its route closing time limits the event window
            ' used for automatic direction inference below.
            lclConsultas.PreparaSelectComando(strSQL.ToString, 0)
            lclConsultas.Insere_Parametro("@nivel_id", sqlTabela.Rows(0)("nivel_id"), TiposCampos.Inteiro)
            dtNivel = lclConsultas.RetornaSelectComando

            If (minhaSESSAO.LerConfig("Desativar_Provisorio") = "True") Then
                provisCadastroAtivo = True
            End If

            Dim UsaUrna As Integer = 0

            ' When the device collects visitor cards, UsarLote becomes True. The automatic
            ' direction block below is then skipped, and the caller's EhSaida is kept.
            If StcEquipamento.ControlarUrna And Retorno.EhVisitante Then
                UsaUrna = 1
                UsarLote = True
            End If

            ' With automatic sides, the direction is inferred and not taken from the caller. When
            ' exception devices are configured, the last confirmed and allowed event on them
            ' decides: after an entry comes an exit, otherwise an entry. Without them, the
            ' person's ultimo_acesso_entrada flag decides, the flag this method saves after
            ' authorised passages.
            If StcEquipamento.LadoAutomatico And UsaUrna = 0 Then
                UsarLote = False

                If ExcecaoRota.Length <> 0 Then
                    strSQL.Length = 0
                    strSQL.Append("SELECT tipo_acesso from eventos_acessos where negado = ")
                    strSQL.Append(lclConsultas.BooleanSQL(False))
                    strSQL.Append(" and confirmado = ")
                    strSQL.Append(lclConsultas.BooleanSQL(True))
                    strSQL.Append(" and pessoa_id = ")
                    strSQL.Append(sqlTabela.Rows(0)("id"))
                    strSQL.Append(" and equipamento_id IN ")
                    strSQL.Append(ExcecaoRota)
                    If dtNivel.Rows.Count <> 0 Then
                        ' hora is stored in seconds of the day (see StcAcesso.Hora below), and
                        ' fechamento_rota uses the same unit. Example with fechamento_rota = 21600
                        ' (06:00): at 08:00 only today's events from 06:00 count; at 03:00 all of
                        ' today's events count, plus yesterday's from 06:00.
                        If dtNivel.Rows(0)("fechamento_rota") IsNot DBNull.Value AndAlso CInt(dtNivel.Rows(0)("fechamento_rota")) >= 0 Then
                            If Segundos(Now.ToString("HH:mm:ss")) >= CInt(dtNivel.Rows(0)("fechamento_rota")) Then
                                strSQL.Append(" and data = ")
                                strSQL.Append(lclConsultas.DataSQL(Now.Date))
                                strSQL.Append(" and hora >= ")
                                strSQL.Append(dtNivel.Rows(0)("fechamento_rota").ToString)
                            Else
                                strSQL.Append(" and (data = ")
                                strSQL.Append(lclConsultas.DataSQL(Now.Date))
                                strSQL.Append(" or (data = ")
                                strSQL.Append(lclConsultas.DataSQL(Now.Date.AddDays(-1)))
                                strSQL.Append(" and hora >= ")
                                strSQL.Append(dtNivel.Rows(0)("fechamento_rota").ToString)
                                strSQL.Append("))")
                            End If
                        End If
                    End If
                    strSQL.Append(" order by data desc, hora desc, id desc")
                    dtEventosAcessos = lclConsultas.RetornaTabela(strSQL.ToString, 1, False)

                    If dtEventosAcessos.Rows.Count <> 0 Then
                        If CByte(dtEventosAcessos.Rows(0).Item(0)) = Galnelia.Comum.TiposRegistroAcesso.Entrada Then
                            EhSaida = True
                        Else
                            EhSaida = False
                        End If
                    Else
                        EhSaida = False
                    End If
                    dtEventosAcessos.Dispose()
                Else 'não for especial
                    If sqlTabela.Rows(0)("ultimo_acesso_entrada") Then
                        EhSaida = True
                    Else
                        EhSaida = False
                    End If
                End If
                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Liberado'"
                ' The direction is shown in place of the standard text only when the configured
                ' MSG_Liberado still equals the default centred "** LIBERADO **". A customised
                ' message is left untouched.
                If dtMSG_ONLINE.DefaultView(0)("valor").ToString = Galnelia.Comum.modPUBLICO.CentralizaTexto("** " & minhaSESSAO.TraduzPalavra("LIBERADO", False, False).ToUpper & " **", 16) Then
                    If EhSaida Then
                        DisplayLiberadoAlterado = Galnelia.Comum.modPUBLICO.CentralizaTexto("** " & Galnelia.Comum.modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("SAÍDA", False, False).ToUpper) & " **", 16)
                    Else
                        DisplayLiberadoAlterado = Galnelia.Comum.modPUBLICO.CentralizaTexto("** " & minhaSESSAO.TraduzPalavra("ENTRADA", False, False).ToUpper & " **", 16)
                    End If
                End If
            End If

            ' The provisional number is valid from provisorio_inicio through provisorio_fim, and
            ' both dates are inclusive. Example: if provisorio_fim is yesterday, access today is
            ' denied with MSG_N_Prov_Bloq.
            If GravarN_ProvisorioBloqueado Then
                'optei por não olhar pelo estado do n_provisório para não ter que fazer
                'outra consulta ao banco de dados.
                If Not IsDBNull(sqlTabela.Rows(0)("provisorio_inicio")) Then
                    If CDate(sqlTabela.Rows(0)("provisorio_inicio")) > DataHora.Date Then
                        Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_N_Prov_Bloq'"
                        Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                        Retorno.TipoAcessoNegado = TipoAcessoNegado.NProvisorioBloqueado
                    End If
                End If
                If Not IsDBNull(sqlTabela.Rows(0)("provisorio_fim")) Then
                    If CDate(sqlTabela.Rows(0)("provisorio_fim")) < DataHora.Date Then
                        Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_N_Prov_Bloq'"
                        Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                        Retorno.TipoAcessoNegado = TipoAcessoNegado.NProvisorioBloqueado
                    End If
                End If
            Else
                ' When the person was found by the identifier but still has a provisional number,
                ' AlterarNumero is called for the provisional number with an empty value. This
                ' happens only when the Desativar_Provisorio setting is "True".
                If Not IsDBNull(sqlTabela.Rows(0)("n_provisorio")) And provisCadastroAtivo Then
                    lclPessoas.AlterarNumero(sqlTabela.Rows(0)("id"), TiposNumero.Provisório, "", Nothing, Nothing, False)
                End If
            End If

            ' With this setting on, a person who still holds a provisional number is refused when
            ' presenting the regular identifier.
            If BloquearNIdentificador AndAlso Not GravarN_ProvisorioBloqueado Then
                If Not IsDBNull(sqlTabela.Rows(0)("n_provisorio")) Then
                    Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Bloquear_N_Iden_Com_N_Prov'"
                    Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                    Retorno.TipoAcessoNegado = TipoAcessoNegado.BloquearNIdComNProv
                End If
            End If

            ' The state checks do not stop at the first match, so a later check can overwrite the
            ' message. A Livre person skips the schedule-related checks, and is also excluded from
            ' the Ativo-only block further down.
            If CByte(sqlTabela.Rows(0)("estado")) = TipoEstadoPessoa.Bloqueado Then 'se estiver marcado o estado como bloqueado
                Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Pessoa_Bloq'"
                Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                Retorno.TipoAcessoNegado = TipoAcessoNegado.PessoaBloqueada
            End If

            If CByte(sqlTabela.Rows(0)("estado")) = TipoEstadoPessoa.Desligado Then 'se for desligado
                Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Pessoa_Deslig'"
                Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                Retorno.TipoAcessoNegado = TipoAcessoNegado.PessoaDesligada
            End If

            If CByte(sqlTabela.Rows(0)("estado")) = TipoEstadoPessoa.Livre Then 'se estiver marcado o estado como liberado
                PularTestaHorario = True
            End If

            'Verifica se tem bloqueio extra
            strSQL.Length = 0
            ' Type 0 extra blocks apply only between data_inicio and data_fim, and only within the
            ' hora_inicio to hora_fim window of each day. Sentido 0 blocks both directions; 1 and
            ' 2 block only entries or only exits, matching the current EhSaida.
            strSQL.Append("select equipamentos, hora_inicio, hora_fim, msg_display, obs from bloqueios_extras where pessoa_id = ")
            strSQL.Append(sqlTabela.Rows(0)("id").ToString)
            strSQL.Append(" and data_inicio <= ")
            strSQL.Append(lclConsultas.DataSQL(DataHora.Date))
            strSQL.Append(" and data_fim >= ")
            strSQL.Append(lclConsultas.DataSQL(DataHora.Date))
            strSQL.Append(" and (sentido = ")
            strSQL.Append(0) 'Sempre
            strSQL.Append(" or sentido = ")
            If EhSaida Then
                strSQL.Append(2) 'Saida
            Else
                strSQL.Append(1) 'Entrada
            End If
            strSQL.Append(") and tipo = ")
            strSQL.Append(CByte(0).ToString) 'Verifica apenas os que tem hora
            strSQL.Append(" order by hora_inicio")
            Using dtBloqueiosHoje As DataTable = lclConsultas.RetornaTabela(strSQL.ToString, 0, False)
                For Each dr As DataRow In dtBloqueiosHoje.Rows
                    If (Minutos(dr.Item("hora_inicio").ToString) <= Minutos(DataHora.ToString("HH:mm"))) And
                        (Minutos(dr.Item("hora_fim").ToString) >= Minutos(DataHora.ToString("HH:mm"))) Then
                        If dr.Item("equipamentos") IsNot DBNull.Value Then
                            ' A block with a device list applies only when this device's ID
                            ' appears exactly as one of the comma-separated entries. A null list
                            ' applies to every device.
                            If Array.IndexOf(dr.Item("equipamentos").ToString.Split(CChar(",")), CStr(IDEquipamento)) <> (-1) Then
                                NegadoBloqueio = True
                            End If
                        Else
                            NegadoBloqueio = True
                        End If

                        If NegadoBloqueio Then
                            If dr.Item("obs") IsNot DBNull.Value Then
                                ObsAvisoBloqueio = dr.Item("obs").ToString
                            End If

                            ' A block denial sets only the result and the block's own display
                            ' text, not TipoAcessoNegado. NegadoBloqueio later marks the event
                            ' description as an extra block.
                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                            Retorno.Mensagem = dr.Item("msg_display").ToString
                            Exit For
                        End If
                    End If
                Next
            End Using

            If Not NegadoBloqueio Then
                'Verifica se tem bloqueio negando acessos nos dias seguintes
                strSQL.Length = 0
                ' Type 1 blocks have no end date. They start at hora_inicio on data_inicio and
                ' then cover every later day in full. Example: data_inicio is today at 14:00, so
                ' an access at 13:59 passes, one at 14:00 is denied, and tomorrow all day is
                ' denied.
                strSQL.Append("select equipamentos, data_inicio, hora_inicio, msg_display, obs from bloqueios_extras where pessoa_id = ")
                strSQL.Append(sqlTabela.Rows(0)("id").ToString)
                strSQL.Append(" and data_inicio <= ")
                strSQL.Append(lclConsultas.DataSQL(DataHora.Date))
                strSQL.Append(" and (sentido = ")
                strSQL.Append(0) 'Sempre
                strSQL.Append(" or sentido = ")
                If EhSaida Then
                    strSQL.Append(2) 'Saida
                Else
                    strSQL.Append(1) 'Entrada
                End If
                strSQL.Append(") and tipo = ")
                strSQL.Append(CByte(1).ToString)
                strSQL.Append(" order by hora_inicio")
                Using dtBloqueiosFuturos As DataTable = lclConsultas.RetornaTabela(strSQL.ToString, 0, False)
                    For Each dr As DataRow In dtBloqueiosFuturos.Rows
                        If (CDate(dr.Item("data_inicio")) < DataHora.Date) OrElse (Minutos(dr.Item("hora_inicio").ToString) <= Minutos(DataHora.ToString("HH:mm"))) Then
                            If dr.Item("equipamentos") IsNot DBNull.Value Then
                                If Array.IndexOf(dr.Item("equipamentos").ToString.Split(CChar(",")), CStr(IDEquipamento)) <> (-1) Then
                                    NegadoBloqueio = True
                                End If
                            Else
                                NegadoBloqueio = True
                            End If

                            If NegadoBloqueio Then
                                If dr.Item("obs") IsNot DBNull.Value Then
                                    ObsAvisoBloqueio = dr.Item("obs").ToString
                                End If

                                Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                Retorno.Mensagem = dr.Item("msg_display").ToString
                                Exit For
                            End If
                        End If
                    Next
                End Using
            End If

            ' Validity, schedule, route, group, anti-passback and finance checks run only for an
            ' Ativo person not yet denied. All date and time limits are inclusive.
            If CByte(sqlTabela.Rows(0)("estado")) = TipoEstadoPessoa.Ativo And Not Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                If Not IsDBNull(sqlTabela.Rows(0)("validade_data_ini")) Then
                    If CDate(sqlTabela.Rows(0)("validade_data_ini")) > DataHora.Date Then
                        Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Validade'"
                        Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                        Retorno.TipoAcessoNegado = TipoAcessoNegado.ForaValidade
                    End If
                    ' On the first valid day, validade_hora_ini also applies. Example: with 08:00,
                    ' an access at 07:59 is denied and one at 08:00 passes.
                    If CDate(sqlTabela.Rows(0)("validade_data_ini")) = DataHora.Date Then
                        If Not IsDBNull(sqlTabela.Rows(0)("validade_hora_ini")) Then
                            If Minutos(CStr(sqlTabela.Rows(0)("validade_hora_ini"))) > Minutos(DataHora.ToString("HH:mm")) Then
                                Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Validade'"
                                Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                                Retorno.TipoAcessoNegado = TipoAcessoNegado.ForaValidade
                            End If
                        End If
                    End If
                End If
                If Not IsDBNull(sqlTabela.Rows(0)("validade_data_fim")) Then
                    If CDate(sqlTabela.Rows(0)("validade_data_fim")) < DataHora.Date Then
                        Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Validade'"
                        Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                        Retorno.TipoAcessoNegado = TipoAcessoNegado.ForaValidade
                    End If
                    ' On the last valid day, validade_hora_fim also applies. Example: with 18:00,
                    ' an access at 18:00 passes and one at 18:01 is denied.
                    If CDate(sqlTabela.Rows(0)("validade_data_fim")) = DataHora.Date Then
                        If Not IsDBNull(sqlTabela.Rows(0)("validade_hora_fim")) Then
                            If Minutos(CStr(sqlTabela.Rows(0)("validade_hora_fim"))) < Minutos(DataHora.ToString("HH:mm")) Then
                                Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Validade'"
                                Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                                Retorno.TipoAcessoNegado = TipoAcessoNegado.ForaValidade
                            End If
                        End If
                    End If
                End If

                If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                    ' A horario_id above 1 is checked directly by TestaHorario. A value of 1 hands
                    ' the decision to the access levels linked to this device. Lower values skip
                    ' both.
                    If CInt(sqlTabela.Rows(0)("horario_id")) > 1 Then 'se não for sempre ou nunca
                        TestaHorario(sqlTabela.Rows(0)("horario_id"), sqlTabela.Rows(0)("id"), DataHora, IDEquipamento, Funcao, EhSaida, Retorno)
                    ElseIf CInt(sqlTabela.Rows(0)("horario_id")) = 1 Then
                        RotasRetorno = RetornaListaNiveisPessoaEquipamento(PessoaID, IDEquipamento)
                        ' A person with no level covering this device is denied as restricted.
                        ' TestarNIdentificador lets the group schedules and the "-" extra releases
                        ' below treat this case specially.
                        If RotasRetorno.Count = 0 Then
                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Acesso_Restr'"
                            Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                            Retorno.TipoAcessoNegado = TipoAcessoNegado.AcessoRestrito
                            TestarNIdentificador = True
                        End If
                        ' Each level is tried in turn until one authorises. A level that denies is
                        ' followed by reassigning Retorno from respostaRotas, taken before the
                        ' loop, unless it was the last level, whose denial is the one returned.
                        respostaRotas = Retorno
                        For Contador = 0 To RotasRetorno.Count - 1
                            strSQL.Remove(0, strSQL.Length)
                            strSQL.Append("SELECT horario_id, rota_ordem from niveis_itens where nivel_id = ")
                            strSQL.Append(RotasRetorno(Contador))
                            strSQL.Append(" AND equipamento_id = ")
                            strSQL.Append(IDEquipamento)
                            dtRotasEquipamentosDoNivel = lclConsultas.RetornaTabela(strSQL.ToString, 0, False)

                            ' Each level's item for this device is expected to exist, because
                            ' Rows(0) is read directly. An item with horario_id 1 also turns off
                            ' the later anti-passback check.
                            If CInt(dtRotasEquipamentosDoNivel.Rows(0).Item("horario_id")) = 1 Then
                                PularTestaHorario = True
                            Else
                                TestaHorario(dtRotasEquipamentosDoNivel.Rows(0).Item("horario_id"), sqlTabela.Rows(0)("id"), DataHora, IDEquipamento, Funcao, EhSaida, Retorno)
                            End If

                            'Verifica a rota somente se o horário retornou OK
                            If Not UsaMiniAcesso AndAlso Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                                ' The route check applies only when this device has a position
                                ' (rota_ordem) in the level and the schedule allowed the access.
                                ' It is skipped entirely when UsaMiniAcesso is set.
                                If Not IsDBNull(dtRotasEquipamentosDoNivel.Rows(0).Item("rota_ordem")) Then
                                    With strSQL
                                        .Length = 0
                                        .Append("select fechamento_rota, tempo_maximo, rota_sem_funcao ")
                                        .Append(" from niveis where id = @nivel_id")
                                    End With

                                    lclConsultas.PreparaSelectComando(strSQL.ToString, 0)
                                    lclConsultas.Insere_Parametro("@nivel_id", RotasRetorno(Contador), TiposCampos.Inteiro)
                                    dtNivel = lclConsultas.RetornaSelectComando

                                    strSQL.Remove(0, strSQL.Length)
                                    strSQL.Append("SELECT equipamento_id from niveis_itens where nivel_id = ")
                                    strSQL.Append(RotasRetorno(Contador))
                                    strSQL.Append(" and rota_ordem is not null")
                                    dtRotas = lclConsultas.RetornaTabela(strSQL.ToString, 0, False)

                                    ' EquipRota becomes a comma-separated list of every device
                                    ' that has a route position in this level, for example "4, 9,
                                    ' 12". The last confirmed and allowed event on any of them is
                                    ' then fetched.
                                    EquipRota.Length = 0
                                    For Contador2 = 0 To (dtRotas.Rows.Count - 1)
                                        If EquipRota.Length <> 0 Then
                                            EquipRota.Append(", ")
                                        End If
                                        EquipRota.Append(dtRotas.Rows(Contador2).Item(0))
                                    Next
                                    dtRotas.Dispose()

                                    strSQL.Remove(0, strSQL.Length)
                                    EquipamentosPessoa.Remove(0, EquipamentosPessoa.Length)
                                    strSQL.Append("SELECT data, hora, equipamento_id, tipo_acesso from eventos_acessos where confirmado = ")
                                    strSQL.Append(lclConsultas.BooleanSQL(True))
                                    strSQL.Append(" and negado = ")
                                    strSQL.Append(lclConsultas.BooleanSQL(False))
                                    strSQL.Append(" and pessoa_id = ")
                                    strSQL.Append(sqlTabela.Rows(0)("id"))
                                    If dtNivel.Rows(0)("fechamento_rota") IsNot DBNull.Value AndAlso CInt(dtNivel.Rows(0)("fechamento_rota")) >= 0 Then
                                        If Segundos(Now.ToString("HH:mm:ss")) >= CInt(dtNivel.Rows(0)("fechamento_rota")) Then
                                            strSQL.Append(" and data = ")
                                            strSQL.Append(lclConsultas.DataSQL(Now.Date))
                                            strSQL.Append(" and hora >= ")
                                            strSQL.Append(dtNivel.Rows(0)("fechamento_rota").ToString)
                                        Else
                                            strSQL.Append(" and (data = ")
                                            strSQL.Append(lclConsultas.DataSQL(Now.Date))
                                            strSQL.Append(" or (data = ")
                                            strSQL.Append(lclConsultas.DataSQL(Now.Date.AddDays(-1)))
                                            strSQL.Append(" and hora >= ")
                                            strSQL.Append(dtNivel.Rows(0)("fechamento_rota").ToString)
                                            strSQL.Append("))")
                                        End If
                                    End If
                                    strSQL.Append(" and equipamento_id IN (")
                                    strSQL.Append(EquipRota)
                                    strSQL.Append(")")
                                    ' With rota_sem_funcao set, events made with a device function
                                    ' key do not count as route steps.
                                    If CBool(dtNivel.Rows(0)("rota_sem_funcao")) Then
                                        strSQL.Append(" and funcao_equipamento_id IS NULL")
                                    End If
                                    strSQL.Append(" ORDER BY DATA DESC, HORA DESC, ID DESC")
                                    dtEventosAcessos = lclConsultas.RetornaTabela(strSQL.ToString, 1, False)

                                    'Teste da rota
                                    If dtEventosAcessos.Rows.Count = 0 Then
                                        ' Without a previous route event, only position 1 may be
                                        ' used, and only for entry.
                                        If CInt(dtRotasEquipamentosDoNivel.Rows(0).Item("rota_ordem")) <> 1 Then
                                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                        Else
                                            If EhSaida Then
                                                Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                            End If
                                        End If
                                    Else
                                        dtRotas = lclConsultas.RetornaTabela("SELECT rota_ordem FROM niveis_itens where nivel_id = " & RotasRetorno(Contador) & " AND equipamento_id = " & CStr(dtEventosAcessos.Rows(0).Item("equipamento_id")), 0, False)
                                        If dtRotas.Rows.Count <> 0 Then
                                            ' When the last event's device has a different
                                            ' position, the sequence must be continuous. For an
                                            ' entry, the last event must have been an entry at
                                            ' position current − 1. For an exit, it must have been
                                            ' an exit at position current + 1. Example on route
                                            ' 1→2→3: entry at 2 after entry at 1 passes, and exit
                                            ' at 2 after exit at 3 passes. Equal positions are
                                            ' accepted.
                                            If CInt(dtRotas.Rows(0).Item("rota_ordem")) <> CInt(dtRotasEquipamentosDoNivel.Rows(0).Item("rota_ordem")) Then
                                                'Primeiramente validamos pela ordem, a entrada.
                                                If EhSaida Then
                                                    'evento de acesso confirmado é uma entrada
                                                    If CByte(dtEventosAcessos.Rows(0).Item("tipo_acesso")) = Galnelia.Comum.TiposRegistroAcesso.Entrada Then
                                                        If CInt(dtRotas.Rows(0).Item("rota_ordem")) <> CInt(dtRotasEquipamentosDoNivel.Rows(0).Item("rota_ordem")) Then
                                                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                                        End If
                                                    Else
                                                        If CInt(dtRotas.Rows(0).Item("rota_ordem")) - 1 <> CInt(dtRotasEquipamentosDoNivel.Rows(0).Item("rota_ordem")) Then
                                                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                                        End If
                                                    End If
                                                Else
                                                    If CByte(dtEventosAcessos.Rows(0).Item("tipo_acesso")) = Galnelia.Comum.TiposRegistroAcesso.Saida Then
                                                        If CInt(dtRotas.Rows(0).Item("rota_ordem")) <> CInt(dtRotasEquipamentosDoNivel.Rows(0).Item("rota_ordem")) Then
                                                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                                        End If
                                                    Else
                                                        If CInt(dtRotas.Rows(0).Item("rota_ordem")) + 1 <> CInt(dtRotasEquipamentosDoNivel.Rows(0).Item("rota_ordem")) Then
                                                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                        dtRotas.Dispose()
                                    End If

                                    ' Any denial reached inside the level, including one from
                                    ' TestaHorario, is reported here as out of route.
                                    If Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Rota'"
                                        Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                                        Retorno.TipoAcessoNegado = TipoAcessoNegado.ForaRota
                                    ElseIf dtEventosAcessos.Rows.Count > 0 Then
                                        'Teste do Tempo de permanência máximo
                                        If dtNivel.Rows(0)("tempo_maximo") IsNot DBNull.Value Then
                                            ' The maximum-stay limit applies only when the last
                                            ' route event has the same direction as the current
                                            ' one. The limit is counted from that event. Example:
                                            ' event on day D at hora 32400 (09:00) with
                                            ' tempo_maximo 7200 allows up to D 11:00, so an access
                                            ' at 11:30 is denied.
                                            If (CInt(dtEventosAcessos.Rows(0)("tipo_acesso")) = Galnelia.Comum.TiposRegistroAcesso.Entrada And Not (EhSaida)) Or
                                                (CInt(dtEventosAcessos.Rows(0)("tipo_acesso")) = Galnelia.Comum.TiposRegistroAcesso.Saida And EhSaida) Then
                                                DataHoraSaidaPermitida = dtEventosAcessos.Rows(0)("data")
                                                DataHoraSaidaPermitida = DataHoraSaidaPermitida.AddSeconds(dtEventosAcessos.Rows(0)("hora"))
                                                DataHoraSaidaPermitida = DataHoraSaidaPermitida.AddSeconds(dtNivel.Rows(0)("tempo_maximo"))
                                                If DataHoraSaidaPermitida < DataHora Then
                                                    modPUBLICO.GravaErro(minhaSESSAO, New Exception("6"))
                                                    Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Tempo_esgotado'"
                                                    Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                                                    Retorno.TipoAcessoNegado = TipoAcessoNegado.TempoEsgotado
                                                End If
                                            End If
                                        End If
                                    End If
                                    dtEventosAcessos.Dispose()
                                End If 'rota_ordem nulo
                            End If

                            dtRotasEquipamentosDoNivel.Dispose()

                            If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                                Exit For
                            Else
                                If Contador < RotasRetorno.Count - 1 Then
                                    'Mantém o rota ou horário que já foi verificado nas pessoas que tenham mais rotas
                                    Retorno = respostaRotas
                                End If
                            End If
                        Next Contador
                    End If 'se não for sempre ou nunca
                End If

                ' The RowFilter set here is also what the comparison on the next line reads. Group
                ' schedules are tried only for a denial caused by the missing level or by the
                ' MSG_Fora_Horario message.
                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Horario'"
                If Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado And (TestarNIdentificador Or Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString) Then
                    strSQL.Length = 0
                    strSQL.Append(cTurmas.RetornaTurmasPessoa(sqlTabela.Rows(0)("id")))
                    If strSQL.Length > 0 Then
                        ' The text returned by RetornaTurmasPessoa is placed after "id in", so it
                        ' is expected to be a parenthesised ID list. An empty result skips the
                        ' group schedules.
                        Using dtTurmasPessoas As DataTable = lclConsultas.RetornaTabela("select horario_id, equipamentos from turmas where id in " & strSQL.ToString, 0, False)
                            For Each linha In dtTurmasPessoas.Rows
                                TestaTurma = False
                                If linha.Item("equipamentos") IsNot DBNull.Value Then
                                    ' A group with no device list covers every device. A group
                                    ' without horario_id is tested but cannot change the result.
                                    ' The first group that authorises ends the loop.
                                    If cTurmas.EquipsStringToLista(linha.Item("equipamentos").ToString).Contains(IDEquipamento) Then
                                        TestaTurma = True
                                    End If
                                Else 'turma = todos
                                    TestaTurma = True
                                End If

                                If TestaTurma Then
                                    'Tem um sem horário definido?
                                    If Not linha.Item("horario_id") Is DBNull.Value Then
                                        TestaHorario(linha.Item("horario_id"), sqlTabela.Rows(0)("id"), DataHora, IDEquipamento, Funcao, EhSaida, Retorno)
                                    End If
                                End If

                                If (Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado) Then
                                    Exit For
                                End If
                            Next
                        End Using
                    End If
                End If

                ' Automatic-side devices already chose the direction from history. Unless visitor
                ' cards are being collected, they skip the anti-passback check below.
                If StcEquipamento.LadoAutomatico And Not UsarLote Then
                    PularTestaHorario = True
                End If

                ' Anti-passback: the last confirmed and allowed event on the exception devices
                ' must have the opposite direction. Two entries or two exits in a row are denied
                ' with the matching message.
                If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado And ExcecaoRota.Length <> 0 And Not PularTestaHorario Then
                    strSQL.Remove(0, strSQL.Length)
                    strSQL.Append("SELECT tipo_acesso from eventos_acessos where negado = ")
                    strSQL.Append(lclConsultas.BooleanSQL(False))
                    strSQL.Append(" and confirmado = ")
                    strSQL.Append(lclConsultas.BooleanSQL(True))
                    strSQL.Append(" and pessoa_id = ")
                    strSQL.Append(sqlTabela.Rows(0)("id"))
                    strSQL.Append(" and equipamento_id IN ")
                    strSQL.Append(ExcecaoRota)
                    strSQL.Append(" order by data desc, hora desc, id desc")
                    dtEventosAcessos = lclConsultas.RetornaTabela(strSQL.ToString, 1, False)
                    If dtEventosAcessos.Rows.Count <> 0 Then
                        If EhSaida Then
                            StcAcesso.TipoAcesso = Galnelia.Comum.TiposRegistroAcesso.Saida
                            StcAcesso.Descricao = minhaSESSAO.TraduzPalavra("Saída", False, False)
                        Else
                            StcAcesso.TipoAcesso = Galnelia.Comum.TiposRegistroAcesso.Entrada
                            StcAcesso.Descricao = minhaSESSAO.TraduzPalavra("Entrada", False, False)
                        End If
                        If CInt(dtEventosAcessos.Rows(0).Item(0)) = StcAcesso.TipoAcesso Then
                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                            If EhSaida Then
                                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Saida_Neg'"
                                Retorno.TipoAcessoNegado = TipoAcessoNegado.SaidaNegada
                            Else
                                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Entrada_Neg'"
                                Retorno.TipoAcessoNegado = TipoAcessoNegado.EntradaNegada
                            End If
                            Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                        End If
                    End If
                End If

                'Consulta Financeira
                If Not lclContasReceber.ConsultarAcesso(sqlTabela.Rows(0)("id")) Then
                    Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Consultar_Finan'"
                    Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                    Retorno.TipoAcessoNegado = TipoAcessoNegado.ConsultaFinanceira
                End If
            End If

            ' With RevistaAcessos = N, each device counts its authorised passages, and the attempt
            ' after N of them is denied for a search and resets the counter. Example with N = 3:
            ' the counter goes 0→1→2→3, and the fourth authorised read finds 3, denies and resets
            ' to 0.
            If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado And Not (StcEquipamento.RevistaAcessos = 0) Then
                For indCONFIG = 0 To (lstEQUIPAMENTOS.Count - 1)
                    If IDEquipamento = lstEQUIPAMENTOS.Item(indCONFIG).ID Then
                        If arrCONFIGS(indCONFIG).RevistaVezes >= StcEquipamento.RevistaAcessos Then
                            arrCONFIGS(indCONFIG).RevistaVezes = 0
                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Aguardar_Rev'"
                            Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                            Retorno.TipoAcessoNegado = TipoAcessoNegado.AguardarRevista
                        Else
                            arrCONFIGS(indCONFIG).RevistaVezes += 1
                        End If
                        Exit For
                    End If
                Next
            End If

            ' Room capacity: an exit lowers quantidade_atual by one unless it is already 0. An
            ' entry is denied when lotacao_maxima is null or quantidade_atual has reached it, and
            ' otherwise increases the count. Devices that control rotation leave the count
            ' unchanged here.
            If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado And Not StcEquipamento.AmbienteID = 0 Then
                Dim dtAmbientes As DataTable
                Dim QuantidadeAtual As Integer
                dtAmbientes = lclConsultas.RetornaTabela("select lotacao_maxima, quantidade_atual from ambientes where id = " & StcEquipamento.AmbienteID, 0, False)
                If dtAmbientes.Rows.Count <> 0 Then
                    QuantidadeAtual = 0
                    If Not IsDBNull(dtAmbientes.Rows(0).Item("quantidade_atual")) Then
                        QuantidadeAtual = dtAmbientes.Rows(0).Item("quantidade_atual")
                    End If

                    If EhSaida Then
                        If QuantidadeAtual <> 0 And Not StcEquipamento.ControlarGiro Then
                            lclAmbientes.SalvaQuantidadeAtual(StcEquipamento.AmbienteID, QuantidadeAtual - 1)
                        End If
                    Else
                        If IsDBNull(dtAmbientes.Rows(0).Item("lotacao_maxima")) OrElse QuantidadeAtual >= CInt(dtAmbientes.Rows(0).Item("lotacao_maxima")) Then
                            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Amb_Lotado'"
                            Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                            Retorno.TipoAcessoNegado = TipoAcessoNegado.AmbienteLotado
                        Else
                            If Not StcEquipamento.ControlarGiro Then
                                lclAmbientes.SalvaQuantidadeAtual(StcEquipamento.AmbienteID, QuantidadeAtual + 1)
                            End If
                        End If
                    End If
                End If
                dtAmbientes.Dispose()
            End If


            '-- Liberação Imediata --
            If Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado AndAlso CBool(sqlTabela.Rows(0)("liberacao_imediata")) Then
                Master = True
                Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.Autorizado
                lclPessoas.SalvaLiberacaoImediata(sqlTabela.Rows(0)("id"), False, True)
            ElseIf Master Then
                Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.Autorizado
            End If

            'libera acesso adicional
            If Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                strSQL.Remove(0, strSQL.Length)
                strSQL.Append("SELECT equipamentos, hora_inicio, hora_fim  FROM Liberacoes_Extras WHERE pessoa_id = ")
                strSQL.Append(sqlTabela.Rows(0)("id"))
                strSQL.Append(" AND data_inicio <= ")
                strSQL.Append(lclConsultas.DataSQL(DataHora.Date))
                strSQL.Append(" AND DATA_FIM >= ")
                strSQL.Append(lclConsultas.DataSQL(DataHora.Date))
                strSQL.Append(" and (sentido = ")
                strSQL.Append(0) 'Sempre
                strSQL.Append(" or sentido = ")
                If EhSaida Then
                    strSQL.Append(2) 'Saida
                Else
                    strSQL.Append(1) 'Entrada
                End If
                strSQL.Append(") order by hora_inicio")

                dtLiberacaoHoje = lclConsultas.RetornaTabela(strSQL.ToString, 0, False)
                For Contador = 0 To dtLiberacaoHoje.Rows.Count - 1
                    If (Minutos(dtLiberacaoHoje.Rows(Contador).Item("hora_inicio")) <= Minutos(DataHora.ToString("HH:mm"))) AndAlso
                        (Minutos(dtLiberacaoHoje.Rows(Contador).Item("hora_fim")) >= Minutos(DataHora.ToString("HH:mm"))) Then
                        Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.Autorizado
                        If Not IsDBNull(dtLiberacaoHoje.Rows(Contador).Item("equipamentos")) Then
                            ' A device list of "-" authorises on every device, except when the
                            ' person has no level covering this device. Otherwise the list must
                            ' contain this device's ID exactly as one comma-separated entry, for
                            ' example "3,7,12" for device 7.
                            If CStr(dtLiberacaoHoje.Rows(Contador).Item("equipamentos")) = "-" Then
                                If TestarNIdentificador Then
                                    Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                End If
                            Else
                                EquipamentosLiberacao = New String(0) {}
                                Try
                                    EquipamentosLiberacao = dtLiberacaoHoje.Rows(Contador).Item("equipamentos").ToString.Split(CChar(","))
                                Catch ex As Exception
                                    Erro = ex
                                End Try

                                If Array.IndexOf(EquipamentosLiberacao, CStr(IDEquipamento)) = (-1) Then
                                    Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                                End If
                            End If
                        End If

                        If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                            Master = True
                            Retorno.Mensagem = ""
                            Exit For
                        End If
                    End If
                Next
                dtLiberacaoHoje.Dispose()
            End If

            ' Only here does an authorisation become a concrete Entrada or Saida result, and the
            ' recorded description depends on that.
            If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                If EhSaida Then
                    Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.Saida
                Else
                    Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.Entrada
                End If

                If xUSA_NFOLHA_MENSAGEM Then
                    RazaoSocial = FormataNFolhaDisplay(sqlTabela.Rows(0)("n_folha"))
                Else
                    RazaoSocial = sqlTabela.Rows(0)("NOME")
                End If

                If Not minhaSESSAO.EhSistemaRegistrado Then
                    RazaoSocial = minhaSESSAO.TraduzPalavra("Em Demonstração", False, False)
                End If

                ' adicionado LIMITADOR de caracteres para evitar estouro do display do leitor(16 + Chr(0))
                If RazaoSocial.Length > 16 Then
                    RazaoSocial = RazaoSocial.Substring(0, 16)
                End If

                lclMensagensEspecificas = New MensagensEspecificas(minhaSESSAO)
                IDMensagemEspecifica = lclMensagensEspecificas.RetornaID(PessoaID, IDEquipamento, False)
                ' A message configured for this person and device replaces the whole display.
                ' Otherwise a due-date notice goes after the name padded to 16 characters. Without
                ' a notice, the released text is followed by the name, for example "** ENTRADA **"
                ' + "Ana".
                If IDMensagemEspecifica > 0 Then
                    DadosMensagemEspecifica = New MensagensEspecificas.stuMensagemEspecifica
                    lclMensagensEspecificas.LocalizarMensagem(IDMensagemEspecifica, DadosMensagemEspecifica)
                    Retorno.Mensagem = DadosMensagemEspecifica.Mensagem
                Else
                    Retorno.Mensagem = lclAvisosVencimento.VerificaMensagemVencimento(PessoaID)
                    If String.IsNullOrEmpty(Retorno.Mensagem) Then
                        If Not String.IsNullOrEmpty(DisplayLiberadoAlterado) Then
                            Retorno.Mensagem = DisplayLiberadoAlterado
                        Else
                            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Liberado'"
                            Retorno.Mensagem = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                        End If
                        Retorno.Mensagem &= RazaoSocial
                    Else
                        Retorno.Mensagem = RazaoSocial.PadRight(16, " "c) & Retorno.Mensagem
                    End If
                End If
            End If

            ' The event keeps the date and the whole seconds of the day. Example: 14:30:15.8 gives
            ' Hora 52215, the unit the route and anti-passback queries compare against.
            StcAcesso.Data = DataHora.Date
            StcAcesso.EquipamentoID = StcEquipamento.ID
            StcAcesso.Hora = Fix(DataHora.TimeOfDay.TotalSeconds)
            StcAcesso.Negado = (Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado)
            StcAcesso.PessoaID = sqlTabela.Rows(0)("id")
            If EhSaida Then
                StcAcesso.TipoAcesso = Galnelia.Comum.TiposRegistroAcesso.Saida
            Else
                StcAcesso.TipoAcesso = Galnelia.Comum.TiposRegistroAcesso.Entrada
            End If

            Select Case Retorno.Liberacao
                Case Galnelia.Comum.TiposRespostaOnline.Saida
                    StcAcesso.Descricao = minhaSESSAO.TraduzPalavra("Saída", False, False)
                Case Galnelia.Comum.TiposRespostaOnline.Entrada
                    StcAcesso.Descricao = minhaSESSAO.TraduzPalavra("Entrada", False, False)
                Case Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
                    ' A denial by an extra block gets a fixed prefix before the display message.
                    ' When the Gravar_Aviso_Bloq_Extra setting is "True" and the block has an
                    ' observation, that observation is stored on the person.
                    If NegadoBloqueio Then
                        StcAcesso.Descricao = minhaSESSAO.TraduzPalavra("ACESSO", False, False).ToUpper & " " & minhaSESSAO.TraduzPalavra("NEGADO", False, False) & " - " & minhaSESSAO.TraduzPalavra("Bloqueio Extra", False, False) & ": "
                        If minhaSESSAO.LerConfig("Gravar_Aviso_Bloq_Extra").Equals("True") And Not String.IsNullOrEmpty(ObsAvisoBloqueio) Then
                            lclPessoas.GravarAvisoEmObs(sqlTabela.Rows(0)("id"), ObsAvisoBloqueio)
                        End If
                    Else
                        StcAcesso.Descricao = ""
                    End If
                    StcAcesso.Descricao &= Retorno.Mensagem
            End Select

            If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                If Master Then
                    StcAcesso.Descricao &= " - Master"
                End If
                ' A pressed function key is appended as two digits, for example " - F03", and
                ' linked to the function ID that EquipsISREP returns for it.
                If Not Funcao = 255 Then
                    StcAcesso.Descricao &= " - F" & Funcao.ToString("00")
                    StcAcesso.FuncaoEquipID = EquipsISREP.RetornaID(Funcao.ToString)
                End If
            End If

            StcAcesso.Confirmado = True

            'testa Margem de segurança
            Dim LancaMargem As Boolean = True
            ' When MargemSeguranca is non-zero, an allowed and confirmed event for the same person
            ' within that many minutes before the access suppresses the new record.
            If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado And Not MargemSeguranca = 0 Then
                strSQL.Remove(0, strSQL.Length)
                strSQL.Append("SELECT id FROM eventos_ACESSOS WHERE PESSOA_ID = ")
                strSQL.Append(sqlTabela.Rows(0)("id"))
                strSQL.Append(" AND DATA = ")
                strSQL.Append(lclConsultas.DataSQL(DataHora.Date))
                strSQL.Append(" AND NEGADO = ")
                strSQL.Append(lclConsultas.BooleanSQL(False))
                strSQL.Append(" AND CONFIRMADO = ")
                strSQL.Append(lclConsultas.BooleanSQL(True))
                strSQL.Append(" AND HORA >= ")
                strSQL.Append(Segundos(DataHora.ToString("HH:mm")) - (MargemSeguranca * 60))
                strSQL.Append(" AND HORA <= ")
                strSQL.Append(Segundos(DataHora.ToString("HH:mm")))
                If lclConsultas.TemRegistros(strSQL.ToString, 0) Then
                    LancaMargem = False
                End If
            End If

            ' Authorised accesses on Digicon-firmware devices, or on devices that control
            ' rotation, are recorded unconfirmed. The matching arrCONFIGS slot keeps that pending
            ' access, and a confirmed access clears the slot.
            If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado AndAlso (Galnelia.Comum.ListaEquipamentosDisponiveis.EhFirmwareDigicon(StcEquipamento) Or StcEquipamento.ControlarGiro) Then
                StcAcesso.Confirmado = False
            End If

            'verifica se o ID esta na lista
            For indCONFIG = 0 To (lstEQUIPAMENTOS.Count - 1)
                If IDEquipamento = lstEQUIPAMENTOS.Item(indCONFIG).ID Then
                    If Not StcAcesso.Confirmado Then
                        arrCONFIGS(indCONFIG).AcessoGiro = StcAcesso
                    Else
                        arrCONFIGS(indCONFIG).AcessoGiro = Nothing
                    End If

                    Exit For
                End If
            Next

            ' A device set to ignore one direction skips writing the event for that direction. The
            ' access is still evaluated and answered.
            If Not StcEquipamento.IgnorarRegistro = 0 Then
                If EhSaida And StcEquipamento.IgnorarRegistro = Galnelia.Comum.Equipamentos.TiposIgnorarRegistro.Saida Then
                    LancaMargem = False
                ElseIf Not EhSaida And StcEquipamento.IgnorarRegistro = Galnelia.Comum.Equipamentos.TiposIgnorarRegistro.Entrada Then
                    LancaMargem = False
                End If
            End If

            ' On an authorised visitor exit, on a device set to deactivate visitors and not
            ' controlling rotation, the visitor's number is removed with AlterarNumero. This
            ' happens only when validade_data_fim is set and is not after today. The flag change
            ' affects only this local copy of the device.
            If Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.Saida And StcEquipamento.DesativarVisitantes And Not StcEquipamento.ControlarGiro AndAlso Retorno.EhVisitante Then
                If Not IsDBNull(sqlTabela.Rows(0)("validade_data_fim")) Then
                    If CDate(sqlTabela.Rows(0)("validade_data_fim")) > Now.Date Then
                        StcEquipamento.DesativarVisitantes = False
                    End If
                Else
                    StcEquipamento.DesativarVisitantes = False
                End If

                If StcEquipamento.DesativarVisitantes Then
                    lclPessoas.AlterarNumero(sqlTabela.Rows(0)("id"), TiposNumero.Nenhum, "", Nothing, Nothing, False)
                End If
            End If

            If ESPECIAL_OBVALIA_ATLAS Then
                StcAcesso.Descricao = "Carregado"
            End If

            ' Every access that reaches this point is written once, unless the safety margin or
            ' IgnorarRegistro has turned LancaMargem off. Denials are written too, with Negado
            ' set.
            If LancaMargem Then
                'grava o acesso
                lclAcessos.IncluirAcessos(StcAcesso)
            End If

            'atualiza a data e a hora do último acesso
            If Retorno.Liberacao <> Galnelia.Comum.TiposRespostaOnline.NaoAutorizado Then
                ' Saving the direction here feeds the ultimo_acesso_entrada flag that the
                ' automatic-side inference reads on the next access. It is skipped where the
                ' rotation is still pending confirmation.
                If StcEquipamento.LadoAutomatico Then
                    If (Not StcEquipamento.ControlarGiro) AndAlso (Not Galnelia.Comum.ListaEquipamentosDisponiveis.EhFirmwareDigicon(StcEquipamento)) Then
                        lclPessoas.SalvaUltimoAcessoEntrada(sqlTabela.Rows(0)("id"), Not EhSaida)
                    End If
                End If
            End If

            ' Listeners of RegistroOnline get the device, the person data with null identifier and
            ' RG turned into empty text, the photo, and the display message before accents are
            ' removed.
            If ExibirDadosOnline Then
                DadosOnline = New stuDADOSONLINE
                DadosOnline.EquipamentoId = IDEquipamento
                DadosOnline.EquipamentoCodigo = StcEquipamento.Codigo
                DadosOnline.EquipamentoDescricao = StcEquipamento.Descricao
                DadosOnline.PessoaID = sqlTabela.Rows(0)("id")
                If IsDBNull(sqlTabela.Rows(0)("n_identificador")) Then
                    DadosOnline.PessoaNIdentificador = ""
                Else
                    DadosOnline.PessoaNIdentificador = sqlTabela.Rows(0)("n_identificador")
                End If
                DadosOnline.PessoaNome = sqlTabela.Rows(0)("nome")
                DadosOnline.PessoaClassificacao = sqlTabela.Rows(0)("classif")
                If IsDBNull(sqlTabela.Rows(0)("rg")) Then
                    DadosOnline.PessoaRG = ""
                Else
                    DadosOnline.PessoaRG = sqlTabela.Rows(0)("rg")
                End If
                DadosOnline.PessoaFoto = lclPessoas.AbreFoto(sqlTabela.Rows(0)("id"), 1)
                DadosOnline.Mensagem = Retorno.Mensagem
                DadosOnline.Resposta = Retorno.Liberacao
                RaiseEvent RegistroOnline(DadosOnline)
            End If

            ' Accents are removed and the text is padded to 32 characters, the two 16-character
            ' display lines. Longer text is left as it is.
            Retorno.Mensagem = Galnelia.Comum.modPUBLICO.Tira_Acentos(Retorno.Mensagem)
            If Retorno.Mensagem.Length < 32 Then Retorno.Mensagem = Retorno.Mensagem.PadRight(32)

            dtNivel.Dispose()
            sqlTabela.Dispose()
        Catch ex As Exception
            ' Any exception while deciding becomes a denial with a two-line "ACESSO NEGADO / Falha
            ' Servidor" text. GerouException is raised and ReiniciarServicoOnline is called, and
            ' the person data gathered so far still goes to VerificaProcesso.
            Retorno.Liberacao = Galnelia.Comum.TiposRespostaOnline.NaoAutorizado
            Retorno.Mensagem =
                CentralizaTexto(minhaSESSAO.TraduzPalavra("ACESSO", False, False).ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO", False, False).ToUpper, 16) &
                CentralizaTexto(minhaSESSAO.TraduzPalavra("Falha", False, False) & " " & minhaSESSAO.TraduzPalavra("Servidor", False, False), 16)
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

        ' This call runs after every path, including the early Exit Try exits and the exception
        ' handler. It receives the final verdict with the process and filter IDs that were read.
        VerificaProcesso(Retorno, ProcessoLiberadoID, ProcessoNegadoID, ProcessoLiberadoByID, ProcessoNegadoByID, PessoaID, Filtro1ByID, Filtro2ByID, Filtro3ByID, Filtro4ByID, Filtro5ByID)

        Return Retorno

    End Function

End Class
