Partial Public Class Pessoas

    ''' <summary>One row of pessoas. ValidadeHoraIni/Fim are "HH:mm" texts (Nothing = not set).</summary>
    Public Structure stuPESSOA
        ''' <summary>
        ''' ID is the row id and IDExterno a separate integer; the person's three numbers are kept
        ''' as text, so leading zeros survive.
        ''' </summary>
        Public ID As Integer
        Public IDExterno As Integer
        Public NIdentificador As String
        Public NProvisorio As String
        Public NFolha As String
        Public Nome As String
        ''' <summary>
        ''' As a structure field, Estado starts at 0, which is Ativo.
        ''' </summary>
        Public Estado As TipoEstadoPessoa
        ''' <summary>
        ''' Ids of classification, company, schedule, level, civil state and the five filters; each
        ''' is 0 in a new value.
        ''' </summary>
        Public ClassificacaoID As Integer
        Public EmpresaID As Integer
        Public HorarioID As Integer
        Public NivelID As Integer
        Public EstadoCivilID As Integer
        Public Filtro1ID As Integer
        Public Filtro2ID As Integer
        Public Filtro3ID As Integer
        Public Filtro4ID As Integer
        Public Filtro5ID As Integer
        Public ProcessoLiberadoID As Integer
        Public ProcessoNegadoID As Integer
        Public Master As Boolean
        Public SemDigital As Boolean
        Public NaoUtilizarTeclado As Boolean
        Public SexoMasculino As Boolean
        Public Obs As String
        Public Endereco As String
        Public Bairro As String
        Public Cidade As String
        Public UF As String
        Public Cep As String
        Public Pais As String
        Public Naturalidade As String
        Public Telefone As String
        Public Celular As String
        Public EMail As String
        Public RG As String
        Public RGSSP As String
        ''' <summary>
        ''' Unset Date fields equal Nothing, which for Date is 1 January of year 1, not a null.
        ''' </summary>
        Public RGExped As Date
        Public CPF As String
        Public Nascimento As Date
        Public NomePai As String
        Public NomeMae As String
        Public EmpresaNome As String
        Public EmpresaFone As String
        Public Cargo As String
        Public Ramal As String
        ''' <summary>
        ''' The date and hour parts of the validity are separate fields, so a check of the validity
        ''' has to combine both pairs.
        ''' </summary>
        Public ValidadeDataIni As Date
        Public ValidadeDataFim As Date
        Public ValidadeHoraIni As String
        Public ValidadeHoraFim As String
        Public ProvisorioInicio As Date
        Public ProvisorioFim As Date
        Public H7xConfig As String
        Public SenhaConsumo As String
        Public ContaBoletoID As Integer
        Public GerarBoletoAutomaticamente As Boolean
        ''' <summary>
        ''' The Cobranca fields are independent strings, not copies of Endereco, Bairro, Cidade, UF
        ''' and Cep, so each must be filled on its own.
        ''' </summary>
        Public UsarEnderecoCobranca As Boolean
        Public CobrancaEndereco As String
        Public CobrancaBairro As String
        Public CobrancaCidade As String
        Public CobrancaUF As String
        Public CobrancaCEP As String
        Public BancoID As Integer
        Public Agencia As String
        Public AgenciaDigito As String
        Public ContaCorrenteNumero As String
        Public ContaCorrenteDigito As String
        Public ControleReg As ControleDeRegistro
    End Structure

    ''' <summary>Defaults offered for a new person.</summary>
    Public Structure stuPESSOA_PADRAO
        ''' <summary>
        ''' Names and types match the stuPESSOA fields of the same name, so each default can be
        ''' copied field by field into a new stuPESSOA.
        ''' </summary>
        Public ClassificacaoID As Integer
        Public EmpresaID As Integer
        Public HorarioID As Integer
        Public NivelID As Integer
        ''' <summary>
        ''' Left unset, the default state is Ativo (0).
        ''' </summary>
        Public Estado As TipoEstadoPessoa
        Public Master As Boolean
        Public SemDigital As Boolean
        Public Obs As String
        Public ValidadeDataIni As Date
        Public ValidadeDataFim As Date
        Public ValidadeHoraIni As String
        Public ValidadeHoraFim As String
    End Structure

    Public Structure stuSUGESTAO_N_IDENTIFICADOR
        Public Numero As String
        Public CopiarNFolha As Boolean
        ''' <summary>
        ''' A new value has Erro False and MsgErro Nothing, so a failure is only seen once Erro is
        ''' set.
        ''' </summary>
        Public Erro As Boolean
        Public MsgErro As String
    End Structure

    ''' <summary>Field a person is searched by (the consumption screen's combo ids are these values).</summary>
    Public Enum CamposPesquisa
        NIdentificador = 0
        NProvisorio = 1
        NFolha = 2
        RG = 3
        CPF = 4
        Nome = 5

        ''' <summary>
        ''' Alias of NIdentificador; both are 0, so a search by system code is a search by the
        ''' identifier number.
        ''' </summary>
        CodigoSistema = NIdentificador
    End Enum

    ''' <summary>
    ''' Sucesso is 0 and each member after it takes the next integer in declaration order:
    ''' NomeNaoInformado is 1, NivelNaoInformado 6 and RegistroNaoEncontrado 7. Inserting a member
    ''' in the middle renumbers every member below it, so any stored or compared number shifts with
    ''' it.
    ''' </summary>
    Public Enum ResultadoGravacaoPessoa
        Sucesso = 0
        NomeNaoInformado
        ClassificacaoNaoInformada
        EmpresaNaoInformada
        EstadoCivilNaoInformado
        HorarioNaoInformado
        NivelNaoInformado
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
        UsuarioInvalido
        SenhaInvalida
        ''' <summary>
        ''' Each Inconsistencia member names the one field whose content failed a check.
        ''' </summary>
        InconsistenciaNome
        InconsistenciaNomeMae
        InconsistenciaNomePai
        InconsistenciaEndereco
        InconsistenciaBairro
        InconsistenciaCidade
        InconsistenciaEstado
        InconsistenciaCep
        InconsistenciaFoneCasa
        InconsistenciaCelular
        InconsistenciaEMail
        InconsistenciaCpf
        InconsistenciaRG
        InconsistenciaRgSSP
        InconsistenciaNacionalidade
        InconsistenciaNaturalidade
        InconsistenciaCargo
        InconsistenciaEmpresaNome
        InconsistenciaEmpresaFone
        InconsistenciaRamalEmpresa
        InconsistenciaObs
        InconsistenciaDatas
        InconsistenciaDatasValidade
        InconsistenciaNFolha
        InconsistenciaNIdentificador
        InconsistenciaNProvisorio
        InconsistenciaIdentificadorProvisorio
        InconsistenciaCobrancaEndereco
        InconsistenciaCobrancaBairro
        InconsistenciaCobrancaCidade
        InconsistenciaCobrancaEstado
        InconsistenciaCobrancaCep
        InconsistenciaAgencia
        InconsistenciaAgenciaDigito
        InconsistenciaContaCorrente
        InconsistenciaCorrenteDigito
        ''' <summary>
        ''' The Preencha members name a required field that was left empty.
        ''' </summary>
        PreenchaNumeroFolha
        PreenchaAgencia
        PreenchaAgenciaDigito
        PreenchaContaCorrente
        PreenchaCorrenteDigito
        ''' <summary>
        ''' The JaExiste members report a number or RG already held by another person; the two
        ''' crossed cases cover an identifier clashing with a provisional number.
        ''' </summary>
        JaExisteNIdentificador
        JaExisteNProvisorio
        JaExisteNIdentificadorProvisorio
        JaExisteNProvisorioComoNIdentificador
        JaExisteNFolha
        JaExisteRG
        BiometriasComNumeroIdentificador
        ''' <summary>
        ''' Lower-case, but numbered like the rest: it is the last counted member, with value 59.
        ''' </summary>
        senhaInconsistenciaConsumo

        ''' <summary>
        ''' Alias of Sucesso, so OK and Sucesso both equal 0.
        ''' </summary>
        OK = Sucesso
    End Enum

End Class
