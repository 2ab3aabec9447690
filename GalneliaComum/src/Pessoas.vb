Imports System.IO
Imports System.Drawing.Imaging
Imports Galnelia.DBA

''' <summary>
''' The people register (table pessoas): the record and its checks, the two numbers and their
''' history (numeros_historico, classificacao_historico), photos, dependants, extra levels,
''' schedules per device function and the defaults offered for a new person. GalneliaClube also uses it as
''' Galnelia.Clube.Pessoas.
''' </summary>
Partial Public Class Pessoas
    ''' <summary>
    ''' The session behind every query, config read and translation in this class; the constructor
    ''' sets it once and nothing here replaces it.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

#Region "Registro"

    ''' <summary>
    ''' Adds the person. With NIdentificadorAutomatico the identifier is the next free number,
    ''' whatever was sent; RetornaUltimoID gives the new id afterwards.
    ''' </summary>
    Public Function IncluirPessoa(ByVal Dados As stuPESSOA) As ResultadoGravacaoPessoa
        ' The config must read exactly "True". When it does, the identifier the caller sent is
        ' replaced by ProximoNumero before the checks run, so Checa_Dados validates the generated
        ' number and not the typed one.
        If minhaSESSAO.LerConfig("NIdentificadorAutomatico") = "True" Then Dados.NIdentificador = ProximoNumero().ToString

        ' PessoaID 0 is passed because the person has no id yet. The duplicate checks filter on
        ' "id <> 0", which excludes nobody, so every stored person counts as a possible holder of
        ' the numbers.
        Dim resultado As ResultadoGravacaoPessoa = Checa_Dados(0, Dados)
        If resultado <> ResultadoGravacaoPessoa.Sucesso Then Return resultado

        ' The shared field list comes first, then the creation audit fields; Atualiza runs the
        ' insert only after all the checks have passed.
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Insert("pessoas")
        InsereCampos(bd, Dados)
        bd.Insere_Campo("criacao_usu_id", IDOuNulo(minhaSESSAO.DadosUsuario.ID), TiposCampos.Inteiro)
        bd.Insere_Campo("criacao_data", Now, TiposCampos.Data)
        bd.Atualiza()

        ' The new id is read back as the highest id in pessoas. The history rows written below are
        ' attached to that id.
        Dados.ID = RetornaUltimoID
        ' A number opens a history period only when it was given; an empty identifier or
        ' provisional number leaves no row in numeros_historico.
        If Not String.IsNullOrEmpty(Dados.NIdentificador) Then GravaHistorico(Dados.ID, TiposNumero.ID, Dados.NIdentificador)
        If Not String.IsNullOrEmpty(Dados.NProvisorio) Then GravaHistorico(Dados.ID, TiposNumero.Provisório, Dados.NProvisorio)
        ' The classification always opens a period in classificacao_historico, because Checa_Dados
        ' has already required a positive ClassificacaoID.
        GravaHistorico(Dados.ID, TiposNumero.Nenhum, Dados.ClassificacaoID)
        Return ResultadoGravacaoPessoa.Sucesso
    End Function

    ''' <summary>
    ''' Writes every field of Dados over the record. The identifier cannot be cleared while the
    ''' person has biometrics; changed numbers and classification go into their history.
    ''' </summary>
    Public Function AlterarPessoa(ByVal PessoaID As Integer, ByVal Dados As stuPESSOA) As ResultadoGravacaoPessoa
        ' The stored record is loaded first, both to report a missing person and to compare the
        ' old numbers and classification with the new ones after the update.
        Dim atual As New stuPESSOA
        If Not LocalizarPessoa(PessoaID, atual) Then Return ResultadoGravacaoPessoa.RegistroNaoEncontrado

        ' The person's own id is passed, so the duplicate checks skip this row and a person
        ' keeping the same numbers is not reported as a duplicate.
        Dim resultado As ResultadoGravacaoPessoa = Checa_Dados(PessoaID, Dados)
        If resultado <> ResultadoGravacaoPessoa.Sucesso Then Return resultado

        ' The guard fires only when the identifier goes from filled to empty and the person has at
        ' least one row in pessoas_digitais. Changing the identifier to another non-empty value is
        ' allowed.
        If String.IsNullOrEmpty(Dados.NIdentificador) AndAlso Not String.IsNullOrEmpty(atual.NIdentificador) AndAlso
           Valor(minhaSESSAO, "select id from pessoas_digitais where pessoa_id = @p0", PessoaID) IsNot Nothing Then
            Return ResultadoGravacaoPessoa.BiometriasComNumeroIdentificador
        End If

        ' The update writes the same full field list as the insert. Any member of Dados left at
        ' its default therefore overwrites what was stored, so callers must send the whole record.
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Update("pessoas")
        InsereCampos(bd, Dados)
        bd.Insere_Campo("alteracao_usu_id", IDOuNulo(minhaSESSAO.DadosUsuario.ID), TiposCampos.Inteiro)
        bd.Insere_Campo("alteracao_data", Now, TiposCampos.Data)
        bd.Insere_Where("id", PessoaID, TiposCampos.Inteiro)
        bd.Atualiza()

        ' VB string comparison treats Nothing and "" as equal, so clearing a number that was
        ' already empty writes no history. A real change closes the open period and, unless the
        ' new value is empty, opens a new one.
        If atual.NIdentificador <> Dados.NIdentificador Then GravaHistorico(PessoaID, TiposNumero.ID, Dados.NIdentificador)
        If atual.NProvisorio <> Dados.NProvisorio Then GravaHistorico(PessoaID, TiposNumero.Provisório, Dados.NProvisorio)
        If atual.ClassificacaoID <> Dados.ClassificacaoID Then GravaHistorico(PessoaID, TiposNumero.Nenhum, Dados.ClassificacaoID)
        Return ResultadoGravacaoPessoa.Sucesso
    End Function

    ''' <summary>
    ''' Fills Dados from the row with that id. When the id does not exist it returns False and
    ''' leaves Dados untouched.
    ''' </summary>
    Public Function LocalizarPessoa(ByVal PessoaID As Integer, ByRef Dados As stuPESSOA) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select * from pessoas where id = @p0", PessoaID)
            If dt.Rows.Count = 0 Then Return False
            Dim r As DataRow = dt.Rows(0)

            Dados.ID = CInt(r("id"))
            ' id_externo is stored as text. TryParse sets 0 when the value is NULL or not numeric,
            ' and 0 is also what InsereCampos treats as "none".
            Integer.TryParse(r("id_externo").ToString, Dados.IDExterno)
            Dados.NIdentificador = LeTexto(r, "n_identificador")
            Dados.NProvisorio = LeTexto(r, "n_provisorio")
            Dados.ProvisorioInicio = LeData(r, "provisorio_inicio")
            Dados.ProvisorioFim = LeData(r, "provisorio_fim")
            Dados.NFolha = LeTexto(r, "n_folha")
            Dados.Nome = LeTexto(r, "nome")
            ' estado, classificacao_id, empresa_id and horario_id are converted without a NULL
            ' guard, so these columns must hold values for the read to succeed.
            Dados.Estado = CType(CInt(r("estado")), TipoEstadoPessoa)
            Dados.ClassificacaoID = CInt(r("classificacao_id"))
            Dados.EmpresaID = CInt(r("empresa_id"))
            Dados.HorarioID = CInt(r("horario_id"))
            Dados.NivelID = LeInteiro(r, "nivel_id")
            ' The Integer.MinValue default keeps a NULL marital status apart from 0, which
            ' Checa_Dados rejects.
            Dados.EstadoCivilID = LeInteiro(r, "estado_civil_id", Integer.MinValue)
            Dados.Filtro1ID = LeInteiro(r, "filtro1_id")
            Dados.Filtro2ID = LeInteiro(r, "filtro2_id")
            Dados.Filtro3ID = LeInteiro(r, "filtro3_id")
            Dados.Filtro4ID = LeInteiro(r, "filtro4_id")
            Dados.Filtro5ID = LeInteiro(r, "filtro5_id")
            Dados.ProcessoLiberadoID = LeInteiro(r, "processo_id_liberado")
            Dados.ProcessoNegadoID = LeInteiro(r, "processo_id_negado")
            ' The Boolean columns are converted directly with CBool, so they must not be NULL.
            Dados.Master = CBool(r("master"))
            Dados.SemDigital = CBool(r("sem_digital"))
            Dados.NaoUtilizarTeclado = CBool(r("nao_utilizar_teclado"))
            Dados.SexoMasculino = CBool(r("sexo_masculino"))
            Dados.Obs = LeTexto(r, "obs")
            Dados.Endereco = LeTexto(r, "endereco")
            Dados.Bairro = LeTexto(r, "bairro")
            Dados.Cidade = LeTexto(r, "cidade")
            Dados.UF = LeTexto(r, "uf")
            Dados.Cep = LeTexto(r, "cep")
            Dados.Pais = LeTexto(r, "pais")
            Dados.Naturalidade = LeTexto(r, "naturalidade")
            Dados.Telefone = LeTexto(r, "telefone")
            Dados.Celular = LeTexto(r, "celular")
            Dados.EMail = LeTexto(r, "email")
            Dados.RG = LeTexto(r, "rg")
            Dados.RGSSP = LeTexto(r, "rg_ssp")
            Dados.RGExped = LeData(r, "rg_exped")
            Dados.CPF = LeTexto(r, "cpf")
            Dados.Nascimento = LeData(r, "nascimento")
            Dados.NomePai = LeTexto(r, "nome_pai")
            Dados.NomeMae = LeTexto(r, "nome_mae")
            Dados.EmpresaNome = LeTexto(r, "empresa_nome")
            Dados.EmpresaFone = LeTexto(r, "empresa_fone")
            Dados.Cargo = LeTexto(r, "cargo")
            Dados.Ramal = LeTexto(r, "ramal")
            Dados.ValidadeDataIni = LeData(r, "validade_data_ini")
            Dados.ValidadeDataFim = LeData(r, "validade_data_fim")
            Dados.ValidadeHoraIni = LeTexto(r, "validade_hora_ini")
            Dados.ValidadeHoraFim = LeTexto(r, "validade_hora_fim")
            Dados.H7xConfig = LeTexto(r, "h7x_config")
            Dados.SenhaConsumo = LeTexto(r, "senha_consumo")
            Dados.ContaBoletoID = LeInteiro(r, "conta_boleto_id")
            Dados.GerarBoletoAutomaticamente = CBool(r("gerar_boleto_automaticamente"))
            Dados.UsarEnderecoCobranca = CBool(r("usar_endereco_cobranca"))
            Dados.CobrancaEndereco = LeTexto(r, "cobranca_endereco")
            Dados.CobrancaBairro = LeTexto(r, "cobranca_bairro")
            Dados.CobrancaCidade = LeTexto(r, "cobranca_cidade")
            Dados.CobrancaUF = LeTexto(r, "cobranca_uf")
            Dados.CobrancaCEP = LeTexto(r, "cobranca_cep")
            Dados.BancoID = LeInteiro(r, "banco_id")
            Dados.Agencia = LeTexto(r, "agencia")
            Dados.AgenciaDigito = LeTexto(r, "agencia_digito")
            Dados.ContaCorrenteNumero = LeTexto(r, "conta_corrente_numero")
            Dados.ContaCorrenteDigito = LeTexto(r, "conta_corrente_digito")
            Dados.ControleReg.CriacaoIDUsuario = LeInteiro(r, "criacao_usu_id")
            Dados.ControleReg.CriacaoData = LeData(r, "criacao_data")
            Dados.ControleReg.AlteracaoIDUsuario = LeInteiro(r, "alteracao_usu_id")
            Dados.ControleReg.AlteracaoData = LeData(r, "alteracao_data")
        End Using
        Return True
    End Function

    ''' <summary>The id of the first person whose field equals Valor; 0 when none (or Valor is empty).</summary>
    Public Function RetornaID(ByVal Campo As CamposPesquisa, ByVal Valor As String) As Integer
        ' An empty value returns 0 at once, without a query, so it never matches the many people
        ' whose field is blank.
        If String.IsNullOrEmpty(Valor) Then Return 0
        ' The array is indexed by the enum's value, so its order must follow CamposPesquisa from 0
        ' to 5; for example the third value selects n_folha. A value outside that range throws
        ' IndexOutOfRangeException.
        Dim coluna As String = {"n_identificador", "n_provisorio", "n_folha", "rg", "cpf", "nome"}(Campo)
        ' The call is qualified with the module name because the parameter Valor hides the
        ' module's Valor function inside this method. "order by id" makes the lowest id win when
        ' several people share the value.
        Return CInt(If(modCadastros.Valor(minhaSESSAO, "select id from pessoas where " & coluna & " = @p0 order by id", Valor), 0))
    End Function

    Public Function RetornaNome(ByVal PessoaID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "pessoas", PessoaID, "nome")
    End Function

    ''' <summary>The highest id in pessoas: the person IncluirPessoa has just added.</summary>
    Public ReadOnly Property RetornaUltimoID As Integer
        Get
            ' When there is no result, the If turns the missing value into 0.
            Return CInt(If(Valor(minhaSESSAO, "select max(id) from pessoas"), 0))
        End Get
    End Property

    ''' <summary>The checks of a record about to be written, in the order the results are listed.</summary>
    Private Function Checa_Dados(ByVal PessoaID As Integer, ByVal Dados As stuPESSOA) As ResultadoGravacaoPessoa
        ' A name of only spaces also fails. This check comes first, so a missing name is reported
        ' before any other problem.
        If String.IsNullOrEmpty(Dados.Nome) OrElse Dados.Nome.Trim = "" Then Return ResultadoGravacaoPessoa.NomeNaoInformado

        With Dados
            ' Each text field is paired with the result code it reports. The order of this list
            ' decides which code comes back when several fields fail.
            For Each campo In {Tuple.Create(.Nome, ResultadoGravacaoPessoa.InconsistenciaNome), Tuple.Create(.NomeMae, ResultadoGravacaoPessoa.InconsistenciaNomeMae),
                               Tuple.Create(.NomePai, ResultadoGravacaoPessoa.InconsistenciaNomePai), Tuple.Create(.Endereco, ResultadoGravacaoPessoa.InconsistenciaEndereco),
                               Tuple.Create(.Bairro, ResultadoGravacaoPessoa.InconsistenciaBairro), Tuple.Create(.Cidade, ResultadoGravacaoPessoa.InconsistenciaCidade),
                               Tuple.Create(.UF, ResultadoGravacaoPessoa.InconsistenciaEstado), Tuple.Create(.Cep, ResultadoGravacaoPessoa.InconsistenciaCep),
                               Tuple.Create(.Telefone, ResultadoGravacaoPessoa.InconsistenciaFoneCasa), Tuple.Create(.Celular, ResultadoGravacaoPessoa.InconsistenciaCelular),
                               Tuple.Create(.EMail, ResultadoGravacaoPessoa.InconsistenciaEMail), Tuple.Create(.CPF, ResultadoGravacaoPessoa.InconsistenciaCpf),
                               Tuple.Create(.RG, ResultadoGravacaoPessoa.InconsistenciaRG), Tuple.Create(.RGSSP, ResultadoGravacaoPessoa.InconsistenciaRgSSP),
                               Tuple.Create(.Pais, ResultadoGravacaoPessoa.InconsistenciaNacionalidade), Tuple.Create(.Naturalidade, ResultadoGravacaoPessoa.InconsistenciaNaturalidade),
                               Tuple.Create(.Cargo, ResultadoGravacaoPessoa.InconsistenciaCargo), Tuple.Create(.EmpresaNome, ResultadoGravacaoPessoa.InconsistenciaEmpresaNome),
                               Tuple.Create(.EmpresaFone, ResultadoGravacaoPessoa.InconsistenciaEmpresaFone), Tuple.Create(.Ramal, ResultadoGravacaoPessoa.InconsistenciaRamalEmpresa),
                               Tuple.Create(.Obs, ResultadoGravacaoPessoa.InconsistenciaObs), Tuple.Create(.NFolha, ResultadoGravacaoPessoa.InconsistenciaNFolha),
                               Tuple.Create(.NIdentificador, ResultadoGravacaoPessoa.InconsistenciaNIdentificador), Tuple.Create(.NProvisorio, ResultadoGravacaoPessoa.InconsistenciaNProvisorio),
                               Tuple.Create(.CobrancaEndereco, ResultadoGravacaoPessoa.InconsistenciaCobrancaEndereco), Tuple.Create(.CobrancaBairro, ResultadoGravacaoPessoa.InconsistenciaCobrancaBairro),
                               Tuple.Create(.CobrancaCidade, ResultadoGravacaoPessoa.InconsistenciaCobrancaCidade), Tuple.Create(.CobrancaUF, ResultadoGravacaoPessoa.InconsistenciaCobrancaEstado),
                               Tuple.Create(.CobrancaCEP, ResultadoGravacaoPessoa.InconsistenciaCobrancaCep), Tuple.Create(.Agencia, ResultadoGravacaoPessoa.InconsistenciaAgencia),
                               Tuple.Create(.AgenciaDigito, ResultadoGravacaoPessoa.InconsistenciaAgenciaDigito), Tuple.Create(.ContaCorrenteNumero, ResultadoGravacaoPessoa.InconsistenciaContaCorrente),
                               Tuple.Create(.ContaCorrenteDigito, ResultadoGravacaoPessoa.InconsistenciaCorrenteDigito), Tuple.Create(.SenhaConsumo, ResultadoGravacaoPessoa.senhaInconsistenciaConsumo)}
                ' The first field that ContemSQLInvalido flags ends the checks with that field's
                ' code.
                If ContemSQLInvalido(campo.Item1) Then Return campo.Item2
            Next

            ' The four required links are checked in this order; 0 or a negative id means the link
            ' was not chosen.
            If .ClassificacaoID <= 0 Then Return ResultadoGravacaoPessoa.ClassificacaoNaoInformada
            If .EmpresaID <= 0 Then Return ResultadoGravacaoPessoa.EmpresaNaoInformada
            If .HorarioID <= 0 Then Return ResultadoGravacaoPessoa.HorarioNaoInformado
            If .NivelID <= 0 Then Return ResultadoGravacaoPessoa.NivelNaoInformado
            ' Integer.MinValue marks a marital status left blank; 0 is one typed but not found.
            If .EstadoCivilID = 0 Then Return ResultadoGravacaoPessoa.EstadoCivilNaoInformado

            ' Unset dates equal Nothing, so a range is compared only when both ends are set. A
            ' start equal to the end passes.
            If .ProvisorioInicio <> Nothing AndAlso .ProvisorioFim <> Nothing AndAlso .ProvisorioInicio > .ProvisorioFim Then Return ResultadoGravacaoPessoa.InconsistenciaDatas
            If .ValidadeDataIni <> Nothing AndAlso .ValidadeDataFim <> Nothing AndAlso .ValidadeDataIni > .ValidadeDataFim Then Return ResultadoGravacaoPessoa.InconsistenciaDatasValidade

            ' A person may not use the same value as both identifier and provisional number. Two
            ' empty values pass.
            If Not String.IsNullOrEmpty(.NIdentificador) AndAlso .NIdentificador = .NProvisorio Then Return ResultadoGravacaoPessoa.InconsistenciaIdentificadorProvisorio
            ' These four cross-checks keep each number unique across both columns. For example,
            ' identifier "500" is rejected with JaExisteNIdentificadorProvisorio when another
            ' person holds "500" as a provisional number.
            If NumeroEmUso("n_identificador", .NIdentificador, PessoaID) Then Return ResultadoGravacaoPessoa.JaExisteNIdentificador
            If NumeroEmUso("n_provisorio", .NIdentificador, PessoaID) Then Return ResultadoGravacaoPessoa.JaExisteNIdentificadorProvisorio
            If NumeroEmUso("n_provisorio", .NProvisorio, PessoaID) Then Return ResultadoGravacaoPessoa.JaExisteNProvisorio
            If NumeroEmUso("n_identificador", .NProvisorio, PessoaID) Then Return ResultadoGravacaoPessoa.JaExisteNProvisorioComoNIdentificador
            ' Payroll number and RG must also be unique among other people; empty values are
            ' skipped inside NumeroEmUso.
            If NumeroEmUso("n_folha", .NFolha, PessoaID) Then Return ResultadoGravacaoPessoa.JaExisteNFolha
            If NumeroEmUso("rg", .RG, PessoaID) Then Return ResultadoGravacaoPessoa.JaExisteRG

            ' A bank for debit needs the whole account.
            If .BancoID > 0 Then
                ' The bank details are only required once a bank is chosen, and the first empty
                ' part is the one reported.
                If String.IsNullOrEmpty(.Agencia) Then Return ResultadoGravacaoPessoa.PreenchaAgencia
                If String.IsNullOrEmpty(.AgenciaDigito) Then Return ResultadoGravacaoPessoa.PreenchaAgenciaDigito
                If String.IsNullOrEmpty(.ContaCorrenteNumero) Then Return ResultadoGravacaoPessoa.PreenchaContaCorrente
                If String.IsNullOrEmpty(.ContaCorrenteDigito) Then Return ResultadoGravacaoPessoa.PreenchaCorrenteDigito
            End If
        End With
        Return ResultadoGravacaoPessoa.Sucesso
    End Function

    ''' <summary>True when another person holds the value in that column.</summary>
    Private Function NumeroEmUso(ByVal Coluna As String, ByVal Numero As String, ByVal PessoaID As Integer) As Boolean
        ' An empty number never counts as in use, so any number of people can leave the column
        ' blank.
        If String.IsNullOrEmpty(Numero) Then Return False
        ' The column name is concatenated into the SQL, and every caller in this class passes a
        ' fixed column name. "id <> @p1" excludes the person being checked; with 0 no one is
        ' excluded.
        Return Valor(minhaSESSAO, "select id from pessoas where " & Coluna & " = @p0 and id <> @p1", Numero, PessoaID) IsNot Nothing
    End Function

    ''' <summary>
    ''' Used by both the insert and the update. The caller opens the statement and afterwards adds
    ''' its own audit fields and, for an update, the where clause.
    ''' </summary>
    Private Sub InsereCampos(ByVal bd As IDBConnection, ByVal Dados As stuPESSOA)
        With Dados
            bd.Insere_Campo("nome", .Nome, TiposCampos.Texto)
            bd.Insere_Campo("n_identificador", TextoOuNulo(.NIdentificador), TiposCampos.Texto)
            bd.Insere_Campo("n_provisorio", TextoOuNulo(.NProvisorio), TiposCampos.Texto)
            bd.Insere_Campo("provisorio_inicio", DataOuNulo(.ProvisorioInicio), TiposCampos.Data)
            bd.Insere_Campo("provisorio_fim", DataOuNulo(.ProvisorioFim), TiposCampos.Data)
            bd.Insere_Campo("n_folha", TextoOuNulo(.NFolha), TiposCampos.Texto)
            bd.Insere_Campo("rg", TextoOuNulo(.RG), TiposCampos.Texto)
            bd.Insere_Campo("rg_exped", DataOuNulo(.RGExped), TiposCampos.Data)
            bd.Insere_Campo("rg_ssp", TextoOuNulo(.RGSSP), TiposCampos.Texto)
            bd.Insere_Campo("cpf", TextoOuNulo(.CPF), TiposCampos.Texto)
            bd.Insere_Campo("telefone", TextoOuNulo(.Telefone), TiposCampos.Texto)
            bd.Insere_Campo("celular", TextoOuNulo(.Celular), TiposCampos.Texto)
            bd.Insere_Campo("email", TextoOuNulo(.EMail), TiposCampos.Texto)
            bd.Insere_Campo("endereco", TextoOuNulo(.Endereco), TiposCampos.Texto)
            bd.Insere_Campo("bairro", TextoOuNulo(.Bairro), TiposCampos.Texto)
            bd.Insere_Campo("cidade", TextoOuNulo(.Cidade), TiposCampos.Texto)
            bd.Insere_Campo("uf", TextoOuNulo(.UF), TiposCampos.Texto)
            bd.Insere_Campo("cep", TextoOuNulo(.Cep), TiposCampos.Texto)
            bd.Insere_Campo("pais", TextoOuNulo(.Pais), TiposCampos.Texto)
            bd.Insere_Campo("naturalidade", TextoOuNulo(.Naturalidade), TiposCampos.Texto)
            bd.Insere_Campo("nome_pai", TextoOuNulo(.NomePai), TiposCampos.Texto)
            bd.Insere_Campo("nome_mae", TextoOuNulo(.NomeMae), TiposCampos.Texto)
            bd.Insere_Campo("nascimento", DataOuNulo(.Nascimento), TiposCampos.Data)
            bd.Insere_Campo("sexo_masculino", .SexoMasculino, TiposCampos.Logico)
            bd.Insere_Campo("estado_civil_id", IDOuNulo(.EstadoCivilID), TiposCampos.Inteiro)
            bd.Insere_Campo("cargo", TextoOuNulo(.Cargo), TiposCampos.Texto)
            bd.Insere_Campo("empresa_nome", TextoOuNulo(.EmpresaNome), TiposCampos.Texto)
            bd.Insere_Campo("empresa_fone", TextoOuNulo(.EmpresaFone), TiposCampos.Texto)
            bd.Insere_Campo("ramal", TextoOuNulo(.Ramal), TiposCampos.Texto)
            bd.Insere_Campo("obs", TextoOuNulo(.Obs), TiposCampos.Texto)
            bd.Insere_Campo("estado", CInt(.Estado), TiposCampos.Inteiro)
            bd.Insere_Campo("classificacao_id", .ClassificacaoID, TiposCampos.Inteiro)
            bd.Insere_Campo("empresa_id", .EmpresaID, TiposCampos.Inteiro)
            bd.Insere_Campo("horario_id", .HorarioID, TiposCampos.Inteiro)
            bd.Insere_Campo("nivel_id", IDOuNulo(.NivelID), TiposCampos.Inteiro)
            bd.Insere_Campo("filtro1_id", IDOuNulo(.Filtro1ID), TiposCampos.Inteiro)
            bd.Insere_Campo("filtro2_id", IDOuNulo(.Filtro2ID), TiposCampos.Inteiro)
            bd.Insere_Campo("filtro3_id", IDOuNulo(.Filtro3ID), TiposCampos.Inteiro)
            bd.Insere_Campo("filtro4_id", IDOuNulo(.Filtro4ID), TiposCampos.Inteiro)
            bd.Insere_Campo("filtro5_id", IDOuNulo(.Filtro5ID), TiposCampos.Inteiro)
            bd.Insere_Campo("validade_data_ini", DataOuNulo(.ValidadeDataIni), TiposCampos.Data)
            bd.Insere_Campo("validade_data_fim", DataOuNulo(.ValidadeDataFim), TiposCampos.Data)
            bd.Insere_Campo("validade_hora_ini", TextoOuNulo(.ValidadeHoraIni), TiposCampos.Texto)
            bd.Insere_Campo("validade_hora_fim", TextoOuNulo(.ValidadeHoraFim), TiposCampos.Texto)
            ' An external id of 0 is written as NULL; any other value is stored as its decimal
            ' text, which LocalizarPessoa parses back.
            bd.Insere_Campo("id_externo", If(.IDExterno = 0, CObj(DBNull.Value), .IDExterno.ToString), TiposCampos.Texto)
            bd.Insere_Campo("processo_id_liberado", IDOuNulo(.ProcessoLiberadoID), TiposCampos.Inteiro)
            bd.Insere_Campo("processo_id_negado", IDOuNulo(.ProcessoNegadoID), TiposCampos.Inteiro)
            bd.Insere_Campo("sem_digital", .SemDigital, TiposCampos.Logico)
            bd.Insere_Campo("master", .Master, TiposCampos.Logico)
            bd.Insere_Campo("nao_utilizar_teclado", .NaoUtilizarTeclado, TiposCampos.Logico)
            bd.Insere_Campo("senha_consumo", TextoOuNulo(.SenhaConsumo), TiposCampos.Texto)
            bd.Insere_Campo("h7x_config", TextoOuNulo(.H7xConfig), TiposCampos.Texto)
            bd.Insere_Campo("banco_id", IDOuNulo(.BancoID), TiposCampos.Inteiro)
            bd.Insere_Campo("agencia", TextoOuNulo(.Agencia), TiposCampos.Texto)
            bd.Insere_Campo("agencia_digito", TextoOuNulo(.AgenciaDigito), TiposCampos.Texto)
            bd.Insere_Campo("conta_corrente_numero", TextoOuNulo(.ContaCorrenteNumero), TiposCampos.Texto)
            bd.Insere_Campo("conta_corrente_digito", TextoOuNulo(.ContaCorrenteDigito), TiposCampos.Texto)
            bd.Insere_Campo("conta_boleto_id", IDOuNulo(.ContaBoletoID), TiposCampos.Inteiro)
            bd.Insere_Campo("gerar_boleto_automaticamente", .GerarBoletoAutomaticamente, TiposCampos.Logico)
            bd.Insere_Campo("usar_endereco_cobranca", .UsarEnderecoCobranca, TiposCampos.Logico)
            bd.Insere_Campo("cobranca_endereco", TextoOuNulo(.CobrancaEndereco), TiposCampos.Texto)
            bd.Insere_Campo("cobranca_bairro", TextoOuNulo(.CobrancaBairro), TiposCampos.Texto)
            bd.Insere_Campo("cobranca_cidade", TextoOuNulo(.CobrancaCidade), TiposCampos.Texto)
            bd.Insere_Campo("cobranca_uf", TextoOuNulo(.CobrancaUF), TiposCampos.Texto)
            bd.Insere_Campo("cobranca_cep", TextoOuNulo(.CobrancaCEP), TiposCampos.Texto)
        End With
    End Sub

#End Region

#Region "Números"

    ''' <summary>
    ''' Sets one of the person's numbers ("" clears it) and keeps numeros_historico. Nenhum clears
    ''' both. Inicio and Fim are the validity of the provisional number. With VerificarDuplicidade a
    ''' number another person holds is not set.
    ''' </summary>
    Public Sub AlterarNumero(ByVal PessoaID As Integer, ByVal Tipo As TiposNumero, ByVal Numero As String, Optional ByVal Inicio As Date = Nothing, Optional ByVal Fim As Date = Nothing, Optional ByVal VerificarDuplicidade As Boolean = False)
        ' Nenhum clears both numbers through two recursive calls. Each call compares its own old
        ' value and writes its own history, and neither checks for duplicates.
        If Tipo = TiposNumero.Nenhum Then
            AlterarNumero(PessoaID, TiposNumero.ID, "")
            AlterarNumero(PessoaID, TiposNumero.Provisório, "")
            Return
        End If

        ' Any Tipo other than ID reaches this point as Provisório and uses n_provisorio.
        Dim coluna As String = If(Tipo = TiposNumero.ID, "n_identificador", "n_provisorio")
        ' When another person holds the number, the method returns without writing anything, and
        ' the caller gets no sign of it.
        If VerificarDuplicidade AndAlso NumeroEmUso(coluna, Numero, PessoaID) Then Return
        ' The old value is read before the update so the history is written only when the number
        ' really changes.
        Dim antigo As Object = Valor(minhaSESSAO, "select " & coluna & " from pessoas where id = @p0", PessoaID)

        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Update("pessoas")
        bd.Insere_Campo(coluna, TextoOuNulo(Numero), TiposCampos.Texto)
        ' Only the provisional number carries a validity period; Inicio and Fim are written even
        ' when left at their default Nothing.
        If Tipo = TiposNumero.Provisório Then
            bd.Insere_Campo("provisorio_inicio", DataOuNulo(Inicio), TiposCampos.Data)
            bd.Insere_Campo("provisorio_fim", DataOuNulo(Fim), TiposCampos.Data)
        End If
        bd.Insere_Where("id", PessoaID, TiposCampos.Inteiro)
        bd.Atualiza()

        ' A missing old value compares as "". For example, old "123" and new "" close the period
        ' of "123" and open none, while old "" and new "77" open a period for "77".
        If If(antigo, "").ToString <> Numero Then GravaHistorico(PessoaID, Tipo, Numero)
    End Sub

    ''' <summary>
    ''' Ends the open period of a number (Tipo ID or Provisório, in numeros_historico) or of the
    ''' classification (Tipo Nenhum, in classificacao_historico) now, and opens one for Novo unless
    ''' it is empty.
    ''' </summary>
    Private Sub GravaHistorico(ByVal PessoaID As Integer, ByVal Tipo As TiposNumero, ByVal Novo As Object)
        ' ID and Provisório keep their periods in numeros_historico, told apart by tipo_numero;
        ' Nenhum uses classificacao_historico, which has no type column.
        Dim numero As Boolean = (Tipo <> TiposNumero.Nenhum)
        Dim tabela As String = If(numero, "numeros_historico", "classificacao_historico")
        Dim agora As Date = Now
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)

        ' Every open period of that kind is closed, not just one, so a number with several open
        ' rows ends up with none. The enum value is appended as an integer literal.
        Using dt As DataTable = Consulta(minhaSESSAO, "select id from " & tabela & " where pessoa_id = @p0 and data_fim is null" & If(numero, " and tipo_numero = " & CInt(Tipo), ""), PessoaID)
            For Each r As DataRow In dt.Rows
                bd.Inicia_Update(tabela)
                ' The date and the time of day are stored in separate columns, and the closing and
                ' opening rows share the same moment.
                bd.Insere_Campo("data_fim", agora.Date, TiposCampos.Data)
                bd.Insere_Campo("hora_fim", agora.ToString("HH:mm:ss"), TiposCampos.Texto)
                bd.Insere_Where("id", r("id"), TiposCampos.Inteiro)
                bd.Atualiza()
            Next
        End Using

        ' An empty or Nothing Novo stops after the closing step, so clearing a number leaves it
        ' with no open period.
        If String.IsNullOrEmpty(If(Novo, "").ToString) Then Return
        bd.Inicia_Insert(tabela)
        bd.Insere_Campo("pessoa_id", PessoaID, TiposCampos.Inteiro)
        If numero Then
            bd.Insere_Campo("tipo_numero", CInt(Tipo), TiposCampos.Inteiro)
            bd.Insere_Campo("numero", Novo, TiposCampos.Texto)
        Else
            ' For the classification, Novo is the id boxed as an Integer.
            bd.Insere_Campo("classificacao_id", Novo, TiposCampos.Inteiro)
        End If
        bd.Insere_Campo("data_inicio", agora.Date, TiposCampos.Data)
        bd.Insere_Campo("hora_inicio", agora.ToString("HH:mm:ss"), TiposCampos.Texto)
        bd.Atualiza()
    End Sub

    ''' <summary>
    ''' The next free number (see ProximoNumero), left-padded with zeros to Sugestao_Quantidade_Digitos;
    ''' an error when it no longer fits in those digits.
    ''' </summary>
    Public Function SugestaoNovoNIdentificador() As stuSUGESTAO_N_IDENTIFICADOR
        Dim sugestao As New stuSUGESTAO_N_IDENTIFICADOR
        ' The next free number is computed on every call and is not reserved, so two suggestions
        ' made before either is saved can return the same value.
        Dim numero As String = ProximoNumero().ToString
        Dim digitos As Integer

        ' The digit count applies only when the config is a positive integer; otherwise the number
        ' is returned without padding.
        If Integer.TryParse(minhaSESSAO.LerConfig("Sugestao_Quantidade_Digitos"), digitos) AndAlso digitos > 0 Then
            ' For example, with 3 digits a next number of 999 fits, but 1000 has 4 characters and
            ' returns an error with no Numero set.
            If numero.Length > digitos Then
                sugestao.Erro = True
                sugestao.MsgErro = minhaSESSAO.TraduzPalavra("Não há números disponíveis com") & " " & digitos & " " & minhaSESSAO.TraduzPalavra("dígitos")
                Return sugestao
            End If
            ' With 6 digits, a next number of 42 becomes "000042".
            numero = numero.PadLeft(digitos, "0"c)
        End If

        sugestao.Numero = numero
        ' The flag is True only when the config reads exactly "True".
        sugestao.CopiarNFolha = (minhaSESSAO.LerConfig("Sugestao_Copiar_N_Folha") = "True")
        Return sugestao
    End Function

    ''' <summary>One more than the largest numeric identifier or provisional number in use.</summary>
    Private Function ProximoNumero() As Long
        ' maior starts at 0, so with no numeric numbers at all the result is 1. Long holds values
        ' that are too large for an Integer.
        Dim maior, n As Long
        ' The union reads both columns in one pass, so identifiers and provisional numbers draw
        ' from one sequence.
        Using dt As DataTable = Consulta(minhaSESSAO, "select n_identificador from pessoas union select n_provisorio from pessoas")
            For Each r As DataRow In dt.Rows
                ' Values that are not whole numbers (letters, empty, NULL) are skipped; padded
                ' text parses by value. For example, "0042", "A7" and "105" give 106.
                If Long.TryParse(r(0).ToString, n) AndAlso n > maior Then maior = n
            Next
        End Using
        Return maior + 1
    End Function

#End Region

#Region "Fotos"

    ''' <summary>Writes the photo of that slot (fotos_cadastro.id); Nothing removes it.</summary>
    Public Sub SalvaFoto(ByVal PessoaID As Integer, ByVal FotoID As Integer, ByVal Imagem As Image)
        ' ArquivoFoto decides where the photo lives: a file path, or Nothing to use the
        ' pessoas_fotos table.
        Dim arquivo As String = ArquivoFoto(PessoaID, FotoID)
        Dim bytes As Byte() = Nothing

        If Imagem IsNot Nothing Then
            Using ms As New MemoryStream
                ' The image is always re-encoded as JPEG, whatever its original format was.
                Imagem.Save(ms, ImageFormat.Jpeg)
                bytes = ms.ToArray
            End Using
        End If

        ' In the database the photo is replaced by a delete followed by an insert, so a slot never
        ' holds two rows; with no image only the delete runs.
        If arquivo Is Nothing Then
            Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
            bd.Inicia_Delete("pessoas_fotos")
            bd.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
            bd.Insere_Where("foto_id", FotoID, TiposCampos.Inteiro)
            bd.Atualiza()
            If bytes IsNot Nothing Then Inclui(minhaSESSAO, "pessoas_fotos", "pessoa_id", PessoaID, "foto_id", FotoID, "imagem", bytes)
        ElseIf bytes Is Nothing Then
            ' In the folder, removing the photo deletes its file. File.Delete does not throw when
            ' the file is already gone.
            File.Delete(arquivo)
        Else
            ' WriteAllBytes overwrites any earlier photo of the same slot.
            File.WriteAllBytes(arquivo, bytes)
        End If
    End Sub

    ''' <summary>The photo of that slot, or Nothing.</summary>
    Public Function AbreFoto(ByVal PessoaID As Integer, ByVal FotoID As Integer) As Image
        Dim arquivo As String = ArquivoFoto(PessoaID, FotoID)
        Dim bytes As Byte() = Nothing

        If arquivo Is Nothing Then
            ' TryCast yields Nothing when there is no row or the value is not a byte array, and
            ' then the method returns Nothing.
            bytes = TryCast(Valor(minhaSESSAO, "select imagem from pessoas_fotos where pessoa_id = @p0 and foto_id = @p1", PessoaID, FotoID), Byte())
        ElseIf File.Exists(arquivo) Then
            bytes = File.ReadAllBytes(arquivo)
        End If
        If bytes Is Nothing Then Return Nothing

        ' Image.FromStream needs its stream to stay open for the whole life of the image. Copying
        ' it into a new Bitmap lets the stream and the first image be disposed here.
        Using ms As New MemoryStream(bytes), img As Image = Image.FromStream(ms)
            Return New Bitmap(img)
        End Using
    End Function

    ''' <summary>
    ''' The photo's file in PastaFotos; Nothing when the photos are kept in the database
    ''' (SalvarImagensNoBancoDeDados, or no folder set).
    ''' </summary>
    Private Function ArquivoFoto(ByVal PessoaID As Integer, ByVal FotoID As Integer) As String
        Dim pasta As String = minhaSESSAO.LerConfig("PastaFotos")
        ' The config must read exactly "True" for database storage; an empty PastaFotos forces
        ' database storage too.
        If minhaSESSAO.LerConfig("SalvarImagensNoBancoDeDados") = "True" OrElse pasta = "" Then Return Nothing
        ' For example, person 12 in slot 3 maps to "12_3.jpg" inside PastaFotos.
        Return Path.Combine(pasta, PessoaID & "_" & FotoID & ".jpg")
    End Function

#End Region

#Region "Padrões"

    ''' <summary>Keeps the defaults of a new person (one row of pessoas_padroes).</summary>
    Public Sub SalvarPadroes(ByVal Dados As stuPESSOA_PADRAO)
        ' Clearing the whole table before the insert keeps at most one row of defaults.
        Exclui(minhaSESSAO, "pessoas_padroes")
        With Dados
            ' Empty ids, texts and dates go through the ...OuNulo helpers.
            Inclui(minhaSESSAO, "pessoas_padroes", "classificacao_id", IDOuNulo(.ClassificacaoID), "empresa_id", IDOuNulo(.EmpresaID),
                   "estado", CInt(.Estado), "horario_id", IDOuNulo(.HorarioID), "nivel_id", IDOuNulo(.NivelID), "master", .Master,
                   "sem_digital", .SemDigital, "obs", TextoOuNulo(.Obs), "validade_data_ini", DataOuNulo(.ValidadeDataIni),
                   "validade_data_fim", DataOuNulo(.ValidadeDataFim), "validade_hora_ini", TextoOuNulo(.ValidadeHoraIni),
                   "validade_hora_fim", TextoOuNulo(.ValidadeHoraFim))
        End With
    End Sub

    ''' <summary>False when no defaults were saved.</summary>
    Public Function CarregarPadroes(ByRef Dados As stuPESSOA_PADRAO) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select * from pessoas_padroes")
            ' Only the first row is read; SalvarPadroes keeps the table to that one row.
            If dt.Rows.Count = 0 Then Return False
            Dim r As DataRow = dt.Rows(0)
            Dados.ClassificacaoID = LeInteiro(r, "classificacao_id")
            Dados.EmpresaID = LeInteiro(r, "empresa_id")
            Dados.Estado = CType(LeInteiro(r, "estado"), TipoEstadoPessoa)
            Dados.HorarioID = LeInteiro(r, "horario_id")
            Dados.NivelID = LeInteiro(r, "nivel_id")
            ' The two flags are converted directly with CBool, so a row written by SalvarPadroes
            ' must hold them.
            Dados.Master = CBool(r("master"))
            Dados.SemDigital = CBool(r("sem_digital"))
            Dados.Obs = LeTexto(r, "obs")
            Dados.ValidadeDataIni = LeData(r, "validade_data_ini")
            Dados.ValidadeDataFim = LeData(r, "validade_data_fim")
            Dados.ValidadeHoraIni = LeTexto(r, "validade_hora_ini")
            Dados.ValidadeHoraFim = LeTexto(r, "validade_hora_fim")
        End Using
        Return True
    End Function

#End Region

#Region "Ligações"

    Public Sub DependentesIncluir(ByVal PessoaID As Integer, ByVal DependenteID As Integer, ByVal GrauParentescoID As Integer)
        ' Each call adds one link, and nothing here stops the same dependant from being added
        ' twice. Callers replace the whole list with DependentesExcluir followed by one call per
        ' dependant.
        Inclui(minhaSESSAO, "pessoas_dependentes", "pessoa_id", PessoaID, "dependente_id", DependenteID, "grau_parentesco_id", IDOuNulo(GrauParentescoID))
    End Sub

    Public Sub DependentesExcluir(ByVal PessoaID As Integer)
        ' Removes every dependant link of the person, not one.
        Exclui(minhaSESSAO, "pessoas_dependentes", "pessoa_id", PessoaID)
    End Sub

    ''' <summary>The dependants' ids as "(3,7)"; "" when there are none.</summary>
    Public Function DependentesRetornaIDs(ByVal PessoaID As Integer) As String
        ' The ids are ordered, so the same set of links always gives the same text.
        Return ListaIds(minhaSESSAO, "select dependente_id from pessoas_dependentes where pessoa_id = @p0 order by 1", PessoaID)
    End Function

    ''' <summary>The extra levels' ids as "(3,7)"; "" when there are none.</summary>
    Public Function RetornaLigacoesNiveis(ByVal PessoaID As Integer) As String
        Return ListaIds(minhaSESSAO, "select nivel_id from pessoas_niveis where pessoa_id = @p0 order by 1", PessoaID)
    End Function

    Public Sub ApagarNiveisPessoa(ByVal PessoaID As Integer)
        ' Used with IncluirNivelPessoa to rewrite the person's extra levels as a whole: delete all
        ' of them, then add each one again.
        Exclui(minhaSESSAO, "pessoas_niveis", "pessoa_id", PessoaID)
    End Sub

    Public Sub IncluirNivelPessoa(ByVal PessoaID As Integer, ByVal NivelID As Integer)
        Inclui(minhaSESSAO, "pessoas_niveis", "pessoa_id", PessoaID, "nivel_id", NivelID)
    End Sub

    Public Sub ApagaHorarioFuncao(ByVal PessoaID As Integer)
        ' Removes all of the person's schedule-per-function rows; IncluiHorarioFuncao then adds
        ' each pair again.
        Exclui(minhaSESSAO, "pessoas_hor_funcoes", "pessoa_id", PessoaID)
    End Sub

    Public Sub IncluiHorarioFuncao(ByVal PessoaID As Integer, ByVal HorarioID As Integer, ByVal FuncaoID As Integer)
        Inclui(minhaSESSAO, "pessoas_hor_funcoes", "pessoa_id", PessoaID, "horario_id", HorarioID, "funcao_id", FuncaoID)
    End Sub

#End Region

#Region "Acesso"

    ''' <summary>True when the person holding the number (identifier or provisional) has a classification named "...visitante...".</summary>
    Public Function EhVisitante(ByVal Cracha As String) As Boolean
        ' A Nothing badge is searched as "". @p0 is used for both columns, so the badge matches
        ' either the identifier or the provisional number.
        Dim classificacao As Object = Valor(minhaSESSAO, "select c.descricao from pessoas p, classificacoes c where p.classificacao_id = c.id and (p.n_identificador = @p0 or p.n_provisorio = @p0)", If(Cracha, ""))
        ' The match ignores case and finds the word anywhere, so "Visitantes VIP" also counts. An
        ' unknown badge gives False.
        Return classificacao IsNot Nothing AndAlso classificacao.ToString.ToLower.Contains("visitante")
    End Function

    ''' <summary>Keeps the direction of the last access, for devices that infer the next one.</summary>
    Public Sub SalvaUltimoAcessoEntrada(ByVal PessoaID As Integer, ByVal Entrada As Boolean)
        AtualizaCampo(minhaSESSAO, "pessoas", PessoaID, "ultimo_acesso_entrada", Entrada)
    End Sub

    ''' <summary>
    ''' Grants (True) or takes back the release of the person's next access. The third argument
    ''' (True when the online server uses up the release) changes nothing stored.
    ''' </summary>
    Public Sub SalvaLiberacaoImediata(ByVal PessoaID As Integer, ByVal Liberar As Boolean, ByVal PeloServidor As Boolean)
        ' PeloServidor is never read; only Liberar is stored.
        AtualizaCampo(minhaSESSAO, "pessoas", PessoaID, "liberacao_imediata", Liberar)
    End Sub

    ''' <summary>Appends the notice, dated, as a new line of the person's observations.</summary>
    Public Sub GravarAvisoEmObs(ByVal PessoaID As Integer, ByVal Aviso As String)
        ' A NULL or missing observation is read as "".
        Dim obs As String = If(Valor(minhaSESSAO, "select obs from pessoas where id = @p0", PessoaID), "").ToString
        ' The line break is added only when there is earlier text, so the first notice does not
        ' start with an empty line.
        If obs <> "" Then obs &= vbCrLf
        ' Each notice is stored as "dd/MM/yyyy HH:mm - Aviso" after the existing text; nothing is
        ' removed.
        AtualizaCampo(minhaSESSAO, "pessoas", PessoaID, "obs", obs & Now.ToString("dd/MM/yyyy HH:mm") & " - " & Aviso)
    End Sub

#End Region

End Class
