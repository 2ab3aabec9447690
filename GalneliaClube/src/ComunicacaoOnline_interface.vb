Imports System.ServiceModel
Imports Galnelia.Comum
Imports Galnelia.Comum.ScannersDigitais
Imports System.IO
Imports System.ServiceModel.Dispatcher
Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline



    ''' <summary>
    ''' Usado para liberar a catraca ficar liberada de forma permanente
    ''' </summary>
    ''' <param name="IDEquipamento" type="int"> 
    '''     <para>  
    '''         ID do equipamento a ter a cararaca liberada 
    '''     </para> 
    ''' </param> 
    ''' <returns> 
    '''     retorna "True/False" 
    ''' </returns> 
    Public Function LiberarAcessoContinuo(ByVal IDEquipamento As Integer) As Boolean Implements IWCFServicoOnline.LiberarAcessoContinuo
        Try


            ' With no equipment list loaded, the call fails without logging or restarting the
            ' service.
            If lstEQUIPAMENTOS Is Nothing Then Return False

            Dim objLISTAEQUIPAMENTOS As New ListaEquipamentosDisponiveis(minhaSESSAO, False)
            Dim sessaoOK As Boolean = False

            For N As Integer = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(N).ID <> IDEquipamento Then Continue For

                Dim tempoMsg As Byte = lstEQUIPAMENTOS(N).TempoMsg
                If tempoMsg = 0 Then tempoMsg = 3

                ' The brand is uppercased before matching, so the case RetornaMarca returns does
                ' not matter.
                Select Case objLISTAEQUIPAMENTOS.RetornaMarca(lstEQUIPAMENTOS(N).Tipo, False, False).ToUpper
                    Case "HENRY"
                        If arrCONFIGS(N).Conectado Then
                            If lstEQUIPAMENTOS(N).Tipo = TipoHenry.HenryPrimme Then
                                ' Type 17 devices are found in objPRIMME by ID. If none matches,
                                ' sessaoOK stays False.
                                For i As Integer = 0 To objPRIMME.Count - 1
                                    If objPRIMME(i).DadosEquipamentoOnline.ID = lstEQUIPAMENTOS(N).ID Then
                                        sessaoOK = objPRIMME(i).EnviarLiberacaoCatracaContinuo(HenryPrimmeAcesso.TipoLiberacaoCatraca.LiberacaoContinuo)
                                        Exit For
                                    End If
                                Next i
                            ElseIf lstEQUIPAMENTOS(N).VersaoEpron = 7 Then
                                If arrCONFIGS(N).Conectado Then
                                    If mKernel.EnviaTipoCatraca(arrCONFIGS(N).H7xIndice, Kernel7x.SStatusGiro.LiberacaoContinuoRelogio, 0) Then
                                        ' The flag is set only after the kernel accepted the
                                        ' command, so a failed send leaves turn control unchanged.
                                        arrCONFIGS(N).NaoControlarGiro = True
                                        sessaoOK = True
                                    End If
                                End If
                            End If
                        End If
                    Case "GALNELIA"
                        ' For this brand, success depends only on AcionamentoAtivado. The result
                        ' of the LiberarAcesso call below is not checked.
                        sessaoOK = objSECBIO.AcionamentoAtivado(IDEquipamento)
                        If sessaoOK Then
                            objSECBIO.LiberarAcesso(IDEquipamento, BiometriaGalnelia.TipoLiberacao.AcessoLiberado, Nothing)

                        End If
                    Case "TOPDATA"
                        ' These brands report success without any command being sent, so a log
                        ' line is still written for them.
                        sessaoOK = True
                    Case "PROVEU"
                        sessaoOK = True
                    Case "TRIX"
                        Dim objEquipamentos As New Equipamentos(minhaSESSAO)
                        Dim cfgEQUIP As New Equipamentos.stuEQUIPAMENTO
                        ' The equipment record is looked up again by ID here instead of taking
                        ' lstEQUIPAMENTOS(N).
                        objEquipamentos.LocalizarEquipamento(IDEquipamento, cfgEQUIP)
                        sessaoOK = objTRIX.LiberarAcesso(cfgEQUIP, TrixXTM.TipoLiberacao.AcessoLiberado)
                    Case "DIGICON"
                        ' Only types 22 and 24 are handled; any other Digicon type returns False.
                        If lstEQUIPAMENTOS(N).Tipo = TipoEquipamento.mcaNet OrElse lstEQUIPAMENTOS(N).Tipo = TipoEquipamento.mcaNetIDF Then
                            sessaoOK = Not objMCANET.LiberarAcessoContinuo(lstEQUIPAMENTOS(N)).ErroComunicacao
                        End If

                End Select

                ' A line is logged only when the brand reported success.
                If sessaoOK Then
                    log_comu.SalvarLinha(TipoPacoteRegistro.AcionamentoCatraca, minhaSESSAO.TraduzPalavra("Libera acesso contínuo", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & IDEquipamento.ToString)
                End If

                ' Only the first list entry whose ID matches is acted on, because the loop returns
                ' here whatever the outcome. An unknown brand or a disconnected device also ends
                ' here with False.
                Return sessaoOK
            Next

            Return False

        Catch ex As Exception
            ' Any unexpected error is reported to subscribers and then restarts the online service
            ' before returning False.
            RaiseEvent GerouException(ex)

            ReiniciarServicoOnline()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' CANCELAR LIBERAÇÃO CONTINUA DA CATRACA
    ''' </summary>
    ''' <param name="IDEquipamento" type="int"> 
    '''     <para>  
    '''         ID do equipamento a ter a cararaca liberada 
    '''     </para> 
    ''' </param> 
    ''' <returns> 
    '''     retorna "True/False" 
    ''' </returns> 
    Public Function CancelarAcessoContinuo(ByVal IDEquipamento As Integer) As Boolean Implements IWCFServicoOnline.CancelarAcessoContinuo
        Try
            If lstEQUIPAMENTOS Is Nothing Then Return False
            Dim objLISTAEQUIPAMENTOS As New ListaEquipamentosDisponiveis(minhaSESSAO, False)
            Dim sessaoOK As Boolean = False
            For N As Integer = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(N).ID <> IDEquipamento Then Continue For
                Dim tempoMsg As Byte = lstEQUIPAMENTOS(N).TempoMsg
                If tempoMsg = 0 Then tempoMsg = 3
                Select Case objLISTAEQUIPAMENTOS.RetornaMarca(lstEQUIPAMENTOS(N).Tipo, False, False).ToUpper
                    Case "HENRY"
                        If arrCONFIGS(N).Conectado Then
                            If lstEQUIPAMENTOS(N).Tipo = TipoHenry.HenryPrimme Then
                                For i As Integer = 0 To objPRIMME.Count - 1
                                    If objPRIMME(i).DadosEquipamentoOnline.ID = lstEQUIPAMENTOS(N).ID Then
                                        sessaoOK = objPRIMME(i).CancelarLiberacaoCatracaContinuo()
                                        Exit For
                                    End If
                                Next i
                            ElseIf lstEQUIPAMENTOS(N).VersaoEpron = 7 Then
                                ' Cancelling on a version 7 device restores the configured arm
                                ' mode through the list position N rather than the ID. Errors
                                ' there are caught inside that function, so they do not restart
                                ' the service.
                                sessaoOK = RetornaEstadoBracoHenry7x(N)
                                ' The turn-control flag is cleared even when restoring the arm
                                ' mode failed. It is set again only after a successful
                                ' continuous-release command.
                                arrCONFIGS(N).NaoControlarGiro = False
                            End If
                        End If
                    Case "GALNELIA"
                        sessaoOK = objSECBIO.AcionamentoAtivado(IDEquipamento)
                        If sessaoOK Then
                            objSECBIO.LiberarAcesso(IDEquipamento, BiometriaGalnelia.TipoLiberacao.FimAcessoLiberado, Nothing)

                        End If
                    Case "TOPDATA"
                        sessaoOK = True
                    Case "PROVEU"
                        sessaoOK = True
                    Case "TRIX"
                        Dim objEquipamentos As New Equipamentos(minhaSESSAO)
                        Dim cfgEQUIP As New Equipamentos.stuEQUIPAMENTO
                        objEquipamentos.LocalizarEquipamento(IDEquipamento, cfgEQUIP)
                        sessaoOK = objTRIX.LiberarAcesso(cfgEQUIP, TrixXTM.TipoLiberacao.FimAcessoLiberado)
                    Case "DIGICON"
                        If lstEQUIPAMENTOS(N).Tipo = TipoEquipamento.mcaNet OrElse lstEQUIPAMENTOS(N).Tipo = TipoEquipamento.mcaNetIDF Then
                            sessaoOK = Not objMCANET.CancelarAcessoContinuo(lstEQUIPAMENTOS(N)).ErroComunicacao
                        End If
                End Select
                If sessaoOK Then log_comu.SalvarLinha(TipoPacoteRegistro.AcionamentoCatraca, minhaSESSAO.TraduzPalavra("Cancela acesso contínuo", False, False) & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID: " & IDEquipamento.ToString)
                Return sessaoOK
            Next
            Return False
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Procura uma pessoa no servidor ONLINE com a matrícula
    ''' </summary>
    ''' <param name="matricula" type="string"> 
    '''     <para>  
    '''        Código / Matrícula a ser procurada
    '''     </para> 
    ''' </param> 
    ''' <param name="IDEquipamento" type="int"> 
    '''     <para>  
    '''         ID do equipamento a ser liberada
    '''     </para> 
    ''' </param> 
    ''' <returns> 
    '''     retorna um objeto do tipo "stuRESPOSTA_ONLINE"
    ''' </returns> 
    Public Function ProcuraPessoaServidor(ByVal matricula As String, ByVal IDEquipamento As Integer) As stuRESPOSTA_ONLINE Implements IWCFServicoOnline.ProcuraPessoaServidor
        ' Only matricula and IDEquipamento come from the caller. Every other argument of
        ' ProcessaAcessoOnline is fixed for this lookup.
        Return ProcessaAcessoOnline(matricula, IDEquipamento, False, 255, False, DateTime.MinValue, TiposPerifericos.Nenhum, True, False)
    End Function

    ''' <summary>
    ''' Faz a captuda de uma digital apenas
    ''' </summary>
    ''' <param name="tipoScanner" type="Galnelia.Comum.ScannersDigitais.TiposBiometrias"> 
    '''     <para>  
    '''         Tipo do scanner a capturar a digurar a digitall    
    '''     </para> 
    ''' </param> 
    ''' <param name="templateComparar" type="Byte[]"> 
    '''     <para>  
    '''         Preencher apenar se deseja conferir os dados, Array de byte template a ser comparar 
    '''     </para> 
    ''' </param> 
    ''' <param name="fazerCadastro" type="bool"> 
    '''     <para>  
    '''        Somente para Cadastro no Kernel
    '''     </para> 
    ''' </param> 
    ''' <returns> 
    '''     retorna uma do tipo uma digita se for o caso 
    ''' </returns> 
    Public Function CapturarUmaDigital(ByVal tipoScanner As TiposBiometrias, ByVal templateComparar As Byte(), ByVal fazerCadastro As Boolean) As TemplateScanner Implements IWCFServicoOnline.CapturarUmaDigital

        Dim RetTemplates As New TemplateScanner

        ' Only GalneliaBio is handled; any other scanner type returns an empty TemplateScanner.
        Select Case tipoScanner
            Case TiposBiometrias.GalneliaBio
                RetTemplates = objSECBIO.CapturarUmaDigital(templateComparar, fazerCadastro)
        End Select

        'ajusta o template do scanner e coloca a imagem serializada em bytes
        If RetTemplates.Imagem IsNot Nothing Then
            ' The reply carries the picture only as JPEG bytes. Imagem is cleared so the Image
            ' object itself is not sent back to the client.
            Using streamImagem As New MemoryStream
                RetTemplates.Imagem.Save(streamImagem, System.Drawing.Imaging.ImageFormat.Jpeg)
                RetTemplates.BytesImagem = streamImagem.ToArray
            End Using
            RetTemplates.Imagem.Dispose()
            RetTemplates.Imagem = Nothing
        End If

        Return RetTemplates

    End Function

    ''' <summary>
    ''' Faz a captuda de uma digital apenas
    ''' </summary>
    ''' <param name="tipoScanner" type="Galnelia.Comum.ScannersDigitais.TiposBiometrias"> 
    '''     <para>  
    '''         Tipo do scanner a capturar a digurar a digitall
    '''     </para> 
    ''' </param> 
    ''' <param name="templateComparar" type="Byte[]"> 
    '''     <para>  
    '''         Preencher apenar se deseja conferir os dados, Array de byte template a ser comparar 
    '''     </para> 
    ''' </param> 
    ''' <param name="fazerCadastro" type="bool"> 
    '''     <para>  
    '''         Somente para Cadastro no Kernel
    '''     </para> 
    ''' </param> 
    ''' <param name="callback" type="System.AsyncCallback"> 
    '''     <para>  
    '''        Função de retorno
    '''     </para> 
    ''' </param> 
    ''' <param name="estado" type="System.AsyncCallback"> 
    '''     <para>  
    '''        Objeto com o status da captura se cancelada
    '''     </para> 
    ''' </param> 
    ''' <returns> 
    '''     retorna uma do tipo uma digita se for o caso 
    ''' </returns> 
    Public Function BeginCapturarUmaDigital(ByVal tipoScanner As ScannersDigitais.TiposBiometrias, ByVal templateComparar() As Byte, ByVal fazerCadastro As Boolean, ByVal callback As System.AsyncCallback, ByVal estado As Object) As System.IAsyncResult Implements IWCFServicoOnline.BeginCapturarUmaDigital
        Dim resultado As New ResultadoCapturarDigitalAsync(estado)
        'Thread para tentar a captura no leitor até algum dado ser retornado.
        Dim objThread As New System.Threading.Thread(
            Sub()
                ' This thread blocks until the capture returns. CancelaCapturarUmaDigital is the
                ' way to stop a capture that is still waiting.
                Dim scanner As TemplateScanner
                Try
                    scanner = CapturarUmaDigital(tipoScanner, templateComparar, fazerCadastro)
                Catch ex As Exception
                    RaiseEvent GerouException(ex)
                    scanner = New TemplateScanner With {.Falha = True, .MensagemFalha = ex.Message}
                End Try
                resultado.Concluir(scanner)
                callback(resultado)

            End Sub)
        objThread.Start()
        Return resultado
    End Function

    ''' <summary>
    ''' Termina o a captura assincornizada da digital
    ''' </summary>
    ''' <param name="resultado" type="System.IAsyncResult"> 
    '''     <para>  
    '''         Enviado pela função de calback
    '''     </para> 
    ''' </param> 
    ''' <returns> 
    '''     retorna uma do tipo uma digita se for o caso 
    ''' </returns> 
    Public Function EndCapturarUmaDigital(ByVal resultado As IAsyncResult) As ScannersDigitais.TemplateScanner Implements IWCFServicoOnline.EndCapturarUmaDigital
        ' The cast succeeds only for the ResultadoCapturarDigitalAsync that the capture thread
        ' passes to the callback. Any other IAsyncResult throws InvalidCastException.
        Return CType(resultado, ResultadoCapturarDigitalAsync).ResultadoCaptura
    End Function

    ''' <summary>
    ''' Cancela a captura de um digital
    ''' </summary>
    ''' <param name="tipoScanner" type="Galnelia.Comum.ScannersDigitais.TiposBiometrias"> 
    '''     <para>  
    '''         Tipo do scanner a capturar as digital
    '''     </para> 
    ''' </param> 
    Public Sub CancelaCapturarUmaDigital(ByVal tipoScanner As TiposBiometrias) Implements IWCFServicoOnline.CancelaCapturarUmaDigital
        ' Only GalneliaBio captures can be cancelled; other types are ignored.
        Select Case tipoScanner
            Case TiposBiometrias.GalneliaBio
                objSECBIO.CancelaCapturaUmaDigital()
        End Select
    End Sub

    ''' <summary>
    ''' indice is a position in lstEQUIPAMENTOS and arrCONFIGS, not an equipment ID. An index out of
    ''' range, or no list loaded, ends in the Catch and returns False.
    ''' </summary>
    Public Function RetornaEstadoBracoHenry7x(ByVal indice As Integer) As Boolean Implements IWCFServicoOnline.RetornaEstadoBracoHenry7x

        Try
            Dim estadoBraco As Boolean = False
            Dim henry7x As New Henry7x(minhaSESSAO)
            Dim configEquipamento As Henry7x.ConfigHenry7x = henry7x.RetornaConfigEquipamento(lstEQUIPAMENTOS(indice).Config)

            ' The arm goes back to the mode stored in the device configuration, not always to
            ' normal. A configured mode other than these three sends nothing and returns False.
            If configEquipamento.TipoLiberacaoBraco = Henry7x.TipoLiberacaoBraco.Padrao Then
                estadoBraco = mKernel.EnviaTipoCatraca(arrCONFIGS(indice).H7xIndice, Kernel7x.SStatusGiro.Normal, 0)

            ElseIf configEquipamento.TipoLiberacaoBraco = Henry7x.TipoLiberacaoBraco.Liberado Then
                estadoBraco = mKernel.EnviaTipoCatraca(arrCONFIGS(indice).H7xIndice, Kernel7x.SStatusGiro.LiberacaoContinuo, 0)

            ElseIf configEquipamento.TipoLiberacaoBraco = Henry7x.TipoLiberacaoBraco.Bloqueado Then
                estadoBraco = mKernel.EnviaTipoCatraca(arrCONFIGS(indice).H7xIndice, Kernel7x.SStatusGiro.CatracaBloqueada, 0)

            End If

            Return estadoBraco

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Return False
        End Try

    End Function

    Public Function ConferirDigital(ByVal tipoScanner As Galnelia.Comum.ScannersDigitais.TiposBiometrias,
                                   ByVal template() As Byte,
                                    ByVal digitalId As Integer) As Boolean Implements Galnelia.Comum.IWCFServicoOnline.ConferirDigital

        Dim conferido As Boolean = False

        ' Any scanner type other than GalneliaBio is never checked and returns False.
        If tipoScanner = Galnelia.Comum.ScannersDigitais.TiposBiometrias.GalneliaBio Then
            conferido = objSECBIO.ConferirDigital(template, digitalId)
        End If

        Return conferido
    End Function


End Class
