' Decides whether a person's online access attempt falls inside an allowed time range of their
' schedule, and applies that range's extra rules. TestaHorario chooses the schedule, collects
' either the weekday items or the items of the current cycle of a rotating scale, and finds the
' first item covering the current minute. It then applies access-count limits, entry/exit blocking
' and, when any item defines a minimum time, TestaIntervaloCurto. Every result goes into the ByRef
' RespostaOnline structure, which starts as denied and is overwritten as checks pass or fail. On
' any exception, access is denied and ReiniciarServicoOnline stops the timer and starts the
' reconnect program.
Imports Galnelia.Comum
Imports System.Text
Imports Galnelia.DBA
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.Threading
Imports Galnelia.Comum.Acessos
Imports System.Windows.Forms
Imports System.Timers

Partial Public Class ComunicacaoOnline
    Implements Galnelia.Comum.IWCFServicoOnline

    ''' <summary>
    ''' Stops and disposes tmrDIGITAIS and clears the field so it cannot fire again, then launches
    ''' reconectar_online.exe from the application path only when no process with that name is
    ''' running, so repeated errors do not start duplicate instances.
    ''' </summary>
    Private Sub ReiniciarServicoOnline()
        If tmrDIGITAIS IsNot Nothing Then
            tmrDIGITAIS.Stop()
            tmrDIGITAIS.Dispose()
            tmrDIGITAIS = Nothing
        End If

        ' GetProcessesByName expects the process name without the .exe extension.
        Dim prcs() = Process.GetProcessesByName("reconectar_online")

        If prcs.Length = 0 Then
            Shell(minhaSESSAO.CaminhoApp & "reconectar_online.exe")
        End If
    End Sub

    ''' <summary>
    ''' Filters the shared DefaultView of dtMSG_ONLINE by message name and returns the first row's
    ''' valor. The filter stays set on the view after the call. If no row has that name, Item(0)
    ''' throws, and inside TestaHorario that lands in the Catch block.
    ''' </summary>
    Private Function RetornarMensagemDisplay(ByVal nomeMensagem As String) As String
        dtMSG_ONLINE.DefaultView.RowFilter = "nome = '" & nomeMensagem & "'"
        Return dtMSG_ONLINE.DefaultView.Item(0).Item("valor").ToString
    End Function

    ''' <summary>
    ''' Fills RespostaOnline for an attempt at DataHora on device IDEquipamento. Saida tells whether
    ''' the attempt is an exit. Funcao is a device function code that can replace IDHorario.
    ''' </summary>
    Private Sub TestaHorario(ByVal IDHorario As Integer, ByVal IDPessoa As Integer, ByVal DataHora As Date, ByVal IDEquipamento As Integer, ByVal Funcao As Byte, ByVal Saida As Boolean, ByRef RespostaOnline As stuRESPOSTA_ONLINE)
        Dim Data As Date
        Dim TamanhoEscala As Integer
        Dim Dat As DataTable

        'Testa o horario
        Dim consulta As New Consultas(minhaSESSAO)
        Dim SQL As String
        Dim EscalaCiclos As String()
        Dim Equipamentos As String

        Dim DatAux As DataTable
        Dim LinhaCont As Integer, Cont As Integer, CicloEncontrado As Integer, DiasCont As Integer, DiasCiclo As Integer, DiffDias As Integer
        Dim NovoHorario As Integer
        SQL = ""

        Dim HorariosItens As New HorariosItens(minhaSESSAO)

        Try

            'Primeiro assume o valor padrão
            RespostaOnline.Liberacao = TiposRespostaOnline.Negado
            RespostaOnline.Mensagem = RetornarMensagemDisplay("MSG_Fora_Horario")
            ' If no item covers the current time, the loop below never overwrites these values, so
            ' the answer stays an out-of-hours denial.
            RespostaOnline.TipoAcessoNegado = Comum.TipoAcessoNegado.ForaHorario

            ' For any function code other than 255, the schedule linked to this person and
            ' function replaces the IDHorario argument, but only when such a link exists.
            If Funcao <> 255 Then
                Using d As DataTable = consulta.RetornaTabela($"select phf.horario_id from pessoas_hor_funcoes phf, equipamentos_funcoes f where phf.pessoa_id = {IDPessoa} and f.id = phf.funcao_id and f.codigo = {Funcao}", 0, False)
                    If d.Rows.Count > 0 Then
                        IDHorario = d.Rows(0).Item("horario_id")
                    End If
                End Using
            End If

            ' Rows(0) below assumes the schedule exists; an empty result throws and is handled by
            ' the Catch. A NULL size leaves TamanhoEscala at 0, which selects the weekday mode.
            consulta.PreparaSelectComando("SELECT escala_tamanho, escala_data from horarios where id = @horario_id", 0)
            consulta.Insere_Parametro("@horario_id", IDHorario, TiposCampos.TC_INTEIRO)

            Dim dtESCALA As DataTable = consulta.RetornaSelectComando

            If Not IsDBNull(dtESCALA.Rows(0).Item("escala_tamanho")) Then
                TamanhoEscala = dtESCALA.Rows(0).Item("escala_tamanho")
            End If

            If Not IsDBNull(dtESCALA.Rows(0).Item("escala_data")) Then
                Data = dtESCALA.Rows(0).Item("escala_data")
            End If

            dtESCALA.Dispose()

            ' Size 0 means a plain weekly schedule. Items are filtered by the column
            ' Horario_semana returns for the date's weekday being true, ordered by start time.
            If TamanhoEscala = 0 Then
                'Horário padrão
                SQL = "SELECT HORARIOS_ITENS.* from horarios,horarios_itens WHERE horarios_itens.horario_id =  horarios.id AND horarios.id = " & IDHorario & " AND " & _
                      Horario_semana(DataHora.Date, minhaSESSAO) & " = " & consulta.BooleanSQL(True) & " order by INICIO"
            Else
                ' For a rotating scale, this is the number of days between the scale's start date
                ' and the attempt date.
                DiffDias = DataHora.Date.Subtract(Data).Days

                ' Gives the 1-based day within the scale. Example: size 7, start 10 days earlier:
                ' 10 Mod 7 = 3, so DiasCont = 4.
                DiasCont = (DiffDias Mod TamanhoEscala) + 1 'Qual dia da escala deve montar

                ' VB Mod keeps the sign of the dividend. Example: DiffDias -3, size 7: -3 Mod 7 =
                ' -3, plus 1 gives -2, and 7 + (-2) = 5, the fifth day.
                If DiffDias < 0 Then DiasCont = TamanhoEscala + DiasCont

                ' Lists each cycle with its length in days, ordered by cycle. Rows(0) below
                ' requires the schedule to have at least one item.
                SQL = "select distinct ciclo, dias_escala from horarios_itens where horario_id = " & IDHorario & " order by ciclo"

                DatAux = consulta.RetornaTabela(SQL, 0, False)

                DiasCiclo = 1 'Dias do ciclo
                CicloEncontrado = DatAux.Rows(0).Item("ciclo")
                LinhaCont = 0


                ' Walks scale days 1 to DiasCont and moves to the next cycle row once dias_escala
                ' days are used. Example: cycle A has 2 days, cycle B has 3, DiasCont 4. At Cont
                ' 3, DiasCiclo 3 exceeds 2, so the walk moves to B. At Cont 4, B is chosen.
                For Cont = 1 To TamanhoEscala 'qual ciclo deve aparecer

                    ' When the scale runs past the last listed cycle, the walk stops and
                    ' CicloEncontrado keeps the first cycle.
                    If LinhaCont >= DatAux.Rows.Count Then ' Numero do ciclo é maior do que o numero de ciclos existentes deveria parar
                        Exit For
                    End If

                    If DiasCiclo > DatAux.Rows(LinhaCont).Item("dias_escala") Then
                        DiasCiclo = 1
                        LinhaCont += 1
                        If LinhaCont >= DatAux.Rows.Count Then Exit For
                    End If

                    If Cont = DiasCont Then 'Achou o ciclo 
                        CicloEncontrado = DatAux.Rows(LinhaCont).Item("ciclo")
                        Exit For
                    End If

                    DiasCiclo += 1
                Next

                DatAux.Dispose()

                ' Loads only the items of the chosen cycle, ordered by start time.
                SQL = "SELECT HORARIOS_ITENS.* from horarios_itens WHERE " &
                                        "horario_id = " & IDHorario & " AND horarios_itens.ciclo = " & CicloEncontrado & " order by inicio"
            End If

            Dat = consulta.RetornaTabela(SQL, 0, False)

            ' Becomes true if any item of the day or cycle has a minimum time, not only the item
            ' that matches. That alone decides whether TestaIntervaloCurto runs later.
            Dim ComTempoMinimo As Boolean = False

            For Each dr As DataRow In Dat.Rows
                If dr.Item("t_minimo_tempo") IsNot DBNull.Value Then
                    ComTempoMinimo = True
                    Exit For
                End If
            Next

            ' Ranges are inclusive at both ends and compared in minutes. Because of the Exit For
            ' at the end of this block, only the first matching item in start order is used.
            For i As Integer = 0 To Dat.Rows.Count - 1
                If Minutos(Dat.Rows(i).Item("Inicio")) <= Minutos(DataHora.ToString("HH:mm")) AndAlso Minutos(Dat.Rows(i).Item("fim")) >= Minutos(DataHora.ToString("HH:mm")) Then
                    RespostaOnline.Liberacao = TiposRespostaOnline.Liberado
                    RespostaOnline.Mensagem = ""

                    ' The link list is a parenthesized, comma-separated list of device ids. An
                    ' empty list means the item applies to every device, so encontrou stays True.
                    Equipamentos = HorariosItens.RetornaLigacoesEquipamentos(Dat.Rows(i).Item("id"))

                    Dim encontrou As Boolean = True

                    Dim retiraSpace() As String

                    If Not String.IsNullOrEmpty(Equipamentos) Then

                        encontrou = False

                        retiraSpace = Equipamentos.Replace("(", "").Replace(")", "").Replace(" ", "").Split(",")

                        For Each s1 As String In retiraSpace
                            ' A piece that is not numeric makes Integer.Parse throw, which leads
                            ' to the denial in the Catch.
                            If IDEquipamento = Integer.Parse(s1) Then
                                encontrou = True
                                Exit For
                            End If
                        Next


                        ' The parenthesized list is reused as an SQL IN filter, so the counts
                        ' below consider only accesses on this item's devices.
                        Equipamentos = " and equipamento_id in " & Equipamentos

                    End If

                    ' The limit check runs only when the device qualifies. A NULL or 0 limit means
                    ' unlimited.
                    If encontrou = True AndAlso Not IsDBNull(Dat.Rows(i)("limite_acessos")) AndAlso CInt(Dat.Rows(i)("limite_acessos")) <> 0 Then
                        'Analisa o limite do acesso
                        Select Case CType(Dat.Rows(i)("tipo_limite"), LimiteAcessos)
                            Case LimiteAcessos.Diario
                                ' Diario counts today's confirmed, non-denied accesses whose hora,
                                ' in seconds, lies within the item's range.
                                SQL = "SELECT count(id) FROM eventos_acessos where confirmado = " & consulta.BooleanSQL(True) &
                                          " AND negado = " & consulta.BooleanSQL(False) &
                                          " and pessoa_id = " & IDPessoa &
                                          " and data = " & consulta.DataSQL(DataHora.Date) &
                                          " and hora >= " & Segundos(Dat.Rows(i)("inicio")) &
                                          " and hora <= " & Segundos(Dat.Rows(i)("fim")) & Equipamentos

                            Case LimiteAcessos.Semanal
                                ' Weeks start on Monday. Sunday (weekday 1) goes back 6 days, and
                                ' other days go back weekday minus 2. Example: Wednesday is
                                ' weekday 4, so the date goes back 2 days to Monday.
                                If Weekday(DataHora, FirstDayOfWeek.Sunday) = 1 Then
                                    Data = DataHora.Date.AddDays(-6)
                                Else
                                    Data = DataHora.Date.AddDays(-1 * (Weekday(DataHora, FirstDayOfWeek.Sunday) - 2))
                                End If

                                SQL = "SELECT count(id) FROM eventos_acessos where confirmado = " & consulta.BooleanSQL(True) &
                                         " AND negado = " & consulta.BooleanSQL(False) &
                                         " and pessoa_id = " & IDPessoa &
                                         " and (data BETWEEN " & consulta.DataSQL(Data.Date) & " AND " & consulta.DataSQL(DataHora.Date) & ")" &
                                         " and hora >= " & Segundos(Dat.Rows(i)("inicio")) &
                                         " and hora <= " & Segundos(Dat.Rows(i)("fim")) & Equipamentos
                            Case LimiteAcessos.Mensal
                                ' Moves to the first day of the month. Example: day 17 gives
                                ' AddDays(-16).
                                Data = DataHora.Date.AddDays(-1 * DataHora.Day + 1)
                                SQL = "SELECT count(id) FROM eventos_acessos where confirmado = " & consulta.BooleanSQL(True) &
                                          " AND negado = " & consulta.BooleanSQL(False) &
                                          " and pessoa_id = " & IDPessoa &
                                          " and (data BETWEEN " & consulta.DataSQL(Data.Date) & " AND " & consulta.DataSQL(DataHora.Date) & ")" &
                                          " and hora >= " & Segundos(Dat.Rows(i)("inicio")) &
                                          " and hora <= " & Segundos(Dat.Rows(i)("fim")) & Equipamentos
                            ' Dias counts the distinct days this week, from Monday to yesterday,
                            ' that already have an access in the range. Today is excluded, so a
                            ' limit of 3 denies once three earlier days were used.
                            Case LimiteAcessos.Dias
                                SQL = ""
                                If Weekday(DataHora, FirstDayOfWeek.Sunday) = 1 Then
                                    Data = DataHora.Date.AddDays(-6)
                                Else
                                    Data = DataHora.Date.AddDays(-1 * (Weekday(DataHora, FirstDayOfWeek.Sunday) - 2))
                                End If

                                SQL = " (SELECT distinct data FROM eventos_acessos where confirmado = " & consulta.BooleanSQL(True) &
                                         " AND negado = " & consulta.BooleanSQL(False) &
                                         " and pessoa_id = " & IDPessoa &
                                         " and (data BETWEEN " & consulta.DataSQL(Data.Date) & " AND " & consulta.DataSQL(DataHora.Date.AddDays(-1)) & ")" &
                                         " and hora >= " & Segundos(Dat.Rows(i)("inicio")) &
                                         " and hora <= " & Segundos(Dat.Rows(i)("fim")) & Equipamentos & ")"

                                SQL = "select count(x.data) from " & SQL & " x"
                        End Select

                        ' The count is in the first cell. Example: limit 2 and count 2 gives a
                        ' denial.
                        Dim dMIN As DataTable = consulta.RetornaTabela(SQL, 0, False)
                        If CInt(dMIN.Rows(0).Item(0)) >= CInt(Dat.Rows(i)("limite_acessos")) Then
                            RespostaOnline.Liberacao = TiposRespostaOnline.Negado
                            RespostaOnline.Mensagem = RetornarMensagemDisplay("MSG_Acesso_Limit")
                            RespostaOnline.TipoAcessoNegado = Comum.TipoAcessoNegado.LimiteAcessoExcedido
                        End If

                        dMIN.Dispose()

                    End If

                    ' A value of 1 blocks exits and 2 blocks entries. Other positive values leave
                    ' the current result unchanged. The check runs after the limit check, so its
                    ' message replaces any limit message.
                    If Not Dat.Rows(i).Item("liberar") Is DBNull.Value AndAlso CType(Dat.Rows(i).Item("liberar"), Integer) > 0 Then

                        If CType(Dat.Rows(i).Item("liberar"), Integer) = 1 And Saida = True Then
                            RespostaOnline.Liberacao = TiposRespostaOnline.Negado
                            RespostaOnline.Mensagem = RetornarMensagemDisplay("MSG_Saida_Neg")
                            RespostaOnline.TipoAcessoNegado = Comum.TipoAcessoNegado.SaidaNegada
                        ElseIf CType(Dat.Rows(i).Item("liberar"), Integer) = 2 And Saida = False Then
                            RespostaOnline.Liberacao = TiposRespostaOnline.Negado
                            RespostaOnline.Mensagem = RetornarMensagemDisplay("MSG_Entrada_Neg")
                            RespostaOnline.TipoAcessoNegado = Comum.TipoAcessoNegado.EntradaNegada
                        End If

                    End If

                    ' The minimum-interval test runs only while access is still granted.
                    If RespostaOnline.Liberacao <> TiposRespostaOnline.Negado And ComTempoMinimo Then

                        'Caso ainda não tenha fechado

                        Dim HorariosItens2 As New HorariosItens(minhaSESSAO)
                        Dim ListaEquipamentosTempoMinimoAux As String() = Nothing
                        ' The minimum-time rule has its own device list. Substring removes the
                        ' surrounding parentheses before splitting.
                        Dim ListaEquipamentosTempoMinimo As String = HorariosItens2.RetornaLigacoesEquipamentosTempoMinimo(Dat.Rows(i).Item("id"))

                        If Not String.IsNullOrEmpty(ListaEquipamentosTempoMinimo) Then
                            'Ja retira os "( )"
                            ListaEquipamentosTempoMinimoAux = ListaEquipamentosTempoMinimo.Substring(1, ListaEquipamentosTempoMinimo.Length - 2).Split(",")

                            ' When the device is not in the minimum-time list, the loop ends with
                            ' access still granted and no interval check.
                            If Array.IndexOf(ListaEquipamentosTempoMinimoAux, CStr(IDEquipamento)) = -1 Then Exit For
                        End If

                        ' Passes the whole item table and the list with its parentheses still on,
                        ' which may be empty, so TestaIntervaloCurto can rebuild the SQL filter.
                        TestaIntervaloCurto(DataHora, IDPessoa, IDHorario, Saida, Dat, RespostaOnline, ListaEquipamentosTempoMinimo)

                    End If

                    Exit For
                End If
            Next

            Dat.Dispose()

        Catch ex As Exception
            ' An error denies access; the message keeps whatever value it had when the error occurred.
            RespostaOnline.Liberacao = TiposRespostaOnline.Negado
            ' The exception goes to subscribers before the service restarts.
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try


    End Sub

    ''' <summary>
    ''' Looks up the person's latest confirmed, non-denied access up to today, optionally only on
    ''' the listed devices, and finds the item whose range held it. It denies the attempt if the
    ''' attempt comes sooner than TMinimoTempo minutes after that access, subject to the direction
    ''' and in-range settings.
    ''' </summary>
    Private Sub TestaIntervaloCurto(ByVal DataHora As Date, ByVal IDPessoa As Integer, ByVal IDHorario As Integer, ByVal Saida As Boolean, ByVal dtHORARIOS As DataTable, ByRef RespostaOnline As stuRESPOSTA_ONLINE, ByVal listaEquipamentos As String)
        Dim UltimoAcessoTipo As stuACESSO = Nothing
        Dim HorarioEscala As HorariosItens.stuHORARIOITENS = Nothing

        Dim HoraAcesso As String

        Dim s As New StringBuilder
        Dim DataHoraUltimoAcesso As DateTime
        Dim UltimoSegundos As String
        Dim Dentro As Boolean
        Dim TestaCurto As Boolean

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)

        s.Append("select id, hora, data, tipo_acesso from eventos_acessos where pessoa_id = ")
        s.Append(IDPessoa.ToString)
        s.Append(" and negado = ")
        s.Append(db.BooleanSQL(False))
        s.Append(" and confirmado = ")
        s.Append(db.BooleanSQL(True))
        s.Append(" and data <= ")
        s.Append(db.DataSQL(DataHora.Date))

        If Not String.IsNullOrEmpty(listaEquipamentos) Then
            ' No space is needed after "in" because the list begins with "(".
            s.Append(" and equipamento_id in")
            s.Append(listaEquipamentos)
        End If

        ' Sorting newest first makes row 0 the latest access.
        s.Append(" order by data desc, hora desc ")

        Dim dt As DataTable = db.RetornaTabela(s.ToString, 1)

        ' With no earlier access there is nothing to compare, and RespostaOnline is left as it is.
        If dt.Rows.Count = 0 Then Exit Sub

        UltimoAcessoTipo.Hora = dt.Rows(0).Item("hora")
        UltimoAcessoTipo.Data = dt.Rows(0).Item("data")
        UltimoAcessoTipo.TipoAcesso = dt.Rows(0).Item("tipo_acesso")

        ' HoraSegundos yields "HH:mm:ss". Its first five characters give a zero-padded "HH:mm"
        ' that compares correctly as text against inicio and fim.
        HoraAcesso = HoraSegundos(UltimoAcessoTipo.Hora).Substring(0, 5)

        'Achar a faixa
        For Each rw As DataRow In dtHORARIOS.Rows
            ' Looks for the item containing the last access. If that item has no minimum time,
            ' only Inicio and Fim are set and TMinimoTempo stays at its default.
            If Not rw.Item("inicio") Is DBNull.Value And Not rw.Item("fim") Is DBNull.Value AndAlso (HoraAcesso >= rw.Item("inicio").ToString And HoraAcesso <= rw.Item("fim").ToString) Then
                With HorarioEscala
                    .Inicio = rw.Item("inicio").ToString
                    .Fim = rw.Item("fim").ToString

                    If rw.Item("t_minimo_tempo") Is DBNull.Value Then
                        Exit For
                    End If

                    .TMinimoTempo = rw.Item("t_minimo_tempo")
                    .TMinimoSentido = rw.Item("t_minimo_sentido")
                    .TMinimoForaFaixa = rw.Item("t_minimo_fora_faixa")
                End With
                Exit For
            End If
        Next

        UltimoSegundos = HoraSegundos(UltimoAcessoTipo.Hora)

        ' Rebuilds the last access moment from its date and the hour, minute and second parts of
        ' the "HH:mm:ss" text.
        DataHoraUltimoAcesso = New DateTime(UltimoAcessoTipo.Data.Year, UltimoAcessoTipo.Data.Month, UltimoAcessoTipo.Data.Day, UltimoSegundos.Substring(0, 2), UltimoSegundos.Substring(3, 2), UltimoSegundos.Substring(6, 2))

        Dentro = False
        TestaCurto = False

        ' Dentro means the rule applies. When TMinimoForaFaixa is false, it applies only if the
        ' current time is within the item's range. When it is true, it always applies.
        If Not HorarioEscala.TMinimoForaFaixa Then
            If DataHora.ToString("HH:mm") >= HorarioEscala.Inicio And DataHora.ToString("HH:mm") <= HorarioEscala.Fim Then
                Dentro = True
            End If
        Else
            Dentro = True
        End If

        ' For a direction-specific rule, the last access must also fall in the range. With
        ' QualquerSentido, TestaCurto stays False and Dentro alone decides.
        If HorarioEscala.TMinimoSentido <> HorariosItens.TSentidoTempoMinimo.QualquerSentido And Dentro = True Then
            If HoraAcesso >= HorarioEscala.Inicio And HoraAcesso <= HorarioEscala.Fim Then
                TestaCurto = True
            Else
                TestaCurto = False
            End If
        End If

        If TestaCurto = True Then
            ' EntradaSaida applies only to an exit after an entry, and SaidaEntrada only to an
            ' entry after an exit. Any other pairing clears Dentro, so the attempt is allowed.
            If HorarioEscala.TMinimoSentido = HorariosItens.TSentidoTempoMinimo.EntradaSaida Then
                If UltimoAcessoTipo.TipoAcesso = Comum.TiposRegistroAcesso.Entrada And Saida = True Then
                    Dentro = True
                Else
                    Dentro = False
                End If
            End If

            If HorarioEscala.TMinimoSentido = HorariosItens.TSentidoTempoMinimo.SaidaEntrada Then
                If UltimoAcessoTipo.TipoAcesso = Comum.TiposRegistroAcesso.Saida And Saida = False Then
                    Dentro = True
                Else
                    Dentro = False
                End If
            End If
        End If

        If Dentro = True Then
            ' Example: TMinimoTempo 5, last access 10:00:00, attempt 10:03:30. 210 seconds is
            ' under 300, so the attempt is denied. The 60L literal makes the product a Long.
            If (DataHora - DataHoraUltimoAcesso).TotalSeconds < HorarioEscala.TMinimoTempo * 60L Then
                RespostaOnline.Liberacao = TiposRespostaOnline.Negado
                RespostaOnline.Mensagem = RetornarMensagemDisplay("MSG_Interv_curto")
                RespostaOnline.TipoAcessoNegado = Comum.TipoAcessoNegado.TempoMinimoCurto
            End If
        End If

    End Sub


End Class
