' Records turnstile rotations and runs the online service's periodic jobs: loading fingerprint
' templates into readers, checking connections and starting offline record collection.
' lstEQUIPAMENTOS and arrCONFIGS are used as parallel lists, so the same index selects an
' equipment and its runtime state. GravaGiro takes the access left pending in AcessoGiro and
' either inserts a new unconfirmed access or confirms it and updates room occupancy. Each timer
' handler disables its timer while it works and re-enables it at the end, so runs never overlap.
' The template loaders keep counters between runs so only newer rows are sent, and they reload
' everything when the database count no longer matches.
Imports System
Imports System.Data
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports System.Timers
Imports System.Data.SqlClient
Imports Kernel7x
Imports System.ServiceModel


Imports Galnelia.Comum
Imports Galnelia.Comum.GarbageCollector
Imports Galnelia.Comum.AssinaturaDigital
Imports Galnelia.Comum.LeitorDeCartao
Imports Galnelia.Comum.CatracasLentes
Imports Galnelia.Comum.CatracasLentes.Catraca
Imports Galnelia.Comum.CatracasLentes.IP
Imports Galnelia.Comum.CatracasLentes.Madis
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.Equipamentos.Equipamento
Imports Galnelia.Comum.AssinaturaDigital.AssinaturaDigital
Imports Galnelia.Comum.ScannersDigitais
Imports Galnelia.Comum.TecnibraTCAIHM

Partial Public Class ComunicacaoOnline
   Implements Comum.IWCFServicoOnline

#Region " Atributos "

   ''' <summary>
   ''' Lado "E" or "S" rewrites the description and access type. Any other value keeps those fields
   ''' from the pending access. Matricula is used only when no person is attached to the pending
   ''' access.
   ''' </summary>
   Private Sub GravaGiro(ByVal IDEquipamento As Integer, Optional ByVal Lado As Char = " "c, Optional ByVal Matricula As String = "")

      Try

         Dim strMens As New Text.StringBuilder()
         Dim cons As New Consultas(minhaSESSAO)
         Dim regraAcesso As New Acessos(minhaSESSAO, True)
         Dim pessoa As New Pessoas(minhaSESSAO)
         Dim mambiente As New Ambientes(minhaSESSAO)
         Dim giro As New Acessos.stuACESSO
         Dim rs As DataTable

         Dim i As Integer

         ' With Exit For, i stays on the matching index. If nothing matches, the For loop leaves i
         ' equal to Count, which the check after the loop uses to return.
         For i = 0 To lstEQUIPAMENTOS.Count - 1
            If IDEquipamento = lstEQUIPAMENTOS(i).ID Then
               With arrCONFIGS(i)
                  .UltimoAcesso = Now
                  ' Taking the pending access and clearing it at the same time keeps a later call
                  ' from recording the same access again.
                  giro = .AcessoGiro
                  .AcessoGiro = Nothing
               End With
               Exit For
            End If
         Next

         If i = lstEQUIPAMENTOS.Count Then Exit Sub

         ' The dash position keeps the tail of the old description. For "Acesso - Ana", index is 7
         ' and Substring(6) gives " - Ana", so the result is "Entrada - Ana". A dash at position
         ' 0, or no dash at all, keeps only the translated word.
         Dim index As Integer
         If Not String.IsNullOrEmpty(giro.Descricao) Then
            index = giro.Descricao.IndexOf("-"c)
         Else
            index = 0
         End If

         If Lado = "E"c Then
            If index > 0 Then
               giro.Descricao = minhaSESSAO.TraduzPalavra("Entrada", False, False) & giro.Descricao.Substring(index - 1)
            Else
               giro.Descricao = minhaSESSAO.TraduzPalavra("Entrada", False, False)
            End If
            giro.TipoAcesso = TiposRegistroAcesso.eTR_ENTRADA
         ElseIf Lado = "S"c Then
            If index > 0 Then
               giro.Descricao = minhaSESSAO.TraduzPalavra("Saída", False, False) & giro.Descricao.Substring(index - 1)
            Else
               giro.Descricao = minhaSESSAO.TraduzPalavra("Saída", False, False)
            End If
            giro.TipoAcesso = TiposRegistroAcesso.eTR_SAIDA
         End If

         ' PessoaID 0 means the equipment had no identified person pending. An access is created
         ' only when the equipment controls rotations. Otherwise nothing is recorded.
         If giro.PessoaID = 0 Then

            If lstEQUIPAMENTOS(i).ControlarGiro = True Then
               With giro
                  .Confirmado = False
                  .Data = Now.Date
                  .EquipamentoID = IDEquipamento
                  ' Hora is seconds since midnight: 13:30:15 gives 48615.
                  .Hora = CInt(Fix(Now.TimeOfDay.TotalSeconds))
                  Matricula = TiraZerosEsquerda(Matricula)
                  ' The badge number is first looked up as the main identifier, then as a
                  ' provisional number. If both fail, PessoaID stays 0.
                  .PessoaID = pessoa.RetornaID(Pessoas.CamposPesquisa.NIdentificador, Matricula)
                  If .PessoaID = 0 Then
                     .PessoaID = pessoa.RetornaID(Pessoas.CamposPesquisa.NProvisorio, Matricula)
                  End If
               End With

               regraAcesso.IncluirAcessos(giro)
            End If
         Else

            'Desativa visitantes vencidos
            If giro.TipoAcesso = TiposRegistroAcesso.eTR_SAIDA And lstEQUIPAMENTOS(i).DesativarVisitantes Then
               ' The person's validity end date and classification name are read so that visitors
               ' can lose their number when they leave.
               rs = cons.RetornaTabela("SELECT pessoas.ID, validade_data_fim, validade_data_fim, classificacoes.descricao as classif FROM pessoas , classificacoes WHERE pessoas.classificacao_id = classificacoes.id AND pessoas.id = " & giro.PessoaID, 0, False)
               ' A visitor is any classification whose name contains "visitante", ignoring case.
               If rs.Rows.Count <> 0 AndAlso CStr(rs.Rows(0).Item("classif")).ToLower().IndexOf("visitante") <> -1 Then
                  ' The number is removed only when an end date exists and is today or earlier. A
                  ' null date or a future date keeps the person active.
                  Dim desativa As Boolean = True
                  If Not IsDBNull(rs.Rows(0).Item("validade_data_fim")) Then
                     If CDate(rs.Rows(0).Item("validade_data_fim")) > Now.Date Then
                        desativa = False
                     End If
                  Else
                     desativa = False
                  End If
                  If desativa Then pessoa.AlterarNumero(CInt(rs.Rows(0).Item("id")), TiposNumero.eNENHUM, "", Nothing, Nothing, False)
               End If
            End If

            ' Confirmation uses the equipment ID together with the description and access type
            ' rewritten above.
            regraAcesso.ConfirmarAcesso(IDEquipamento, True, giro.Descricao, giro.TipoAcesso)

            If lstEQUIPAMENTOS(i).LadoAutomatico Then
               ' True is passed for an entry and False for any other type, which saves the
               ' direction of the person's last passage.
               pessoa.SalvaUltimoAcessoEntrada(giro.PessoaID, (giro.TipoAcesso = TiposRegistroAcesso.eTR_ENTRADA))
            End If

            ' Occupancy is tracked only for equipment tied to an environment. The index variable
            ' is reused here to hold the current count, and null counts as 0.
            If lstEQUIPAMENTOS(i).AmbienteID <> 0 Then

               rs = cons.RetornaTabela("select lotacao_maxima, quantidade_atual from ambientes where id = " & lstEQUIPAMENTOS(i).AmbienteID, 0, False)

               If rs.Rows.Count <> 0 Then
                  index = 0

                  If Not IsDBNull(rs.Rows(0).Item("quantidade_atual")) Then index = CInt(rs.Rows(0).Item("quantidade_atual"))

                  If giro.TipoAcesso = TiposRegistroAcesso.eTR_SAIDA Then

                     ' An exit never drops the count below zero.
                     If Not index = 0 Then
                        mambiente.SalvaQuantidadeAtual(lstEQUIPAMENTOS(i).AmbienteID, index - 1)
                     End If

                  Else
                     ' An entry adds one only when a maximum is set and the count is below it.
                     ' With a maximum of 50 and a count of 50, nothing changes. A null maximum
                     ' blocks the increment.
                     If Not IsDBNull(rs.Rows(0).Item("lotacao_maxima")) AndAlso
                        index < CInt(rs.Rows(0).Item("lotacao_maxima")) Then

                        mambiente.SalvaQuantidadeAtual(lstEQUIPAMENTOS(i).AmbienteID, index + 1)
                     End If
                  End If
               End If

               rs.Dispose()
            End If

         End If

      Catch ex As Exception
         ' Any failure is reported and the whole online service is restarted.
         RaiseEvent GerouException(ex)

         ReiniciarServicoOnline()
      End Try

   End Sub

   ''' <summary>
   ''' Loads templates with the timer stopped. The timer is re-enabled only if the field still
   ''' refers to a timer once loading ends.
   ''' </summary>
   Private Sub tmrDIGITAIS_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles tmrDIGITAIS.Elapsed
      tmrDIGITAIS.Enabled = False

      CarregarDigitais()

      If tmrDIGITAIS IsNot Nothing Then
         tmrDIGITAIS.Enabled = True
      End If
   End Sub

   ''' <summary>
   ''' Restarts Henry7x network equipment that stays disconnected. RS-485 serial devices and entries
   ''' without a Henry7x index are skipped.
   ''' </summary>
   Private Sub tmrTESTA_CONEXAO_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles tmrTESTA_CONEXAO.Elapsed
      tmrTESTA_CONEXAO.Enabled = False

      For i As Integer = 0 To arrCONFIGS.Length - 1
         Dim reconectar As Boolean = False

         If arrCONFIGS(i).H7xIndice >= 0 And Not arrCONFIGS(i).H7xConfig.Serial485 Then
            ' A miss is counted only after a connection attempt has been made. Any tick where the
            ' device is connected, or has not yet tried, resets the count.
            If arrCONFIGS(i).Conectado = False And arrCONFIGS(i).TentouConectar = True Then

               'problema
               arrCONFIGS(i).NumTesteReconexao += 1

               ' The second consecutive miss triggers a reconnect, so one slow tick does not
               ' restart the device.
               If arrCONFIGS(i).NumTesteReconexao >= 2 Then 'teste duas vezes
                  reconectar = True
               End If
            Else
               If arrCONFIGS(i).NumTesteReconexao <> 0 Then
                  arrCONFIGS(i).NumTesteReconexao = 0
               End If
            End If

            If reconectar Then 'Bateram 2x na porta, reconectar o equipamento
               log_comu.SalvarLinha(TipoPacoteRegistro.eACESSO,
                                    minhaSESSAO.TraduzPalavra("RECONEXÃO AUTOMÁTICA", False, False).ToUpper() & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & lstEQUIPAMENTOS(i).ID.ToString("00000"))

               arrCONFIGS(i).NumTesteReconexao = 0 'limpa, mas talvez falhe pois o método demora e esta thread roda no próprio método de conexao...

               ' The equipment is shut down before it is started again, so Iniciar begins from a
               ' released state.
               Finalizar(lstEQUIPAMENTOS(i).ID)

               Iniciar(lstEQUIPAMENTOS(i).ID)
            End If
         End If
      Next

      tmrTESTA_CONEXAO.Enabled = True
   End Sub

   ''' <summary>
   ''' Starts offline record collection for each connected equipment flagged for it that has had no
   ''' access for more than three minutes. UltimoAcesso is refreshed by GravaGiro.
   ''' </summary>
   Private Sub tmrREGS_OFF_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles tmrREGS_OFF.Elapsed

      'Desativa o timer para o timer não ocorrer novamente até que seja liberado (ao final da execução)
      tmrREGS_OFF.Enabled = False

      For n As Integer = 0 To arrCONFIGS.Length - 1
         If arrCONFIGS(n).ColetarRegsOffline And arrCONFIGS(n).Conectado Then
            If Now.Subtract(arrCONFIGS(n).UltimoAcesso).TotalMinutes > 3 Then 'E para cada scannerV4, verifica se ultimo acesso foi há mais de 3 minutos
               ' The flag is cleared before the worker starts, so later ticks do not start a
               ' second thread for the same equipment.
               arrCONFIGS(n).ColetarRegsOffline = False

               Dim tSCA_OFF As Threading.Thread

               If lstEQUIPAMENTOS(n).Tipo = TiposEquipamento.eEQUIP_SCANNER_V4 Then
                  ' Scanner V4 devices use their own routine. Both receive the index as the
                  ' thread start parameter.
                  tSCA_OFF = New Threading.Thread(AddressOf ProcessaRegistroOffScaV4)
                  ' The equipment index is passed as the thread argument, and each worker runs on
                  ' its own thread without being joined.
                  tSCA_OFF.Start(n)
               Else
                  tSCA_OFF = New Threading.Thread(AddressOf ProcessaRegistroOff)
                  tSCA_OFF.Start(n)
               End If

            End If

         End If
      Next

      'Libera a execução do timer
      tmrREGS_OFF.Enabled = True

   End Sub

   ''' <summary>
   ''' Each enabled biometric family loads in turn, so several can run during one tick.
   ''' </summary>
   Private Sub CarregarDigitais()
      If bioOnlineHenry7x Then
         CarregarDigitaisHenry7x()
      End If

      If bioOnlineTecnibraIHM Then
         CarregarDigitaisTecnibra()
      End If

      If bioOnlineProveu Then
         CarregarDigitaisProveu()
      End If

   End Sub

   Private Sub CarregarDigitaisProveu()
      Try
         ' If the load fails, the error is reported and the service is restarted.
         objPROVEU.CarregarListaDigitais()
      Catch ex As Exception

         RaiseEvent GerouException(ex)

         'Tenta reiniciar o serviço descarregando os componentes
         ReiniciarServicoOnline()

      End Try
   End Sub

   ''' <summary>
   ''' Sends Tecnibra templates to every Tecnibra device with online biometry enabled.
   ''' IHMDigUltimoId and IHMDigTotalBanco hold the highest ID sent and the number of rows sent.
   ''' </summary>
   Private Sub CarregarDigitaisTecnibra()
      Dim carregar As Boolean
      Dim cons As New Consultas(minhaSESSAO)
      Dim lstTEC As List(Of TecnibraTCAIHM)
      Dim strSQL As New Text.StringBuilder()
      carregar = False
      Dim total As Integer = 0
      lstTEC = New List(Of TecnibraTCAIHM)

      Try
         For Each tecnibra As TecnibraTCAIHM In objTEC
            If tecnibra.ParametrosConfiguracao.BiometriaOnline <> TecnibraTCAIHM.tBiometriaOnline.boNENHUM Then
               lstTEC.Add(tecnibra)
            End If
         Next

         ' This shared FROM/WHERE fragment selects Tecnibra fingerprints whose person is not
         ' Desligado. The left join also keeps fingerprints with no person or a null state.
         strSQL.Append("from pessoas_digitais d ")
         strSQL.Append("left join pessoas p on d.pessoa_id = p.id ")
         strSQL.Append("where (p.estado IS NULL OR p.estado <> ")
         strSQL.Append(CInt(TipoEstadoPessoa.Desligado))
         strSQL.Append(") and d.tipo_biometria = ")
         strSQL.Append(CInt(TiposBiometrias.eDIG_TECNIBRA))

         ' Newer IDs mean an incremental load. If there are none, a different total means rows
         ' were deleted, so every device is cleared and reloaded from zero. With 120 sent and one
         ' deleted, the count of 119 differs, and all 119 are sent again.
         If cons.TemRegistros("select d.id " & strSQL.ToString() & " and d.id > " & IHMDigUltimoId, 0) Then
            carregar = True
         Else
            Using tbTotal As DataTable = cons.RetornaTabela("select count(d.id) as c " & strSQL.ToString(), 0, False)
               total = If(tbTotal.Rows(0)("c") Is DBNull.Value, 0, CInt(tbTotal.Rows(0)("c")))
            End Using

            If total <> IHMDigTotalBanco Then
               For Each tecnibra As TecnibraTCAIHM In lstTEC
                  tecnibra.BioOn_LimpaTemplates()
               Next

               carregar = True
               IHMDigUltimoId = 0
               IHMDigTotalBanco = 0
            End If
         End If

         If carregar Then
            ' Ordering by ID leaves IHMDigUltimoId at the highest ID sent. Each row is pushed to
            ' every selected device.
            Using tbDigitais As DataTable = cons.RetornaTabela("select d.id, d.matricula_digital, d.template " & strSQL.ToString() & " and d.id > " & IHMDigUltimoId & " order by d.id", 0, False)
               For Each linha As DataRow In tbDigitais.Rows
                  For Each tecnibra As TecnibraTCAIHM In lstTEC
                     tecnibra.BioOn_CarregaTemplate(linha("matricula_digital").ToString(), CType(linha("template"), Byte()))
                  Next

                  IHMDigUltimoId = CInt(linha("id"))
                  ' The total counts rows sent, whether or not the device accepted them.
                  IHMDigTotalBanco += 1
               Next
            End Using
         End If

      Catch ex As Exception

         RaiseEvent GerouException(ex)

         ReiniciarServicoOnline()

      End Try

   End Sub

   ''' <summary>
   ''' Same watermark scheme for the Henry7x kernel. A row counts as new when its ID passes
   ''' Dig_UltimoID or, once a load has run, its change date is after Dig_UltimaAlteracao. A null
   ''' biometric type is treated as Henry.
   ''' </summary>
   Private Sub CarregarDigitaisHenry7x()
      Dim carregar As Boolean, excedeuLimite As Boolean
      Dim template() As Byte
      Dim rs As DataTable
      Dim erro As Integer, n As Integer, j As Integer
      Dim cons As New Consultas(minhaSESSAO)
      Dim objHamster As Hamster
      Dim strSQL As New Text.StringBuilder()
      Dim sql As String, strTemplate As String, usuario As String
      Dim carregou As Boolean
      Dim sbTemplate As Text.StringBuilder

      Try
         With strSQL
            .Append(" FROM pessoas_digitais d")
            .Append(" LEFT JOIN pessoas p ON p.id = d.pessoa_id")
            .Append(" WHERE (p.estado IS NULL OR p.estado <> ")
            .Append(CInt(TipoEstadoPessoa.Desligado))
            .Append(") ")
            .Append(" and (d.tipo_biometria is null or d.tipo_biometria in (")
            .Append(CInt(TiposBiometrias.eDIG_HENRY7X_32_BITS_SEM_MASTER))
            .Append(", ")
            .Append(CInt(TiposBiometrias.eDIG_HENRY_HSC))
            .Append(")) ")
         End With

         sql = "SELECT d.id " & strSQL.ToString() & " AND (d.id > " & Dig_UltimoID.ToString()
         If Dig_UltimaAlteracao > Date.MinValue Then
            sql = sql & " OR d.alteracao_data > " & cons.DataSQL(Dig_UltimaAlteracao)
         End If
         sql &= ")"

         If cons.TemRegistros(sql, 0) Then
            carregar = True
         Else
            ' If the count differs from Dig_Total_Banco, all templates are dropped from the kernel
            ' and all four counters reset, so the next query reads every row.
            n = CInt(cons.RetornaTabela("select count(d.id) " & strSQL.ToString(), 0, False).Rows(0)(0))

            If n <> Dig_Total_Banco Then
               mKernel.Bio_DropTemplates()
               carregar = True
               Dig_UltimoID = 0
               Dig_Total_Banco = 0
               Dig_Total_Carregada = 0
               Dig_UltimaAlteracao = Date.MinValue
            End If
         End If

         If carregar Then
            sbTemplate = New Text.StringBuilder()
            objHamster = New HamsterClass()

            sql = "SELECT d.matricula_digital, d.template, d.master, d.id " & strSQL.ToString() & " and (d.ID > " & Dig_UltimoID.ToString()
            If Dig_UltimaAlteracao > Date.MinValue Then
               sql = sql & " OR d.alteracao_data > " & cons.DataSQL(Dig_UltimaAlteracao)
            End If
            sql &= ")"

            rs = cons.RetornaTabela(sql, 0, False)

            ' Each byte becomes one character through Chr to build the string that SetUser
            ' expects.
            For n = 0 To rs.Rows.Count - 1
               template = CType(rs.Rows(n)("template"), Byte())

               sbTemplate.Length = 0
               For j = 0 To template.Length - 1
                  sbTemplate.Append(Chr(template(j)))
               Next
               strTemplate = sbTemplate.ToString()

               Try
                  usuario = objHamster.SetUser(strTemplate, CStr(rs.Rows(n)("matricula_digital")), CBool(rs.Rows(n)("master")))

                  carregou = False
                  ' Up to three attempts are made, 100 ms apart, before the kernel's last error is
                  ' read.
                  For j = 1 To 3
                     carregou = mKernel.Bio_CarregaTemplate(usuario)
                     If carregou Then Exit For
                     Threading.Thread.Sleep(100)
                  Next

                  If Not carregou Then
                     erro = mKernel.KernelLastError

                     ' A key over the limit is only flagged and reported once after the loop with
                     ' totals. Other errors are reported for each person.
                     If erro = CARD7X_ERRO_BIO_KEY_OVERLIMIT Then
                        excedeuLimite = True
                     ElseIf erro = CARD7X_ERRO_INVALID_TEMPLATE Then
                        RaiseEvent GerouException(New Exception(minhaSESSAO.TraduzPalavra("Houve um erro ao carregar digitais da pessoa", False, False) & ": " & rs.Rows(n)("matricula_digital").ToString()))
                     Else
                        RaiseEvent GerouException(New Exception(minhaSESSAO.TraduzPalavra("Houve um erro ao carregar template", False, False) & ": " & mKernel.ErrorDescription(erro) & vbCrLf &
                                                                minhaSESSAO.TraduzPalavra("Pessoa", False, False) & ": " & rs.Rows(n)("matricula_digital").ToString()))
                     End If
                  Else
                     Dig_Total_Carregada += 1
                  End If

               Catch exCarga As Exception
                  RaiseEvent GerouException(New Exception(minhaSESSAO.TraduzPalavra("Erro inesperado ao carregar digitais da pessoa", False, False) & ": " & rs.Rows(n)("matricula_digital").ToString()))
               End Try

               ' The watermark moves even when loading failed. It ends at the ID of the last row
               ' the query returned.
               Dig_UltimoID = CInt(rs.Rows(n)("id"))
            Next

            ' The change-date watermark is set to the time the load finished, so only rows changed
            ' after it qualify next time.
            Dig_UltimaAlteracao = Now
            ' Adds every row read, loaded or not, to the database total that the next count is
            ' compared with.
            Dig_Total_Banco += rs.Rows.Count

            rs.Dispose()
            objHamster = Nothing
         End If

         If excedeuLimite Then
            RaiseEvent GerouException(New Exception(minhaSESSAO.TraduzPalavra("Chave de biometria excedeu o limite", False, False) & " (" &
                                                    minhaSESSAO.TraduzPalavra("Banco", False, False) & ": " & Dig_Total_Banco.ToString() & " - " &
                                                    minhaSESSAO.TraduzPalavra("Carregadas", False, False) & ":" & Dig_Total_Carregada.ToString() & ")"))
         End If

      Catch ex As Exception

         RaiseEvent GerouException(ex)

         ReiniciarServicoOnline()

      End Try
   End Sub

   ''' <summary>
   ''' Finds the badge number matching a captured fingerprint with the engine for the given
   ''' biometric type. The template bytes are turned into a string the same way the Henry loader
   ''' does.
   ''' </summary>
   Private Function ProcuraPessoaTemplate(ByVal DadosTemplate As TemplateScanner, Optional ByVal tipoDigital As TiposBiometrias = TiposBiometrias.Padrao) As String
      Dim strTemplate As New Text.StringBuilder()
      strTemplate.Length = 0
      For i As Integer = 0 To DadosTemplate.Template.Length - 1
         strTemplate.Append(Chr(DadosTemplate.Template(i)))
      Next

      Dim pessoaAchada As String = Nothing

      If tipoDigital = TiposBiometrias.eDIG_HENRY7X_32_BITS_SEM_MASTER Or tipoDigital = TiposBiometrias.eDIG_HENRY_HSC Then
         pessoaAchada = mKernel.Bio_ProcuraTemplate("", strTemplate.ToString())
      ElseIf tipoDigital = TiposBiometrias.eDIG_SECUGEN Then
         pessoaAchada = objSECBIO.Match(DadosTemplate)
      ElseIf tipoDigital = TiposBiometrias.eDIG_TECNIBRA Then
         ' Tecnibra matching uses only the first Tecnibra device in the list.
         pessoaAchada = objTEC(0).BioOn_ProcuraTemplate(DadosTemplate.Template, "")
      Else
         ' Types not listed give "0", which is then passed through TiraZerosEsquerda.
         pessoaAchada = "0"
      End If

      ' Nothing from the engine becomes an empty string. Other results have their leading zeros
      ' removed so they match the form of the stored badge numbers.
      If IsNothing(pessoaAchada) Then Return ""
      Return TiraZerosEsquerda(pessoaAchada)

   End Function

#End Region

End Class
