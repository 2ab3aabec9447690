' Validates the person form, copies its controls into a stuPESSOA record and saves it through
' Clube.Pessoas, inserting when xID_PESSOA is 0 and updating otherwise. A save result other than
' Sucesso is turned into a translated message aimed at the control that caused it, and the method
' then returns False. After a successful save the person's ID is settled, and the linked data is
' rebuilt from form state in this order: photos, vehicles, extra levels, function schedules and
' classes. Each of these steps deletes the stored links first and then inserts them again. The
' steps depend on form fields that other parts of the class fill in: xID_PESSOA, clicou_concluir,
' estado_antigo, arrFOTOS, mudouFoto, veiculos, dtOUTROS_NIVEIS and dtTURMAS.
Imports Galnelia.Clube
Imports Galnelia.Clube.Pessoas
Imports Galnelia.Comum
Imports Galnelia.Comum.Classificacoes
Imports Galnelia.Comum.Utils
Imports Galnelia.Comum.Consultas
Imports Galnelia.Comum.Empresas
Imports Galnelia.Comum.GrausParentesco

Partial Public Class frmPESSOA_DADOS
    Inherits Form

    ''' <summary>
    ''' Returns True when the record and its links were written, or when editing is restricted.
    ''' Returns False when validation fails, the user cancels, or the save reports any result other
    ''' than Sucesso.
    ''' </summary>
    Private Function EnviaDados() As Boolean

        ' With restri_alt set the form saves nothing but reports success, so a caller that closes
        ' on True still closes.
        If restri_alt Then
            Return True
        End If

        ' Consiste_Dados runs before any helper object is created, so a form that fails it
        ' produces no database calls at all.
        If Not Consiste_Dados() Then
            Return False
        End If

        ' Every helper below is built on the same DLLSessao, so queries, translations and saves
        ' all go through one session.
        Dim classif As Comum.Classificacoes
        Dim objConsultas As Consultas
        objConsultas = New Consultas(DLLSessao)

        Dim objPessoas As Clube.Pessoas
        objPessoas = New Clube.Pessoas(DLLSessao)
        Dim obj As New stuPESSOA
        Dim h7xConfig As Comum.Henry7x.Config7xPessoa
        Dim h7x As Comum.Henry7x
        h7x = New Comum.Henry7x(DLLSessao)
        classif = New Comum.Classificacoes(DLLSessao)

        ' clicou_concluir is cleared as soon as it is read, so the required-service check runs
        ' once per click of the finish action and is skipped on later calls until the flag is set
        ' again.
        If clicou_concluir Then
            clicou_concluir = False

            If classif.VerificarExigirServicos(CInt(cboCLASSIF.SelectedValue)) Then
                ' Only checks whether any pessoas_servicos row exists for the current xID_PESSOA.
                ' The query text is built by appending the integer ID.
                If Not objConsultas.TemRegistros("select pessoa_id from pessoas_servicos where pessoa_id = " & xID_PESSOA.ToString()) Then
                    MsgBox(DLLSessao.TraduzPalavra("Para utilizar a classificação") & " '" & cboCLASSIF.Text & "' " & DLLSessao.TraduzPalavra("é necessário vincular a pessoa a um serviço"), vbExclamation)
                    ' Opens the services screen by calling its click handler directly with Nothing
                    ' for sender and event args. The save is then abandoned so the user can add a
                    ' service first.
                    lnkSERVICOS_LinkClicked(Nothing, Nothing)
                    Return False
                End If
            End If

        End If

        ' Defaults that later steps may override. HorarioID and NivelID stay 1 unless the state is
        ' Normal and a combo item is selected. EstadoCivilID keeps Integer.MinValue as its unset
        ' value when the marital-status combo is empty.
        obj.HorarioID = 1
        obj.NivelID = 1
        obj.EstadoCivilID = Integer.MinValue

        obj.NIdentificador = txtMATRICULA.Text
        obj.Nome = txtNOME.Text
        obj.EmpresaID = CInt(cboEMPRESA.SelectedValue)
        obj.ClassificacaoID = CInt(cboCLASSIF.SelectedValue)

        obj.NFolha = txtFOLHA.Text

        ' Combo position maps to state as 0 Normal, 1 Ferias, 2 Provisorio, 3 Desligado. Any other
        ' index, such as -1, leaves obj.Estado at the default of a new stuPESSOA.
        Select Case cboESTADO.SelectedIndex
            Case 0
                obj.Estado = TipoEstadoPessoa.Normal
            Case 1
                obj.Estado = TipoEstadoPessoa.Ferias
            Case 2
                obj.Estado = TipoEstadoPessoa.Provisorio
            Case 3
                obj.Estado = TipoEstadoPessoa.Desligado
        End Select

        ' Schedule and level are read from their combos only for Normal. For example, a person set
        ' to Ferias is always saved with HorarioID 1 and NivelID 1, whatever the combos show.
        If obj.Estado = TipoEstadoPessoa.Normal Then
            If cboHORARIO.SelectedIndex <> -1 Then obj.HorarioID = CInt(cboHORARIO.SelectedValue)
            If cboNIVEL.SelectedIndex <> -1 Then obj.NivelID = CInt(cboNIVEL.SelectedValue)
        End If

        ' Asks for confirmation only when the state changes into Desligado, judged against
        ' estado_antigo. Saving a person who was already Desligado does not ask again.
        If obj.Estado = TipoEstadoPessoa.Desligado And estado_antigo <> TipoEstadoPessoa.Desligado Then
            If MsgBox(DLLSessao.TraduzPalavra("Configurar o estado para 'Desligado' irá fazer a pessoa ficar invisível no sistema. Tem certeza que deseja continuar?"), MsgBoxStyle.Question + vbYesNo) <> MsgBoxResult.Yes Then
                Return False
            End If
        End If

        ' IsDate guards the CDate call, so an empty or half-typed mask clears the date with
        ' Nothing instead of throwing. The same pattern is used for the other date fields below.
        If IsDate(mskDATA_INI.Text) Then
            obj.ValidadeDataIni = CDate(mskDATA_INI.Text)
        Else
            obj.ValidadeDataIni = Nothing
        End If

        If IsDate(mskDATA_FIM.Text) Then
            obj.ValidadeDataFim = CDate(mskDATA_FIM.Text)
        Else
            obj.ValidadeDataFim = Nothing
        End If

        ' Times are stored as the raw mask text. Unlike the dates, an invalid time leaves the
        ' field unassigned rather than setting it to Nothing.
        If IsDate(mskHORA_INI.Text) Then obj.ValidadeHoraIni = mskHORA_INI.Text
        If IsDate(mskHORA_FIM.Text) Then obj.ValidadeHoraFim = mskHORA_FIM.Text

        obj.Obs = txtOBS.Text

        obj.SemDigital = chkN_DIGITAL.Checked
        obj.Master = chkMASTER.Checked

        obj.Endereco = txtENDERECO.Text
        obj.Bairro = txtBAIRRO.Text
        obj.Cidade = txtCIDADE.Text
        obj.UF = txtESTADO.Text
        ' Cep is set only when the mask text differs from its unfilled pattern. A CEP the user
        ' never typed is therefore not stored as placeholder characters.
        If mskCEP.Text <> "_____-___" Then obj.Cep = mskCEP.Text
        obj.Telefone = txtTELEFONE.Text
        obj.Celular = txtCELULAR.Text
        obj.EMail = txtEMAIL.Text

        obj.RG = txtRG.Text
        If IsDate(mskEXPEDICAO.Text) Then
            obj.RGExped = CDate(mskEXPEDICAO.Text)
        Else
            obj.RGExped = Nothing
        End If
        obj.RGSSP = txtSSP.Text

        obj.CPF = txtCPF.Text

        obj.NomePai = txtPAI.Text
        obj.NomeMae = txtMAE.Text
        obj.Cargo = txtCARGO.Text
        obj.EmpresaNome = txtNOME_EMPRESA.Text
        obj.EmpresaFone = txtEMPRESA_FONE.Text
        obj.Ramal = txtEMPRESA_RAMAL.Text
        If IsDate(mskNASCIMENTO.Text) Then
            obj.Nascimento = CDate(mskNASCIMENTO.Text)
        Else
            obj.Nascimento = Nothing
        End If
        ' Index 1 is the only choice that gives SexoMasculino False. Index 0, any other index and
        ' no selection (-1) all give True.
        If cboSEXO.SelectedIndex = 1 Then
            obj.SexoMasculino = False
        Else
            obj.SexoMasculino = True
        End If

        ' Emptiness is judged by the combo text, not by SelectedIndex. Only non-empty text
        ' overrides the Integer.MinValue default set earlier.
        If cboESTADO_CIVIL.Text.Length <> 0 Then obj.EstadoCivilID = CInt(cboESTADO_CIVIL.SelectedValue)

        ' Each of the five filters is read only when its label has a caption and its combo has
        ' text. An empty caption skips the filter, so its ID is left unassigned on obj.
        If lblFILTRO1.Text <> "" Then
            If cboFILTRO1.Text.Length <> 0 Then obj.Filtro1ID = CInt(cboFILTRO1.SelectedValue)
        End If

        If lblFILTRO2.Text <> "" Then
            If cboFILTRO2.Text.Length <> 0 Then obj.Filtro2ID = CInt(cboFILTRO2.SelectedValue)
        End If

        If lblFILTRO3.Text <> "" Then
            If cboFILTRO3.Text.Length <> 0 Then obj.Filtro3ID = CInt(cboFILTRO3.SelectedValue)
        End If

        If lblFILTRO4.Text <> "" Then
            If cboFILTRO4.Text.Length <> 0 Then obj.Filtro4ID = CInt(cboFILTRO4.SelectedValue)
        End If

        If lblFILTRO5.Text <> "" Then
            If cboFILTRO5.Text.Length <> 0 Then obj.Filtro5ID = CInt(cboFILTRO5.SelectedValue)
        End If

        obj.Pais = txtNACIONALIDADE.Text
        obj.Naturalidade = txtNATURALIDADE.Text
        obj.Pais = txtNACIONALIDADE.Text

        ' The provisional number is always copied. Its start and end dates follow the same
        ' IsDate-or-Nothing rule used for the other dates.
        obj.NProvisorio = txtPROVISORIO.Text
        If IsDate(mskPROVISORIO_INICIO.Text) Then
            obj.ProvisorioInicio = CDate(mskPROVISORIO_INICIO.Text)
        Else
            obj.ProvisorioInicio = Nothing
        End If
        If IsDate(mskPROVISORIO_FIM.Text) Then
            obj.ProvisorioFim = CDate(mskPROVISORIO_FIM.Text)
        Else
            obj.ProvisorioFim = Nothing
        End If

        ' h7xConfig is a value held only for this call. Its three relay flags come from the
        ' checkboxes, and h7x.RetornaString turns them into the single string kept in
        ' obj.H7xConfig.
        h7xConfig.Rele1 = chk7XRELE1.Checked
        h7xConfig.Rele2 = chk7XRELE2.Checked
        h7xConfig.Rele3 = chk7XRELE3.Checked

        obj.H7xConfig = h7x.RetornaString(h7xConfig)

        ' Allowed and denied process IDs are set only when their combo shows text. Otherwise those
        ' fields stay as the new stuPESSOA left them.
        If cboPROC_LIBERADO.Text.Length <> 0 Then obj.ProcessoLiberadoID = CInt(cboPROC_LIBERADO.SelectedValue)
        If cboPROC_NEGADO.Text.Length <> 0 Then obj.ProcessoNegadoID = CInt(cboPROC_NEGADO.SelectedValue)

        ' A hidden checkbox forces NaoUtilizarTeclado to False, so a checked state that the user
        ' cannot see is never saved.
        If chkNAO_UTILIZAR_TECLADO.Visible Then
            obj.NaoUtilizarTeclado = chkNAO_UTILIZAR_TECLADO.Checked
        Else
            obj.NaoUtilizarTeclado = False
        End If

        obj.GerarBoletoAutomaticamente = chkGERAR_AUTO_COBRANCA.Checked

        ' Billing address, billing account and consumption password are copied as entered. Their
        ' validation comes back through the Cobranca and senha result codes handled below.
        obj.UsarEnderecoCobranca = chkUSAR_ENDERECO_COBRANCA.Checked
        obj.ContaBoletoID = CInt(cboCONTA_BOLETO.SelectedValue)
        obj.CobrancaBairro = txtCOBRANCA_BAIRRO.Text
        obj.CobrancaCEP = txtCOBRANCA_CEP.Text
        obj.CobrancaCidade = txtCOBRANCA_CIDADE.Text
        obj.CobrancaEndereco = txtCOBRANCA_ENDERECO.Text
        obj.CobrancaUF = txtCOBRANCA_ESTADO.Text
        obj.SenhaConsumo = txtSENHA_CONSUMO.Text

        ' BancoID is set only when a bank is selected. The agency and account texts are always
        ' copied, even when empty.
        If ((cboBANCO.SelectedIndex) > -1) Then obj.BancoID = CInt(cboBANCO.SelectedValue)
        obj.Agencia = txtAGENCIA.Text
        obj.AgenciaDigito = txtAGENCIA_DIGITO.Text
        obj.ContaCorrenteNumero = txtN_CONTA_CORRENTE.Text
        obj.ContaCorrenteDigito = txtCONTA_CORRENTE_DIGITO.Text

        Dim resultado As ResultadoGravacaoPessoa
        ' A zero ID means a new person, so IncluirPessoa is called. Any other ID updates that
        ' record through AlterarPessoa.
        If xID_PESSOA = 0 Then
            resultado = objPessoas.IncluirPessoa(obj)
        Else
            ' Only when editing and the dependents link is visible: every stored dependent is
            ' deleted and each grid row is inserted again. The grau_parentesco text is turned into
            ' an ID by RetornaID. All of this happens before AlterarPessoa is called.
            If lnkDEPENDENTES.Visible Then
                Dim grauParentesco As GrausParentesco
                grauParentesco = New GrausParentesco(DLLSessao)

                objPessoas.DependentesExcluir(xID_PESSOA)

                For Each linha As DataGridViewRow In dgvDEPENDENTES.Rows
                    objPessoas.DependentesIncluir(xID_PESSOA, CInt(linha.Cells("id").Value), grauParentesco.RetornaID(linha.Cells("grau_parentesco").Value.ToString))
                Next
            End If

            resultado = objPessoas.AlterarPessoa(xID_PESSOA, obj)
        End If

        ' Each failure case calls Mens_erro with a translated message, a flag and the control to
        ' focus. Where that control sits in a hidden panel, the panel (pnlADICIONAIS or
        ' pnlPROVISORIO) is made visible first so the control can be shown.
        Select Case resultado
            Case ResultadoGravacaoPessoa.NomeNaoInformado
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("nome") & " " & DLLSessao.TraduzPalavra("corretamente"), False, txtNOME)
            Case ResultadoGravacaoPessoa.InconsistenciaBairro
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Bairro") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtBAIRRO)
            Case ResultadoGravacaoPessoa.InconsistenciaCargo
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Cargo") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtCARGO)
            Case ResultadoGravacaoPessoa.InconsistenciaCelular
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Celular") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtCELULAR)
            Case ResultadoGravacaoPessoa.InconsistenciaCep
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("CEP") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, mskCEP)
            Case ResultadoGravacaoPessoa.InconsistenciaCidade
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Cidade") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtCIDADE)
            Case ResultadoGravacaoPessoa.ClassificacaoNaoInformada
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Classificação") & "'", False, cboCLASSIF)
            Case ResultadoGravacaoPessoa.InconsistenciaCpf
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Cpf") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtCPF)
            Case ResultadoGravacaoPessoa.InconsistenciaEMail
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("E-Mail") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtEMAIL)
            Case ResultadoGravacaoPessoa.InconsistenciaEmpresaFone
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Telefone") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtEMPRESA_FONE)
            Case ResultadoGravacaoPessoa.EmpresaNaoInformada
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Empresa") & "'", False, cboEMPRESA)
            Case ResultadoGravacaoPessoa.InconsistenciaEmpresaNome
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome da Empresa") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtNOME_EMPRESA)
            Case ResultadoGravacaoPessoa.InconsistenciaEndereco
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Endereço") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtENDERECO)
            Case ResultadoGravacaoPessoa.EstadoCivilNaoInformado
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Estado Civil") & "'", True, cboESTADO_CIVIL)
            Case ResultadoGravacaoPessoa.HorarioNaoInformado
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Horário") & "'", False, cboHORARIO)
            Case ResultadoGravacaoPessoa.InconsistenciaDatas
                ' Field captions such as the provisional number come from RetornaNomeCampo, using
                ' a config key and a default label. The message therefore matches whatever name
                ' the installation gives that field.
                pnlPROVISORIO.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("Inconsistência nas datas do " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")), False, mskPROVISORIO_INICIO)
            Case ResultadoGravacaoPessoa.InconsistenciaDatasValidade
                Mens_erro(DLLSessao.TraduzPalavra("Inconsistência nas datas de validade"), False, mskDATA_INI)
            Case ResultadoGravacaoPessoa.InconsistenciaNaturalidade
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Naturalidade") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtNATURALIDADE)
            Case ResultadoGravacaoPessoa.InconsistenciaNFolha
                ' The caption returned by RetornaNomeCampo is passed through TraduzPalavra here as
                ' well, so a custom label can still be translated.
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Folha")) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, txtFOLHA)
            Case ResultadoGravacaoPessoa.JaExisteNFolha
                Mens_erro(DLLSessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") & " " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Folha"), False, txtFOLHA)
            Case ResultadoGravacaoPessoa.InconsistenciaNIdentificador
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador")) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, txtMATRICULA)
            Case ResultadoGravacaoPessoa.JaExisteNIdentificador
                Mens_erro(DLLSessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") & " " & DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador")), False, txtMATRICULA)
            Case ResultadoGravacaoPessoa.JaExisteNIdentificadorProvisorio
                Mens_erro(DLLSessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") & " " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador") & " em " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório"), False, txtMATRICULA)
            Case ResultadoGravacaoPessoa.NivelNaoInformado
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") & " 'Nível'", False, cboNIVEL)
            Case ResultadoGravacaoPessoa.InconsistenciaNome
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, txtNOME)
            Case ResultadoGravacaoPessoa.InconsistenciaNomeMae
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome da Mãe") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtMAE)
            Case ResultadoGravacaoPessoa.InconsistenciaNomePai
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome do Pai") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtPAI)
            Case ResultadoGravacaoPessoa.InconsistenciaNProvisorio
                pnlPROVISORIO.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, txtPROVISORIO)
            Case ResultadoGravacaoPessoa.JaExisteNProvisorioComoNIdentificador
                pnlPROVISORIO.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("Esse " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToLower & " já está sendo utilizado") & " " & DLLSessao.TraduzPalavra("como") & " " & DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador")), False, txtPROVISORIO)
            Case ResultadoGravacaoPessoa.JaExisteNProvisorio
                pnlPROVISORIO.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("Esse " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToLower & " já está sendo utilizado"), False, txtPROVISORIO)
            Case ResultadoGravacaoPessoa.InconsistenciaObs
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Obs") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, txtOBS)
            Case ResultadoGravacaoPessoa.InconsistenciaNacionalidade
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nacionalidade") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtNACIONALIDADE)
            Case ResultadoGravacaoPessoa.InconsistenciaRamalEmpresa
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Ramal") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtEMPRESA_RAMAL)
            Case ResultadoGravacaoPessoa.RegistroNaoEncontrado
                ' A record that is no longer found has no control to focus, so Nothing is passed.
                Mens_erro(DLLSessao.TraduzPalavra("Registro não encontrado"), False, Nothing)
            Case ResultadoGravacaoPessoa.InconsistenciaRG
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("RG") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtRG)
            Case ResultadoGravacaoPessoa.JaExisteRG
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("Já existe um registro com o RG informado"), True, txtRG)
            Case ResultadoGravacaoPessoa.InconsistenciaRgSSP
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("SSP") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtSSP)
            ' Sucesso has no action here, and the code after the Select then carries out the
            ' linked-data updates.
            Case ResultadoGravacaoPessoa.Sucesso
            Case ResultadoGravacaoPessoa.InconsistenciaFoneCasa
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Telefone") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtTELEFONE)
            Case ResultadoGravacaoPessoa.InconsistenciaEstado
                pnlADICIONAIS.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Estado") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), True, txtESTADO)
            Case ResultadoGravacaoPessoa.UsuarioNaoEncontrado
                Mens_erro(DLLSessao.TraduzPalavra("Usuário não encontrado"), False, Nothing)
            ' UsuarioInvalido and SenhaInvalida show no message, but they still make the method
            ' return False at the check after this Select.
            Case ResultadoGravacaoPessoa.UsuarioInvalido
            Case ResultadoGravacaoPessoa.SenhaInvalida
            Case ResultadoGravacaoPessoa.PreenchaNumeroFolha
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Folha")) & "' " & DLLSessao.TraduzPalavra("corretamente"), True, txtFOLHA)
            Case ResultadoGravacaoPessoa.InconsistenciaIdentificadorProvisorio
                Mens_erro(DLLSessao.TraduzPalavra("O") & " " & lblN_IDENTIFICADOR.Text & " " & DLLSessao.TraduzPalavra("deve ser diferente de") & " " & lblPROVISORIO.Text, False, txtMATRICULA)
            Case ResultadoGravacaoPessoa.InconsistenciaCobrancaBairro
                ' The billing and bank cases pass Nothing to Mens_erro. They open pnlADICIONAIS
                ' and pnlCOBRANCA after the message and then focus the field themselves, because
                ' that field is inside panels that may still be hidden when the message appears.
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Bairro") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, Nothing)
                ' Aqui abre o campo endereco cobrança para que se possa preencher o campo caso tenha erro de validacao
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtCOBRANCA_BAIRRO.Focus()
            Case ResultadoGravacaoPessoa.InconsistenciaCobrancaCep
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("CEP") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtCOBRANCA_CEP.Focus()
            Case ResultadoGravacaoPessoa.InconsistenciaCobrancaCidade
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Cidade") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtCOBRANCA_CIDADE.Focus()
            Case ResultadoGravacaoPessoa.InconsistenciaCobrancaEndereco
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Endereco") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtCOBRANCA_ENDERECO.Focus()
            Case ResultadoGravacaoPessoa.InconsistenciaCobrancaEstado
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Estado") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtCOBRANCA_ESTADO.Focus()
            Case ResultadoGravacaoPessoa.BiometriasComNumeroIdentificador
                Mens_erro(DLLSessao.TraduzPalavra("Não é possível limpar o campo") & " " & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador") & " " & DLLSessao.TraduzPalavra("enquanto houver biometrias cadastradas para esta pessoa."), False, Nothing)
            Case ResultadoGravacaoPessoa.senhaInconsistenciaConsumo
                ' Both panels are brought to the front as well as made visible, so the consumption
                ' password box is on top when Mens_erro focuses it.
                pnlADICIONAIS.BringToFront()
                pnlADICIONAIS.Visible = True
                pnlCONSUMO.BringToFront()
                pnlCONSUMO.Visible = True
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Senha Consumo") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, txtSENHA_CONSUMO)
            Case ResultadoGravacaoPessoa.InconsistenciaAgencia
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Agência") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtAGENCIA.Focus()
            Case ResultadoGravacaoPessoa.InconsistenciaAgenciaDigito
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Agência Dígito") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtAGENCIA_DIGITO.Focus()
            Case ResultadoGravacaoPessoa.InconsistenciaCorrenteDigito
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Conta Corrente Dígito") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtCONTA_CORRENTE_DIGITO.Focus()
            Case ResultadoGravacaoPessoa.InconsistenciaContaCorrente
                Mens_erro(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nº Conta Corrente") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtN_CONTA_CORRENTE.Focus()
            Case ResultadoGravacaoPessoa.PreenchaAgencia
                Mens_erro(DLLSessao.TraduzPalavra("Preencha a") & " '" & DLLSessao.TraduzPalavra("Agência") & "' " & DLLSessao.TraduzPalavra("corretamente"), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtAGENCIA.Focus()
            Case ResultadoGravacaoPessoa.PreenchaAgenciaDigito
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o") & " '" & DLLSessao.TraduzPalavra("Dígito da Agência") & "' " & DLLSessao.TraduzPalavra("corretamente"), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtAGENCIA_DIGITO.Focus()
            Case ResultadoGravacaoPessoa.PreenchaContaCorrente
                Mens_erro(DLLSessao.TraduzPalavra("Preencha a") & " '" & DLLSessao.TraduzPalavra("Conta Corrente") & "' " & DLLSessao.TraduzPalavra("corretamente"), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtN_CONTA_CORRENTE.Focus()
            Case ResultadoGravacaoPessoa.PreenchaCorrenteDigito
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o") & " '" & DLLSessao.TraduzPalavra("Dígito da Conta Corrente") & "' " & DLLSessao.TraduzPalavra("corretamente"), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                txtCONTA_CORRENTE_DIGITO.Focus()
        End Select

        ' Every result except Sucesso ends the method here. Nothing below runs unless the person
        ' row was written.
        If resultado <> ResultadoGravacaoPessoa.Sucesso Then
            Return False
        End If

        If txtMATRICULA.ReadOnly And txtMATRICULA.Text = "(" & DLLSessao.TraduzPalavra("Automático") & ")" Then
            xID_PESSOA = objPessoas.RetornaUltimoID
            Dim dt As DataTable
            dt = objConsultas.RetornaTabela("select n_identificador from pessoas where id = " & xID_PESSOA.ToString)
            txtMATRICULA.Text = dt.Rows(0).Item(0).ToString
            dt.Dispose()
        End If

        ' For any other new record the ID also comes from RetornaUltimoID. This gives the
        ' linked-data steps below a non-zero ID after a successful insert.
        If xID_PESSOA = 0 Then
            xID_PESSOA = objPessoas.RetornaUltimoID
        End If

        GC.Collect()

        ' With classification value 1, all service links and all dependents of the saved person
        ' are removed. This runs after any dependents were rewritten above, so the grid contents
        ' do not survive for this classification.
        If xID_PESSOA <> 0 And CInt(cboCLASSIF.SelectedValue) = 1 Then
            Dim ps As New Comum.PessoasServicos(DLLSessao)
            ps.ExcluirPessoaServico(xID_PESSOA)

            objPessoas.DependentesExcluir(xID_PESSOA)
        End If

        Dim I As Integer
        Dim img As Bitmap

        ' Walks the photo slots listed in cboFOTOS's DataTable. arrFOTOS and mudouFoto are indexed
        ' in parallel with those rows, so both need at least Rows.Count entries. For example, with
        ' 3 photo types the loop covers indexes 0 to 2.
        If xID_PESSOA <> 0 Then
            Dim dtFotos As DataTable
            Dim maxIndice As Integer

            dtFotos = CType(cboFOTOS.DataSource, DataTable)

            maxIndice = dtFotos.Rows.Count - 1

            For I = 0 To maxIndice
                ' An empty slot is sent as Nothing. A slot the user changed to empty therefore
                ' goes to SalvaFoto as Nothing rather than being skipped.
                If arrFOTOS(I) Is Nothing Then
                    img = Nothing
                Else
                    ' A new Bitmap is built from the stored image, so SalvaFoto receives its own
                    ' copy instead of the object held in arrFOTOS.
                    img = New Bitmap(arrFOTOS(I))
                End If

                ' Only slots flagged in mudouFoto are written, so unchanged photos cause no save
                ' calls.
                If mudouFoto(I) Then
                    objPessoas.SalvaFoto(xID_PESSOA, CInt(dtFotos.Rows(I)("id")), img)
                End If
            Next
        End If

        ' Vehicle links are rebuilt only when the vehicles link is visible. Every existing link
        ' for the person is removed first, and then the vehicles named in the veiculos field are
        ' linked again.
        If xID_PESSOA <> 0 And lnkVEICULOS.Visible Then
            Dim v As New Comum.Veiculos(DLLSessao)
            Dim dt As DataTable
            Dim dr As DataRow

            dt = objConsultas.RetornaTabela("select veiculo_id from pessoas_veiculos where pessoa_id = " & xID_PESSOA.ToString)
            ' Using disposes each query table once its rows have been processed.
            Using dt
                For Each dr In dt.Rows
                    v.ApagaVeiculosPessoas(CInt(dr("veiculo_id")), xID_PESSOA)
                Next
            End Using

            If Not String.IsNullOrEmpty(veiculos) Then
                ' veiculos is inserted directly after "in", so it must already be a bracketed ID
                ' list. For example, "(3,7)" links vehicles 3 and 7, but only those IDs that still
                ' exist in the veiculos table.
                dt = objConsultas.RetornaTabela("select id from veiculos where id in " & veiculos)
                Using dt
                    For Each dr In dt.Rows
                        v.IncluiVeiculosPessoas(CInt(dr("id")), xID_PESSOA)
                    Next
                End Using
            End If
        End If

        If xID_PESSOA <> 0 Then
            ' Extra levels are always cleared. They are inserted again from dtOUTROS_NIVEIS only
            ' when the checkbox is ticked and cboNIVEL is enabled, so unticking the box removes
            ' all extra levels on save.
            objPessoas.ApagarNiveisPessoa(xID_PESSOA)

            If chkOUTROS_NIVEIS.Checked And cboNIVEL.Enabled Then
                For Each dr As DataRow In dtOUTROS_NIVEIS.Rows
                    objPessoas.IncluirNivelPessoa(xID_PESSOA, CInt(dr("id")))
                Next
            End If
        End If

        ' Runs whenever the grid has rows, without the xID_PESSOA check used by the other steps.
        ' Stored function schedules are replaced by the grid rows.
        If dgvFUNCOES_HORARIOS.Rows.Count <> 0 Then
            Dim objHorarios As New Clube.Horarios(DLLSessao)

            objPessoas.ApagaHorarioFuncao(xID_PESSOA)

            For Each row As DataGridViewRow In dgvFUNCOES_HORARIOS.Rows
                ' Rows showing NENHUM_HORARIO are skipped, which leaves that function with no
                ' schedule. Other rows turn the schedule text into an ID with Horarios.RetornaID.
                If row.Cells("horario").Value.ToString <> NENHUM_HORARIO Then
                    objPessoas.IncluiHorarioFuncao(xID_PESSOA, objHorarios.RetornaID(row.Cells("horario").Value.ToString), CInt(row.Cells("funcao_id").Value))
                End If
            Next
        End If

        ' Class links are always cleared. They are inserted again from dtTURMAS only when the
        ' classification is not 1, matching the service and dependent removal done for that value
        ' above.
        If xID_PESSOA <> 0 Then
            Dim objTurmas As New Comum.Turmas(DLLSessao)

            objTurmas.ExcluirPessoasTurmas(xID_PESSOA)

            If CInt(cboCLASSIF.SelectedValue) <> 1 Then
                For Each dr As DataRow In dtTURMAS.Rows
                    objTurmas.IncluirPessoaTurma(xID_PESSOA, CInt(dr("id")))
                Next
            End If
        End If

        ' Reached only after a successful save and all link updates.
        Return True

    End Function

End Class
