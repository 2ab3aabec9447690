' Imports a receive and send path for access devices that are driven by external programs, a
' dispatcher for device-specific messages, and helpers for biometric types. RecebeDadosCadModelos
' runs the configured receive program and parses its fixed-width output file using column
' positions from the model row. It inserts each valid line, then hands the batch to
' ProcessaRegistrosOffline. EnviaDadosModelo writes hor_sai.txt and fun_sai.txt next to the
' configured send program and then runs it. EnviaMensagensEspeficicas marks the equipment as
' communicating, disconnects it if it is online, forwards the call to a server or to a brand
' driver, and undoes the marking in Finally. The event handlers relay driver messages through
' MensagemEquipamento.
Imports System.ServiceModel
Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos
Imports System.IO
Imports System.Text

Partial Public Class ComunicacaoOffline
    Implements IDisposable

    ''' <summary>
    ''' Returns a response whose RegistrosProcessados counts the lines that passed validation;
    ''' rejections found later by ProcessaRegistrosOffline go into dtREJEITADOS.
    ''' </summary>
    Private Function RecebeDadosCadModelos(ByRef stEQUIP As stuEQUIPAMENTO,
                                       Optional ByRef dtREJEITADOS As DataTableRejeitados = Nothing) As stuRESPOSTA_OFFLINE

        Dim objCon As New Consultas(minhaSESSAO)
        Dim stOFFLINE As New stuDADOSOFFLINE
        Dim strDIRAPP As String = ""
        Dim strDIRENV As String = ""
        Dim strPARAMETROS As String = ""
        Dim dtMODELO As DataTable
        Dim stRESPOSTA As New stuRESPOSTA_OFFLINE
        Dim linha As DataRow

        Dim PosDia1 As Integer
        Dim PosDia2 As Integer
        Dim PosAno1 As Integer
        Dim PosAno2 As Integer
        Dim PosMes1 As Integer
        Dim PosMes2 As Integer

        Dim strLINHA As String
        Dim strDATA As String
        Dim strMATRICULA As String = ""
        Dim strHORA As String
        Dim strEQUIPAMENTO As String
        Dim strFUNCAO As String

        'Lista de registros inseridos
        Dim lstInseridos As New List(Of stuDADOSOFFLINE)

        stOFFLINE = New Galnelia.Comum.stuDADOSOFFLINE
        Dim objABT As New ArquivoDeBatidas(minhaSESSAO)
        strDIRAPP = ""
        strDIRENV = ""

        ' The model row for the equipment type holds every setting the parser uses. Without a row,
        ' or without a program or file name, the method reports a configuration failure with
        ' ErroComunicacao False and jumps to FimProc.
        dtMODELO = objCon.RetornaTabela("select * from equipamentos_modelos where id = " & stEQUIP.Tipo.ToString(), 0, False)
        If dtMODELO.Rows.Count = 0 OrElse dtMODELO.Rows(0).IsNull("prg_rec_dados") OrElse dtMODELO.Rows(0).IsNull("rec_nome_arquivo") Then
            stRESPOSTA.ErroComunicacao = False
            stRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Falha na configuração do modelo")
            GoTo FimProc
        End If
        linha = dtMODELO.Rows(0)

        ' When buscar_diretorio_sistema is set, the application path prefixes both the program and
        ' the output file name; otherwise both are used exactly as stored.
        If linha("buscar_diretorio_sistema") Then
            strDIRAPP = minhaSESSAO.CaminhoApp
            strDIRENV = minhaSESSAO.CaminhoApp
        End If
        strDIRAPP += linha("prg_rec_dados").ToString
        strDIRENV += linha("rec_nome_arquivo").ToString

        Dim sentido_saida As String = ""
        If Not linha.IsNull("rec_sentido_palavra_sai") Then sentido_saida = linha("rec_sentido_palavra_sai").ToString

        Dim strFORMATODATA As String = ""
        If Not linha.IsNull("formato_data") Then
            ' Lowercasing and mapping y to a lets the parser look for the letters d, m and a only;
            ' for example "ddMMyyyy" becomes "ddmmaaaa".
            strFORMATODATA = linha("formato_data").ToString.ToLower
            strFORMATODATA = strFORMATODATA.Replace("y", "a")
        End If

        ' The " /N" placeholder takes the equipment code, so "rec.exe /N" with code 7 becomes
        ' "rec.exe 7".
        If strDIRAPP.Contains(" /N") Then
            strDIRAPP = strDIRAPP.Replace(" /N", " " & stEQUIP.Codigo)
        End If

        ' Splits the command just after ".exe". The rest, with its leading space, becomes the
        ' argument string, so `C:\p\rec.exe 7` runs as `"C:\p\rec.exe" 7`. With no ".exe", the
        ' whole text is quoted and there are no arguments.
        Dim pos As Integer = strDIRAPP.IndexOf(".exe", StringComparison.CurrentCultureIgnoreCase)
        If pos <> -1 Then
            pos += 4
            strPARAMETROS = strDIRAPP.Substring(pos)
            strDIRAPP = strDIRAPP.Substring(0, pos).Trim
        End If

        ' Wait is True, so execution blocks until the external program exits and the output file
        ' is complete before it is read.
        Shell("""" & strDIRAPP & """" & strPARAMETROS, AppWinStyle.NormalFocus, True)

        ' A missing output file counts as a communication error, and the message includes the
        ' expected path.
        If Not File.Exists(strDIRENV) Then
            stRESPOSTA.ErroComunicacao = True
            stRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Arquivo não encontrado") & ": " & strDIRENV
            GoTo FimProc
        End If

        Dim objARQ As New StreamReader(strDIRENV)

        Try
        'percorre o arquivo linha por linha
        While objARQ.EndOfStream = False

            strLINHA = objARQ.ReadLine

            ' Every field is reset for each line, so a failed extraction leaves the default for
            ' that field; the function defaults to "255".
            strDATA = ""
            strHORA = ""
            strMATRICULA = ""
            strEQUIPAMENTO = ""
            strFUNCAO = "255"
            Dim strSentidoLido As String = ""

            'extrai mátricula
            Try
                ' Start positions in the model are 1-based, hence the -1; start 1 with length 10
                ' takes characters 0 to 9. Each field has its own Try, so a short line or a null
                ' setting leaves only that field at its default.
                strMATRICULA = strLINHA.Substring(CInt(linha("rec_cracha_ini")) - 1, CInt(linha("rec_cracha_tam"))).Trim
            Catch ex As Exception

            End Try

            'extrai data
            Try
                strDATA = strLINHA.Substring(CInt(linha("rec_data_ini")) - 1, CInt(linha("rec_data_tam"))).Trim
            Catch ex As Exception

            End Try

            'extrai hora
            Try
                strHORA = strLINHA.Substring(CInt(linha("rec_hora_ini")) - 1, CInt(linha("rec_hora_tam"))).Trim
            Catch ex As Exception

            End Try

            'extrai leitor
            Try
                strEQUIPAMENTO = strLINHA.Substring(CInt(linha("rec_equip_ini")) - 1, CInt(linha("rec_equip_tam"))).Trim
                ' The reader code is passed through TiraZerosEsquerda before it is matched against
                ' equipamentos.codigo.
                strEQUIPAMENTO = TiraZerosEsquerda(strEQUIPAMENTO)
            Catch ex As Exception

            End Try

            Try
                ' The direction text read here is compared with sentido_saida to choose entry or
                ' exit.
                strSentidoLido = strLINHA.Substring(CInt(linha("rec_sentido_ini")) - 1, CInt(linha("rec_sentido_tam"))).Trim
            Catch ex As Exception

            End Try

            'extrai função
            Try
                strFUNCAO = strLINHA.Substring(CInt(linha("rec_funcao_ini")) - 1, CInt(linha("rec_funcao_tam"))).Trim
            Catch ex As Exception

            End Try

            ' A non-zero length counts as True. The first and last positions of d, m and a in the
            ' format select the day, month and year from the raw text, which are rejoined as
            ' day/month/year. With "aaaammdd", characters 6-7 become the day, 4-5 the month and
            ' 0-3 the year. If a letter is absent, IndexOf returns -1, Substring throws, and the
            ' raw text is kept.
            If strFORMATODATA.Length Then

                Try

                    PosDia1 = strFORMATODATA.IndexOf("d"c)
                    PosDia2 = strFORMATODATA.LastIndexOf("d"c)

                    PosMes1 = strFORMATODATA.IndexOf("m"c)
                    PosMes2 = strFORMATODATA.LastIndexOf("m"c)

                    PosAno1 = strFORMATODATA.IndexOf("a"c)
                    PosAno2 = strFORMATODATA.LastIndexOf("a"c)

                    strDATA = strDATA.Substring(PosDia1, PosDia2 - PosDia1 + 1) & "/" & strDATA.Substring(PosMes1, PosMes2 - PosMes1 + 1) &
                                    "/" & strDATA.Substring(PosAno1, PosAno2 - PosAno1 + 1)

                Catch ex As Exception
                End Try

            End If

            ' Four or five characters yield the first two as hours and the last two as minutes
            ' plus ":00", so "0830" and "08:30" both become "08:30:00". Six characters "083015"
            ' become "08:30:15". Other lengths are left for IsDate to judge.
            If strHORA.Length >= 4 And strHORA.Length <= 5 Then
                strHORA = strHORA.Substring(0, 2) & ":" & strHORA.Substring(strHORA.Length - 2, 2) & ":00"
            ElseIf strHORA.Length = 6 Then
                strHORA = strHORA.Substring(0, 2) & ":" & strHORA.Substring(2, 2) & ":" & strHORA.Substring(4, 2)
            End If

            ' A line whose date or time IsDate rejects, under the current culture, is skipped
            ' without any message.
            Dim boolINVALIDA As Boolean = False

            If Not IsDate(strDATA) Then
                boolINVALIDA = True
            End If

            If Not IsDate(strHORA) Then
                boolINVALIDA = True
            End If

            If Not boolINVALIDA Then

                stOFFLINE.Data = strDATA
                ' TryParse sets the result to 0 when the function text is not numeric.
                Integer.TryParse(strFUNCAO, stOFFLINE.Funcao)
                stOFFLINE.Hora = strHORA
                ' The record defaults to the polled equipment. The query below replaces the ID and
                ' code when the code read from the line matches a registered equipment, using the
                ' first match. Single quotes are doubled to keep the SQL literal intact.
                stOFFLINE.EquipamentoCodigo = stEQUIP.Codigo
                stOFFLINE.EquipamentoID = stEQUIP.ID

                Dim tbEquip As DataTable = objCon.RetornaTabela("select id from equipamentos where codigo = '" & strEQUIPAMENTO.Replace("'", "''") & "'", 0, False)
                If tbEquip.Rows.Count Then
                    stOFFLINE.EquipamentoID = tbEquip.Rows(0)(0)
                    stOFFLINE.EquipamentoCodigo = strEQUIPAMENTO
                End If
                tbEquip.Dispose()

                stOFFLINE.Matricula = strMATRICULA
                ' Every record starts as an entry and becomes an exit only through the comparison
                ' below.
                stOFFLINE.TipoRegistro = TiposRegistroAcesso.Entrada


                ' sentido_saida holds the word that marks an exit. A record is Saida only
                ' when both it and the read value are non-empty and equal, ignoring case.
                If Not strSentidoLido.Length = 0 And Not sentido_saida.Length = 0 Then
                    If strSentidoLido.Equals(sentido_saida, StringComparison.CurrentCultureIgnoreCase) Then
                        stOFFLINE.TipoRegistro = TiposRegistroAcesso.Saida
                    End If
                End If

                ' Records read from the file are stored as not denied and confirmed.
                stOFFLINE.Negado = False
                stOFFLINE.Confirmado = True

                ' Integer.Parse throws when the equipment code is not numeric. The exception
                ' leaves the loop through the outer Catch, which closes the reader and rethrows to
                ' the caller, so the FimProc steps are not run.
                objABT.InsereRegistro(stOFFLINE.Matricula,
                                      stOFFLINE.Data,
                                      stOFFLINE.Hora,
                                      stOFFLINE.TipoRegistro = TiposRegistroAcesso.Saida,
                                      Integer.Parse(stOFFLINE.EquipamentoCodigo),
                                      stOFFLINE.Funcao,
                                      stOFFLINE.Negado,
                                      False,
                                      True)

                ' Inserted records are collected so they can be processed as one batch after the
                ' whole file has been read.
                lstInseridos.Add(stOFFLINE)

            End If

        End While
        Catch
            ' The reader is closed before the rethrow so the file is not left open.
            objARQ.Close()
            Throw
        End Try

        objARQ.Close()
        objARQ.Dispose()

        stRESPOSTA.ErroComunicacao = False
        stRESPOSTA.MensagemErro = ""
        stRESPOSTA.RegistrosProcessados = lstInseridos.Count

        ' Processing happens after the reader is closed, and the file is deleted only afterwards.
        ' A failed delete is ignored and does not change the response.
        ProcessaRegistrosOffline(lstInseridos, dtREJEITADOS)
        lstInseridos = Nothing

        Try
            File.Delete(strDIRENV)
        Catch ex As Exception

        End Try

FimProc:

        ' FimProc is reached on success and on the two configuration or missing-file exits, so
        ' SalvarArquivo runs on each of those paths.
        objABT.SalvarArquivo()
        dtMODELO.Dispose()

        Return stRESPOSTA

    End Function

    ''' <summary>
    ''' Builds the schedule file and the person file in the folder of the send program, then runs
    ''' that program and waits for it to exit.
    ''' </summary>
    Private Function EnviaDadosModelo(ByRef stEQUIP As stuEQUIPAMENTO,
                                         ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean) As stuRESPOSTA_OFFLINE

        Dim stRESPOSTA As New stuRESPOSTA_OFFLINE

        Dim objCon As New Consultas(minhaSESSAO)
        Dim strDIRAPP As String = ""
        Dim strPARAMETROS As String = ""
        Dim strDIRENV As String = ""
        Dim dtMODELO As DataTable
        Dim linha As DataRow
        Dim dtHOR As DataTable
        Dim dtNIV As DataTable, dtFUN As DataTable
        Dim intX As Integer, intY As Integer, intZ As Integer
        Dim strLINHA As StringBuilder
        Dim excecao As Boolean, nivel_id As Integer
        Dim pos As Integer

        strLINHA = New StringBuilder

        dtMODELO = objCon.RetornaTabela("select * from equipamentos_modelos where id = " & stEQUIP.Tipo.ToString(), 0, False)

        ' Only prg_env_dados is required here; the output folder comes from the program path.
        If dtMODELO.Rows.Count = 0 OrElse dtMODELO.Rows(0).IsNull("prg_env_dados") Then
            stRESPOSTA.ErroComunicacao = False
            stRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Falha na configuração do modelo")
            GoTo FimProcedure
        End If

        linha = dtMODELO.Rows(0)

        If linha("buscar_diretorio_sistema") Then
            strDIRAPP = minhaSESSAO.CaminhoApp
        End If
        strDIRAPP += linha("prg_env_dados").ToString


        If strDIRAPP.Contains(" /N") Then
            strDIRAPP = strDIRAPP.Replace(" /N", " " & stEQUIP.Codigo)
        End If

        pos = strDIRAPP.IndexOf(".exe", StringComparison.CurrentCultureIgnoreCase)
        If pos <> -1 Then
            pos += 4
            strPARAMETROS = strDIRAPP.Substring(pos)
            strDIRAPP = strDIRAPP.Substring(0, pos).Trim
        End If

        ' The output folder is the program path up to and including its last backslash. With no
        ' backslash, LastIndexOf returns -1 and the folder is empty, so the files go to the
        ' current directory.
        pos = strDIRAPP.LastIndexOf("\"c)
        strDIRENV = strDIRAPP.Substring(0, pos + 1)

        Dim objARQ As StreamWriter = Nothing

        Try
            dtHOR = objCon.RetornaTabela("select * from horarios_itens order by horario_id", 0, False)
            ' dtFUN first holds the schedules with id above 2; later it is reused for the person
            ' query.
            dtFUN = objCon.RetornaTabela("select id from horarios where id > 2 order by id", 0, False)

            objARQ = New StreamWriter(strDIRENV & "hor_sai.txt")

            For intX = 0 To dtFUN.Rows.Count - 1

                'exportar horarios
                For intY = 1 To 7
                    strLINHA.Length = 0
                    ' Each line starts with the schedule id in two digits and the day index 1 to
                    ' 7, followed by start and end pairs ordered by inicio. Schedule 5, day 3
                    ' begins "053".
                    strLINHA.Append(CInt(dtFUN.Rows(intX)(0)).ToString("00"))
                    strLINHA.Append(intY)

                    With dtHOR.DefaultView
                        .RowFilter = "horario_id = " & dtFUN.Rows(intX)(0).ToString
                        .Sort = "inicio"

                        For intZ = 0 To .Count - 1
                            'verifica se dia da semana está habilitado
                            If .Item(intZ)(intY + 3) Then
                                strLINHA.Append(.Item(intZ)("inicio"))
                                strLINHA.Append(.Item(intZ)("fim"))
                            End If
                        Next
                    End With

                    ' Lines are fixed at 60 characters. Longer text is cut, which drops later
                    ' intervals, and shorter text is padded with spaces.
                    If strLINHA.Length >= 60 Then
                        strLINHA.Length = 60
                    Else
                        'completa com espaços
                        strLINHA.Append(" "c, 60 - strLINHA.Length)
                    End If
                    objARQ.WriteLine(strLINHA.ToString)
                Next
            Next
            objARQ.Close()
            dtHOR.Dispose()

        Catch ex As Exception
            ' Any failure here closes the writer and reports an error. FimProcedure then skips the
            ' person file and the program run.
            If objARQ IsNot Nothing Then objARQ.Close()
            stRESPOSTA.ErroComunicacao = True
            stRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Erro ao abrir tabela") & " " & minhaSESSAO.TraduzPalavra("de").ToLower & " " & minhaSESSAO.TraduzPalavra("horários").ToLower
            GoTo FimProcedure

        End Try


        ' Level items for this equipment resolve the schedule of active people whose own schedule
        ' is 1.
        dtNIV = objCon.RetornaTabela("select nivel_id, horario_id from niveis_itens where equipamento_id = " & stEQUIP.ID.ToString, 0, False)

        strLINHA.Length = 0
        ' The StringBuilder is reused to build the person query. The filters are added only when
        ' their flags are set.
        strLINHA.Append("SELECT n_identificador, sem_digital, horario_id, estado, nome, id ")
        strLINHA.Append("FROM pessoas ")
        strLINHA.Append("WHERE n_identificador is not null")

        If SomenteSemDigital Then
            strLINHA.Append(" AND sem_digital = ")
            strLINHA.Append(objCon.BooleanSQL(True))
        End If

        If IgnorarBloqueados Then
            strLINHA.Append(" AND estado <> ")
            strLINHA.Append(CInt(TipoEstadoPessoa.Bloqueado))
        End If

        ' The cast sorts identifiers numerically, so 9 comes before 10.
        strLINHA.Append(" ORDER BY cast(n_identificador as bigint)")

        Try
            dtFUN = objCon.RetornaTabela(strLINHA.ToString, 0, False)
        Catch ex As Exception
            stRESPOSTA.ErroComunicacao = True
            stRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Erro ao abrir tabela") & " " & minhaSESSAO.TraduzPalavra("de").ToLower & " " & minhaSESSAO.TraduzPalavra("pessoas").ToLower
            GoTo FimProcedure
        End Try

        objARQ = New StreamWriter(strDIRENV & "fun_sai.txt")

        For intX = 0 To dtFUN.Rows.Count - 1
            intY = 0
            ' Chooses the three-digit schedule code. Ativo with a schedule other than 1 uses that
            ' schedule. Ativo with schedule 1 uses the level on this equipment: no level row gives
            ' 998, a level with schedule 1 gives 999, otherwise the level's schedule. Livre gives
            ' 999, and any other state gives 998.
            Select Case CType(dtFUN.Rows(intX)("estado"), Byte)
                Case TipoEstadoPessoa.Ativo 'Estado normal
                    If CType(dtFUN.Rows(intX)("horario_id"), Integer) = 1 Then
                        nivel_id = RetornaNivelIDPorPessoaEquipamento(CType(dtFUN.Rows(intX)("id"), Integer), stEQUIP.ID, minhaSESSAO)

                        dtNIV.DefaultView.RowFilter = "nivel_id = " & nivel_id.ToString
                        If dtNIV.DefaultView.Count = 0 Then
                            intY = 998
                        Else
                            If CType(dtNIV.DefaultView.Item(0)("horario_id"), Integer) = 1 Then
                                intY = 999
                            Else
                                intY = dtNIV.DefaultView.Item(0)("horario_id")
                            End If
                        End If
                    Else
                        intY = dtFUN.Rows(intX)("horario_id")
                    End If
                Case TipoEstadoPessoa.Livre 'Liberado
                    intY = 999
                Case Else
                    intY = 998
            End Select

            ' With IgnorarBloqueados, anyone resolved to 998 is left out, including active people
            ' with no level on this equipment. Otherwise they are written with 998.
            If IgnorarBloqueados And intY = 998 Then
                excecao = True
            Else
                excecao = False
            End If

            'grava funcionarios no arquivo 
            If Not excecao Then
                strLINHA.Length = 0

                ' The line holds a 20-digit zero-padded identifier, the 3-digit code, N when
                ' sem_digital is true or S otherwise, and the name cut or padded to 50, for 74
                ' characters. Identifier 123 with code 5 starts "00000000000000000123005".
                strLINHA.Append(dtFUN.Rows(intX)("n_identificador").ToString.PadLeft(20, "0"c))
                strLINHA.Append(intY.ToString("000"))

                If CType(dtFUN.Rows(intX)("sem_digital"), Boolean) Then
                    strLINHA.Append("N")
                Else
                    strLINHA.Append("S")
                End If

                If dtFUN.Rows(intX)("nome").ToString.Length >= 50 Then
                    strLINHA.Append(dtFUN.Rows(intX)("nome").ToString.Substring(0, 50))
                Else
                    strLINHA.Append(dtFUN.Rows(intX)("nome").ToString.PadRight(50))
                End If

                objARQ.WriteLine(strLINHA.ToString)
            End If

        Next

        objARQ.Close()
        objARQ.Dispose()

        dtNIV.Dispose()
        dtFUN.Dispose()
        dtHOR.Dispose()
        dtMODELO.Dispose()

        ' The program runs only after both files are closed, and the call blocks until it exits.
        Shell("""" & strDIRAPP & """" & strPARAMETROS, AppWinStyle.NormalFocus, True)

FimProcedure:

        Return stRESPOSTA

    End Function

    Private Sub objSF_Mensagem(ByVal Texto As String) Handles objSF.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    'Envia mensagens especificas
    Public Function EnviaMensagensEspeficicas(ByVal id_equip As Integer, Optional ComunicandoServidor As Boolean = False) As stuRESPOSTA_OFFLINE

        ' Without a server call or a HENRY driver, the default response built here is returned
        ' unchanged.
        Dim stRESPOSTA As New stuRESPOSTA_OFFLINE
        Dim objEquip As New Equipamentos(minhaSESSAO)
        Dim stEQU As New stuEQUIPAMENTO
        Dim objLE As New ListaEquipamentosDisponiveis(minhaSESSAO)
        Dim marca As String

        ' Loads the equipment so its type, brand version and online state guide the rest of the
        ' method.
        objEquip.LocalizarEquipamento(id_equip, stEQU)

        If Not ComunicandoServidor Then
            'marca o equipamento como sendo atualizado
            If Not objEquip.MarcaComunicando(id_equip, True) Then

                ' A failed mark means another communication already holds the equipment. This
                ' return happens before the Try, so Finally does not clear a mark that this call
                ' did not set.
                stRESPOSTA.ErroComunicacao = True
                stRESPOSTA.MensagemErro = MSG_JA_COMUNICANDO
                Return stRESPOSTA
            End If

            ' Online equipment is disconnected for the offline exchange and reconnected in
            ' Finally.
            If stEQU.Online Then
                EnviaComandoDescontectar(stEQU.ID, True)
            End If

        End If

        Try
        ' With ComunicandoServidor True, the marking, the disconnect and the server forwarding are
        ' all skipped, and only the brand dispatch runs.
        If ComunicarPeloServidor(stEQU) And Not ComunicandoServidor Then

            Try

                ' No transport security and a 3-second open timeout; send and receive timeouts are
                ' unlimited, so a long device exchange is not cut off.
                Dim mBinding As NetTcpBinding = New NetTcpBinding()
                mBinding.Security.Mode = SecurityMode.None
                mBinding.OpenTimeout = New TimeSpan(0, 0, 3)
                mBinding.SendTimeout = TimeSpan.MaxValue
                mBinding.ReceiveTimeout = TimeSpan.MaxValue

                Dim wcfService As ChannelFactory(Of IWCFServicoOnline) = New ChannelFactory(Of IWCFServicoOnline)(mBinding, "net.tcp://" & ip_servidor & ":" & porta)
                ' The factory is closed on success and aborted on failure. The rethrow lets the
                ' outer handlers choose the message.
                Try
                Dim comunicacaoProxy As IWCFServicoOnline = wcfService.CreateChannel

                stRESPOSTA = comunicacaoProxy.EnviaMensagensEspeficicas(id_equip)
                wcfService.Close()
                Catch
                    wcfService.Abort()
                    Throw
                End Try

            Catch ex As EndpointNotFoundException

                ' An unreachable endpoint gets its own message. Any other error is logged through
                ' GravaErro and reported with a generic message.
                stRESPOSTA.ErroComunicacao = True
                stRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o servidor")

            Catch ex As Exception
                GravaErro(minhaSESSAO, ex)
                stRESPOSTA.ErroComunicacao = True
                stRESPOSTA.MensagemErro = minhaSESSAO.TraduzPalavra("Houve um erro ao conectar com o servidor")

            End Try

        Else

            ' Only the HENRY brand is dispatched. VersaoEpron 6 selects Henry6x, and every other
            ' version selects Henry7x. The driver field is cleared after the call.
            marca = objLE.RetornaMarca(stEQU.Tipo).ToUpper

            If marca = "HENRY" Then
                If stEQU.VersaoEpron = 6 Then
                    objHENRY6x = New Henry6x(minhaSESSAO)
                    stRESPOSTA = objHENRY6x.EnviaMensagensEspecificas(stEQU)
                    objHENRY6x = Nothing
                Else
                    objHENRY7x = New Henry7x(minhaSESSAO)
                    stRESPOSTA = objHENRY7x.EnviaMensagensEspecificas(stEQU)
                    objHENRY7x = Nothing

                End If


            End If

        End If

        Finally
            ' Runs whatever the outcome, but only when this call did the marking, so the reconnect
            ' and the cleared mark always pair with the steps above.
            If Not ComunicandoServidor Then
                If stEQU.Online Then
                    EnviaComandoConectar(stEQU.ID, True)
                End If
                objEquip.MarcaComunicando(id_equip, False)
            End If
        End Try

        Return stRESPOSTA

    End Function

    ''' <summary>
    ''' Maps each biometric type to a fixed maximum number of fingerprints. Nenhum and any unlisted
    ''' type return 0.
    ''' </summary>
    Public Function RetornaQuantidadeMaxDigitais(ByVal TipoBiometria As ScannersDigitais.TiposBiometrias) As Integer

        Dim objCon As New Consultas(minhaSESSAO)

        Select Case TipoBiometria
            Case ScannersDigitais.TiposBiometrias.HenryEpron6
                Return 10
            Case ScannersDigitais.TiposBiometrias.HenryEpron7
                Return 1
            Case ScannersDigitais.TiposBiometrias.HenryRemota
                Return 1
            Case ScannersDigitais.TiposBiometrias.MICROFULLON3
                Return 1
            Case ScannersDigitais.TiposBiometrias.MCANET
                Return 10
            Case ScannersDigitais.TiposBiometrias.SECMCANET
                Return 10
            Case ScannersDigitais.TiposBiometrias.Springtech
                Return 10
            Case ScannersDigitais.TiposBiometrias.Safescan
                Return 10
            Case ScannersDigitais.TiposBiometrias.Anviz
                Return 2
            Case ScannersDigitais.TiposBiometrias.Entersys
                Return 10
            Case ScannersDigitais.TiposBiometrias.BioManager2
                Return 5
            Case ScannersDigitais.TiposBiometrias.Nenhum
                Return 0
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Each type is added once when at least one equipment with the matching tipo codes exists. The
    ''' array keeps the order of these checks.
    ''' </summary>
    Public Function RetornaListaBiometrias() As Galnelia.Comum.ScannersDigitais.TiposBiometrias()

        Dim lstBio As New List(Of ScannersDigitais.TiposBiometrias)
        Dim objC As New Consultas(minhaSESSAO)

        ' Each check is a separate query that only tests whether a row exists.
        If objC.TemRegistros("select id from equipamentos where tipo = 14") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.HenryRemota)
        End If

        If objC.TemRegistros("select id from equipamentos where tipo in (3, 4)") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.HenryEpron6)
        End If

        If objC.TemRegistros("select id from equipamentos where tipo = 5") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.HenryEpron7)
        End If

        If objC.TemRegistros("select id from equipamentos where tipo in (8, 22, 24)") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.MICROFULLON3)
        End If

        If objC.TemRegistros("select id from equipamentos where tipo = 12") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.MCANET)
        End If

        If objC.TemRegistros("select id from equipamentos where tipo = 11") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.SECMCANET)
        End If

        If objC.TemRegistros("select id from equipamentos where tipo = 17") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.Springtech)
        End If

        If objC.TemRegistros("select id from equipamentos where tipo = 19") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.Safescan)
        End If
        If objC.TemRegistros("select id from equipamentos where tipo = 20") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.Anviz)
        End If

        If objC.TemRegistros("select id from equipamentos where tipo = 18") Then
            lstBio.Add(ScannersDigitais.TiposBiometrias.BioManager2)
        End If

        Return lstBio.ToArray

    End Function

    ''' <summary>
    ''' Relays MCANET-family driver messages through the same event as the other handlers.
    ''' </summary>
    Private Sub objSECMCANET_Mensagem(ByVal Texto As String) Handles objSECMCANET.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    Private Sub objMCANET_Mensagem(ByVal Texto As String) Handles objMCANET.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    ''' <summary>
    ''' Keeps rows registered for the target type or for Nenhum, and treats HenryEpron6 and
    ''' Springtech as interchangeable in both directions.
    ''' </summary>
    Private Function PreparaListaDigitaisEnvio(ByVal Lista As DataTableListaDigitais, ByVal Tipo As ScannersDigitais.TiposBiometrias) As DataTableListaDigitais
        Dim tipoCadastro As ScannersDigitais.TiposBiometrias = ScannersDigitais.TiposBiometrias.Nenhum

        Dim novaLista As New DataTableListaDigitais
        novaLista.minhaSESSAO = minhaSESSAO

        ' The loop runs backwards, so the new table holds the kept rows in reverse order.
        ' ItemArray copies the values into rows owned by the new table.
        For i As Integer = Lista.Rows.Count - 1 To 0 Step -1
            tipoCadastro = DirectCast(Lista.Rows(i)("tipo_biometria"), ScannersDigitais.TiposBiometrias)
            If tipoCadastro = Tipo Or tipoCadastro = ScannersDigitais.TiposBiometrias.Nenhum Or
                            (Tipo = ScannersDigitais.TiposBiometrias.HenryEpron6 And tipoCadastro = ScannersDigitais.TiposBiometrias.Springtech) Or
                            (Tipo = ScannersDigitais.TiposBiometrias.Springtech And tipoCadastro = ScannersDigitais.TiposBiometrias.HenryEpron6) Then
                novaLista.Rows.Add(Lista.Rows(i).ItemArray)

            End If

        Next

        Return novaLista
    End Function

    ''' <summary>
    ''' Each remaining handler forwards its driver's text unchanged, so callers subscribe to a
    ''' single event for every brand.
    ''' </summary>
    Private Sub objHENRY6x_Mensagem(ByVal Texto As String) Handles objHENRY6x.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    Private Sub objTOPDATA_Mensagem(ByVal Texto As String) Handles objTOPDATA.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    Private Sub objAC2100_Mensagem(ByVal Texto As String) Handles objAC2100.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    Private Sub objIHM_Mensagem(ByVal mensagem As String) Handles objIHM.Mensagem
        RaiseEvent MensagemEquipamento(mensagem)
    End Sub

    Private Sub objTRIX_Mensagem(ByVal Texto As String) Handles objTRIX.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    Private Sub objPRIMME_Mensagem(texto As String) Handles objPRIMME.Mensagem
        RaiseEvent MensagemEquipamento(texto)
    End Sub

    Private Sub objPROVEU_Mensagem(Texto As String) Handles objPROVEU.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    Private Sub objANVIZ_Mensagem(Texto As String) Handles objANVIZ.Mensagem
        RaiseEvent MensagemEquipamento(Texto)
    End Sub

    Private Sub objCqsTCA_Mensagem(texto As String) Handles objCQSTCA.Mensagem
        RaiseEvent MensagemEquipamento(texto)
    End Sub

End Class
