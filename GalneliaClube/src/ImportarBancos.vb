' Imports people data from an external database into the local base. ImportarPontoGalnelia4 picks
' a connection class from BancoExterno and builds its connection string from Servidor, Usuario,
' Senha and NomeBanco. It then copies companies, departments (as classifications) and employees in
' that order, updating records that already exist and inserting the rest. Employees are linked to
' the companies and classifications copied just before them by name lookups, so the order of the
' three passes matters. Private helpers map an external person to a local person ID by trying
' matricula, RG, folha, provisório, CPF and finally name, caching successful matches in a
' dictionary. Progress goes out through the Progresso event, and CancelarProcesso sets a flag that
' is checked before each row.
Imports Galnelia.Comum
Imports Galnelia.DBA

Public Class ImportarBancos

#Region "Estruturas"

    ''' <summary>
    ''' Steps named for the Acesso import; values count from 0 in declared order, and
    ''' PassoInicialImportacaoAcesso holds one of them.
    ''' </summary>
    Public Enum PassosImportacaoAcesso
        Usuarios
        Ambientes
        Equipamentos
        Consistencias
        Empresas
        Classificacoes
        Horarios
        Niveis
        EstadosCivis
        Pessoas
        Estruturas
        Digitais
        Acessos
        Dependentes
        Servicos
        PessoasServicos
        ContasReceber
        Credores
        ContasPagar
        Feriados
    End Enum

    ''' <summary>
    ''' Steps named for the DotNet import, held by PassoInicialImportacaoDotNet; the order of
    ''' declaration fixes each member's numeric value.
    ''' </summary>
    Public Enum PassosImportacaoDotNet
        Ambientes
        ModelosEquipamentos
        Equipamentos
        Empresas
        Feriados
        Classificacoes
        Bancos
        ContasCorrentes
        Cheques
        Usuarios
        PlantasBaixas
        NumerosEspeciais
        LayoutAcessoPessoal
        Processos
        EventosRegistros
        EquipamentosEspeciais
        AgendamentoComunicacao
        Cameras
        EventosImagens
        Horarios
        NiveisAcesso
        EstadosCivis
        FiltrosPessoas
        TiposFotos
        Pessoas
        ArquivosFotos
        Digitais
        Veiculos
        PerguntasAdicionais
        LiberacoesExtras
        BloqueiosExtras
        HistoricoNumeros
        FuncoesEquipamentos
        Acessos
        TiposServicos
        Servicos
        PessoasServicos
        Boletos
        LayoutsBoletos
        HistoricoBoletos
        LayoutsBoletosRetornos
        HistoricoBoletosRetornos
        FichaInscricao
        TiposProdutos
        Produtos
        Estoque
        ContasReceber
        ContasPagar
        Turmas
        TurmasPessoas
        Agenda
        AgendamentoDeTarefas
        RelatoriosPersonalizados
        LiberacoesManuais
    End Enum

    Public Structure stDependentesExternos
        Public dependente_id As Integer
        Public grau_parentesco_id As Integer
    End Structure

#End Region

#Region "Campos"

    ''' <summary>
    ''' Session used for config reads and writes, message translation and error logging; set once by
    ''' the constructor.
    ''' </summary>
    Private minhaSESSAO As Sessao
    ''' <summary>
    ''' Decides both the connection class chosen in ImportarPontoGalnelia4 and the connection-string
    ''' format built in RetornaConectionString.
    ''' </summary>
    Private mBancoExterno As TiposBancoDeDados

    Private mUsuario As String
    Private mSenha As String
    Private mNomeBanco As String
    Private mServidor As String
    ''' <summary>
    ''' Reset to False at the start of ImportarPontoGalnelia4 and set by CancelarProcesso; it is
    ''' checked once per row, before that row is written.
    ''' </summary>
    Private mCancelar As Boolean

    Private mCaminhoFotos As String
    Private mImportarAcessos As Boolean

    Private mPassoImportacaoAcesso As PassosImportacaoAcesso
    Private mPassoImportacaoDotNet As PassosImportacaoDotNet
    Private mLinhaImportacao As Integer

    ''' <summary>
    ''' Maps an external person ID to a local person ID and is filled by both
    ''' RetornarIdPessoaBancoBase variants; only non-zero results are stored, so an unmatched ID is
    ''' queried again on every call.
    ''' </summary>
    Private _dicionarioPessoasId As New Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Created by ImportarPontoGalnelia4; every private lookup that queries the external base needs
    ''' that call to have run first.
    ''' </summary>
    Private _bancoDeDadosExterno As IDBConnection
    ''' <summary>
    ''' Also created by ImportarPontoGalnelia4, and needed by LocalizarPessoaIdBancoBase and
    ''' RetornarMatriculaDigital.
    ''' </summary>
    Private _pessoas As Pessoas
    ''' <summary>
    ''' Read once in the constructor; when True, LocalizarPessoaIdBancoBase never matches people by
    ''' NIdentificador.
    ''' </summary>
    Private _usaNIdentificadorAutomatico As Boolean

    ''' <summary>
    ''' Source of the TripleDES key in DecryptData, which hashes it with MD5; changing it makes
    ''' values encrypted under the current key undecryptable.
    ''' </summary>
    Private Const minhaChave As String = "CHAVE_PLACEHOLDER"

#End Region

#Region "Propriedades"

    ''' <summary>
    ''' Raised once per source row, before cancellation is checked; Passo is the 1-based row number
    ''' and Total is the row count of the current table, so the third of ten companies gives Passo
    ''' 3, Total 10.
    ''' </summary>
    Public Event Progresso(ByVal Mensagem As String, ByVal Passo As Integer, ByVal Total As Integer)

    Public Property PassoInicialImportacaoAcesso() As PassosImportacaoAcesso
        Get
            Return mPassoImportacaoAcesso
        End Get
        Set(ByVal value As PassosImportacaoAcesso)
            mPassoImportacaoAcesso = value
        End Set
    End Property

    Public Property PassoInicialImportacaoDotNet() As PassosImportacaoDotNet
        Get
            Return mPassoImportacaoDotNet
        End Get
        Set(ByVal value As PassosImportacaoDotNet)
            mPassoImportacaoDotNet = value
        End Set
    End Property

    Public Property LinhaImportacao() As Integer
        Get
            Return mLinhaImportacao
        End Get
        Set(ByVal value As Integer)
            mLinhaImportacao = value
        End Set
    End Property

    Public Property Servidor() As String
        Get
            Return mServidor
        End Get
        Set(_Servidor As String)
            mServidor = _Servidor
        End Set
    End Property

    Public Property CaminhoFotos() As String
        Get
            Return mCaminhoFotos
        End Get
        Set(_CaminhoFotos As String)
            mCaminhoFotos = _CaminhoFotos
            ' Adds a trailing backslash so file names can be appended directly, e.g. "C:\Fotos"
            ' becomes "C:\Fotos\"; null or empty values are stored unchanged.
            If Not String.IsNullOrEmpty(mCaminhoFotos) AndAlso Not mCaminhoFotos.EndsWith("\") Then
                mCaminhoFotos = mCaminhoFotos & "\"
            End If
        End Set
    End Property

    Public Property BancoExterno() As TiposBancoDeDados
        Get
            Return mBancoExterno
        End Get
        Set(_BancoExterno As TiposBancoDeDados)
            mBancoExterno = _BancoExterno
        End Set
    End Property

    Public Property Usuario() As String
        Get
            Return mUsuario
        End Get
        Set(_Usuario As String)
            mUsuario = _Usuario
        End Set
    End Property

    Public Property Senha() As String
        Get
            Return mSenha
        End Get
        Set(_Senha As String)
            mSenha = _Senha
        End Set
    End Property

    Public Property NomeBanco() As String
        Get
            Return mNomeBanco
        End Get
        Set(_NomeBanco As String)
            mNomeBanco = _NomeBanco
        End Set
    End Property

    Public Property ImportarAcessos() As Boolean
        Get
            Return mImportarAcessos
        End Get
        Set(_ImportarAcessos As Boolean)
            mImportarAcessos = _ImportarAcessos
        End Set
    End Property

#End Region

#Region "Construtores"

    ''' <summary>
    ''' Reads NIdentificadorAutomatico once; the comparison with "True" is exact and case-sensitive,
    ''' so "true" or "1" count as False.
    ''' </summary>
    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
        _usaNIdentificadorAutomatico = minhaSESSAO.LerConfig("NIdentificadorAutomatico").Equals("True")
    End Sub

#End Region

#Region "Métodos Publicos"

    ''' <summary>
    ''' Returns an empty string on success, or a translated message for the first failure or for a
    ''' cancellation. Any failure skips the remaining passes through GoTo Fim, and rows already
    ''' written stay in the local base.
    ''' </summary>
    Public Function ImportarPontoGalnelia4() As String
        ImportarPontoGalnelia4 = ""

        Dim xDT_LOCAL As DataTable
        Dim xDT_AUX As DataTable

        Dim xINDICE As Integer

        Dim objEmpresas As New Empresas(minhaSESSAO, False, False)
        Dim objClassificacoes As New Classificacoes(minhaSESSAO)
        _pessoas = New Pessoas(minhaSESSAO)

        mCancelar = False

        ' Oracle, VirtuousOracle and SqlServer each get their own class; any other BancoExterno
        ' value falls to clsACCESS.
        Select Case mBancoExterno
            Case TiposBancoDeDados.Oracle 'Oracle
                _bancoDeDadosExterno = New clsMS_ORACLE(RetornaConectionString())

            Case TiposBancoDeDados.VirtuousOracle 'Virtuous Oracle
                _bancoDeDadosExterno = New clsORACLE(RetornaConectionString())

            Case TiposBancoDeDados.SqlServer  'SQLSERVER
                _bancoDeDadosExterno = New clsSQLSERVER(RetornaConectionString())

            Case Else 'ACCESS
                _bancoDeDadosExterno = New clsACCESS(RetornaConectionString())

        End Select

        '-------------------------------------------------------------------
        ' Testa se consegue abrir uma tabela para ver se tem um Banco válido
        '-------------------------------------------------------------------
        Try
            ' The query on ultimo_acesso only serves as a probe, so a source without that table is
            ' rejected before anything is written.
            xDT_LOCAL = _bancoDeDadosExterno.RetornaTabela("select id from ultimo_acesso", 0)
        Catch ex As Exception
            ImportarPontoGalnelia4 = minhaSESSAO.TraduzPalavra("Não foi possível conectar com o banco de dados")
            GravaErro(minhaSESSAO, ex)
            GoTo Fim
        End Try
        xDT_LOCAL.Dispose()

        '-------------------------------------------------------------------
        ' Exportar Tabela Empresas
        '-------------------------------------------------------------------
        xINDICE = 0
        Try

            ' Company ID 1 is left out here, and employees of company 1 are left out in the person
            ' pass, which keeps the two passes consistent.
            xDT_LOCAL = _bancoDeDadosExterno.RetornaTabela("select * from empresas where id <> 1", 0)

            With xDT_LOCAL
                For xINDICE = 0 To (.Rows.Count - 1)

                    RaiseEvent Progresso(minhaSESSAO.TraduzPalavra("Importando") & " " & minhaSESSAO.TraduzPalavra("empresas").ToLower, xINDICE + 1, xDT_LOCAL.Rows.Count)
                    If mCancelar Then
                        GoTo Fim
                    End If

                    ' Assigning Nothing resets every field, so a NULL source column leaves its
                    ' field at the default rather than at the previous row's value.
                    Dim xStructEMPRESA As Empresas.stuEMPRESA = Nothing

                    ' Nome is read without a DBNull check, so a NULL name raises an exception and
                    ' the pass ends with the table-error message.
                    xStructEMPRESA.Nome = .Rows(xINDICE)("nome")

                    If Not IsDBNull(.Rows(xINDICE)("cnpj")) Then
                        xStructEMPRESA.CNPJ = .Rows(xINDICE)("cnpj")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("inscricao")) Then
                        xStructEMPRESA.Inscricao = .Rows(xINDICE)("inscricao")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("endereco")) Then
                        xStructEMPRESA.Endereco = .Rows(xINDICE)("endereco")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("fax")) Then
                        xStructEMPRESA.Fax = .Rows(xINDICE)("fax")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("bairro")) Then
                        xStructEMPRESA.Bairro = .Rows(xINDICE)("bairro")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("cep")) Then
                        xStructEMPRESA.CEP = .Rows(xINDICE)("cep")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("cidade")) Then
                        xStructEMPRESA.Cidade = .Rows(xINDICE)("cidade")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("obs")) Then
                        xStructEMPRESA.Obs = .Rows(xINDICE)("obs")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("cartao_responsavel")) Then
                        xStructEMPRESA.Responsavel = .Rows(xINDICE)("cartao_responsavel")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("telefone")) Then
                        xStructEMPRESA.Telefone = .Rows(xINDICE)("telefone")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("estado")) Then
                        xStructEMPRESA.UF = .Rows(xINDICE)("estado")
                    End If

                    ' Matching is by name only: a local company with the same name is updated,
                    ' otherwise RetornaID gives 0 and a new company is inserted. Running the
                    ' import twice therefore updates the companies rather than duplicating them.
                    xStructEMPRESA.ID = objEmpresas.RetornaID(xStructEMPRESA.Nome)

                    If xStructEMPRESA.ID = 0 Then
                        objEmpresas.IncluirEmpresa(xStructEMPRESA)
                    Else
                        objEmpresas.AlterarEmpresa(xStructEMPRESA.ID, xStructEMPRESA)
                    End If

                Next
            End With

        Catch ex As Exception
            ' xINDICE is the zero-based row index, so a failure on the fourth row is reported as
            ' "Linha 3".
            ImportarPontoGalnelia4 = minhaSESSAO.TraduzPalavra("Houve um erro ao abrir tabela de") & " " & minhaSESSAO.TraduzPalavra("empresas").ToLower & " (" & minhaSESSAO.TraduzPalavra("Linha") & " " & xINDICE.ToString & ")"
            GravaErro(minhaSESSAO, ex)
            GoTo Fim
        End Try
        xDT_LOCAL.Dispose()
        xDT_LOCAL = Nothing

        '-------------------------------------------------------------------
        ' Exportar Tabela Classificação
        '-------------------------------------------------------------------
        xINDICE = 0
        Try
            xDT_LOCAL = _bancoDeDadosExterno.RetornaTabela("select * from departamentos", 0)

            With xDT_LOCAL
                For xINDICE = 0 To (.Rows.Count - 1)

                    RaiseEvent Progresso(minhaSESSAO.TraduzPalavra("Importando") & " " & minhaSESSAO.TraduzPalavra("departamentos").ToLower & " " & minhaSESSAO.TraduzPalavra("como").ToLower & " '" & minhaSESSAO.TraduzPalavra("classificações").ToLower & "'", xINDICE + 1, xDT_LOCAL.Rows.Count)
                    If mCancelar Then
                        GoTo Fim
                    End If

                    Dim xStructCLASSIF As Classificacoes.stuCLASSIF = Nothing

                    ' Classifications are matched by exact description, in the same way companies
                    ' are matched by name.
                    xStructCLASSIF.Descricao = .Rows(xINDICE)("descricao")
                    xStructCLASSIF.ID = objClassificacoes.RetornaID(xStructCLASSIF.Descricao)

                    If xStructCLASSIF.ID = 0 Then
                        objClassificacoes.IncluirClassificacao(xStructCLASSIF)
                    Else
                        objClassificacoes.AlterarClassificacao(xStructCLASSIF.ID, xStructCLASSIF)
                    End If

                Next
            End With
        Catch ex As Exception
            ImportarPontoGalnelia4 = minhaSESSAO.TraduzPalavra("Houve um erro ao abrir tabela de") & " " & minhaSESSAO.TraduzPalavra("departamentos").ToLower & " (" & minhaSESSAO.TraduzPalavra("Linha") & " " & xINDICE.ToString & ")"
            GravaErro(minhaSESSAO, ex)
            GoTo Fim
        End Try
        xDT_LOCAL.Dispose()
        xDT_LOCAL = Nothing

        '-------------------------------------------------------------------
        ' Exportar Tabela Funcionários
        '-------------------------------------------------------------------
        xINDICE = 0
        Try
            ' BooleanSQL renders False in the dialect of the source base, so this filter fits
            ' whichever connection class was chosen.
            xDT_LOCAL = _bancoDeDadosExterno.RetornaTabela("select * from funcionarios where empresa_id <> 1 and invisivel = " & _bancoDeDadosExterno.BooleanSQL(False), 0)

            With xDT_LOCAL
                For xINDICE = 0 To (.Rows.Count - 1)

                    RaiseEvent Progresso(minhaSESSAO.TraduzPalavra("Importando") & " " & minhaSESSAO.TraduzPalavra("pessoas").ToLower, xINDICE + 1, xDT_LOCAL.Rows.Count)
                    If mCancelar Then
                        GoTo Fim
                    End If

                    Dim xStructPESSOA As Pessoas.stuPESSOA = Nothing

                    xStructPESSOA.EstadoCivilID = Integer.MinValue 'Marca Campo para NULL
                    ' Identifier fields start as empty strings, so a NULL source column leaves
                    ' them empty, which LocalizarPessoaIdBancoBase treats as absent.
                    xStructPESSOA.NIdentificador = ""
                    xStructPESSOA.RG = ""
                    xStructPESSOA.NFolha = ""
                    xStructPESSOA.NProvisorio = ""

                    xStructPESSOA.IDExterno = .Rows(xINDICE)("id")

                    If Not IsDBNull(.Rows(xINDICE)("n_identificador")) Then
                        xStructPESSOA.NIdentificador = .Rows(xINDICE)("n_identificador")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("nome")) Then
                        xStructPESSOA.Nome = .Rows(xINDICE)("nome")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("rg")) Then
                        xStructPESSOA.RG = .Rows(xINDICE)("rg")
                    End If

                    ' Source company and department IDs are translated through their names: the
                    ' name is read from the source and looked up locally, which is why the company
                    ' and classification passes must run first. If the source row is missing,
                    ' Rows(0) throws and the pass aborts.
                    xDT_AUX = _bancoDeDadosExterno.RetornaTabela("select nome from empresas where id = " & CStr(.Rows(xINDICE)("empresa_id")), 0)
                    xStructPESSOA.EmpresaID = objEmpresas.RetornaID(xDT_AUX.Rows(0)(0))
                    xDT_AUX.Dispose()

                    ' Every imported person gets horario 1 and, below, nivel 1, whatever the
                    ' source holds.
                    xStructPESSOA.HorarioID = 1

                    ' Source estado 1 or 2 maps to Trabalha; any other value, such as 0 or 3, maps
                    ' to NaoTrabalha.
                    If CInt(.Rows(xINDICE)("estado")) = 1 Or CInt(.Rows(xINDICE)("estado")) = 2 Then
                        xStructPESSOA.Estado = TipoEstadoPessoa.Trabalha
                    Else
                        xStructPESSOA.Estado = TipoEstadoPessoa.NaoTrabalha
                    End If

                    xDT_AUX = _bancoDeDadosExterno.RetornaTabela("select descricao from departamentos where id = " & CStr(.Rows(xINDICE)("departamento_id")), 0)
                    xStructPESSOA.ClassificacaoID = objClassificacoes.RetornaID(xDT_AUX.Rows(0)(0))
                    xDT_AUX.Dispose()

                    If Not IsDBNull(.Rows(xINDICE)("obs")) Then
                        xStructPESSOA.Obs = .Rows(xINDICE)("obs")
                    End If

                    xStructPESSOA.NivelID = 1

                    xStructPESSOA.SemDigital = .Rows(xINDICE)("nao_digital")

                    If Not IsDBNull(.Rows(xINDICE)("n_folha")) Then
                        xStructPESSOA.NFolha = .Rows(xINDICE)("n_folha")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("n_provisorio")) Then
                        xStructPESSOA.NProvisorio = .Rows(xINDICE)("n_provisorio")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("provisorio_data_ini")) Then
                        xStructPESSOA.ProvisorioInicio = .Rows(xINDICE)("provisorio_data_ini")
                    End If

                    If Not IsDBNull(.Rows(xINDICE)("provisorio_data_fim")) Then
                        xStructPESSOA.ProvisorioFim = .Rows(xINDICE)("provisorio_data_fim")
                    End If

                    ' Fills xStructPESSOA.ID with the matching local person, or 0 when there is
                    ' none, and that value decides between insert and update below.
                    LocalizarPessoaIdBancoBase(xStructPESSOA)

                    Dim resultado As Pessoas.ResultadoGravacaoPessoa

                    If xStructPESSOA.ID = 0 Then
                        resultado = _pessoas.IncluirPessoa(xStructPESSOA)
                    Else
                        resultado = _pessoas.AlterarPessoa(xStructPESSOA.ID, xStructPESSOA)
                    End If

                    ' Any result other than OK stops the whole import; the message names the
                    ' person, the zero-based row and the result code.
                    If resultado <> Pessoas.ResultadoGravacaoPessoa.OK Then
                        ImportarPontoGalnelia4 = minhaSESSAO.TraduzPalavra("Não foi possível gravar dados da pessoa") & " " & xStructPESSOA.Nome & " (" & minhaSESSAO.TraduzPalavra("Linha") & " " & xINDICE.ToString & ") - " & resultado.ToString
                        GravaErro(minhaSESSAO, New Exception(ImportarPontoGalnelia4))
                        GoTo Fim
                    End If

                Next
            End With

        Catch ex As Exception
            ImportarPontoGalnelia4 = minhaSESSAO.TraduzPalavra("Houve um erro ao abrir tabela de") & " " & minhaSESSAO.TraduzPalavra("pessoas").ToLower & " (" & minhaSESSAO.TraduzPalavra("Linha") & " " & xINDICE.ToString & ")"
            GravaErro(minhaSESSAO, ex)
            GoTo Fim
        End Try
        xDT_LOCAL.Dispose()
        xDT_LOCAL = Nothing

' Reached on success, on error and on cancellation alike.
Fim:
        ' A cancellation replaces any message already set, including the empty success value.
        If mCancelar Then
            ImportarPontoGalnelia4 = minhaSESSAO.TraduzPalavra("Importação foi cancelada")
        End If

    End Function

    ''' <summary>
    ''' Only sets the flag; a running import stops at its next row check, and rows already written
    ''' are kept.
    ''' </summary>
    Public Sub CancelarProcesso()
        mCancelar = True
    End Sub

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Builds the connection string for BancoExterno from the stored properties. Access uses
    ''' Servidor as the file path, SqlServer adds NomeBanco as the catalog, the Oracle types leave
    ''' out the database name, SQLite uses only NomeBanco, and any other type yields an empty
    ''' string.
    ''' </summary>
    Private Function RetornaConectionString() As String
        Dim xSTRING_BUILDER As New System.Text.StringBuilder

        If mBancoExterno = TiposBancoDeDados.Access Then  'Access
            xSTRING_BUILDER.Append("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=")
            xSTRING_BUILDER.Append(mServidor)

        ElseIf mBancoExterno = TiposBancoDeDados.SqlServer Then
            xSTRING_BUILDER.Append("Data Source=")
            xSTRING_BUILDER.Append(mServidor)
            xSTRING_BUILDER.Append(";User ID=")
            xSTRING_BUILDER.Append(mUsuario)
            xSTRING_BUILDER.Append(";Password=")
            xSTRING_BUILDER.Append(mSenha)
            xSTRING_BUILDER.Append(";Initial Catalog=")
            xSTRING_BUILDER.Append(mNomeBanco)

        ElseIf mBancoExterno = TiposBancoDeDados.VirtuousOracle Or mBancoExterno = TiposBancoDeDados.Oracle Then
            xSTRING_BUILDER.Append("Data Source=")
            xSTRING_BUILDER.Append(mServidor)
            xSTRING_BUILDER.Append(";User ID=")
            xSTRING_BUILDER.Append(mUsuario)
            xSTRING_BUILDER.Append(";Password=")
            xSTRING_BUILDER.Append(mSenha)

        ElseIf mBancoExterno = TiposBancoDeDados.Firebird Then
            xSTRING_BUILDER.Append("Database=")
            xSTRING_BUILDER.Append(mNomeBanco)
            xSTRING_BUILDER.Append(";Datasource=")
            xSTRING_BUILDER.Append(mServidor)
            xSTRING_BUILDER.Append(";User=")
            xSTRING_BUILDER.Append(mUsuario)
            xSTRING_BUILDER.Append(";Password=")
            xSTRING_BUILDER.Append(mSenha)
            xSTRING_BUILDER.Append(";Charset=WIN1252")

            ' For Firebird the method also has a side effect: it looks for nbackup and, when
            ' found, runs it on NomeBanco and blocks until it exits, all before returning the
            ' connection string.
            Dim CaminhoNBackup As String = RetornaCaminhoFB()

            If CaminhoNBackup = String.Empty Then
                'XP / Servidor 2003
                Dim xCONFS_APP As ConexaoBancoDeDados = New ConexaoBancoDeDados(minhaSESSAO)
                ' When RetornaCaminhoFB gives no folder, the nbackup path is read from
                ' conexao_db.ini in the application folder instead.
                CaminhoNBackup = xCONFS_APP.CarregaArquivo(minhaSESSAO.CaminhoApp & "\conexao_db.ini").CaminhoNBackup
            Else
                'Windows 7 / Servidor 2008
                CaminhoNBackup = CaminhoNBackup & "\nbackup.exe"
            End If

            ' If no executable exists at the resolved path, the nbackup step is skipped without
            ' any message.
            If System.IO.File.Exists(CaminhoNBackup) Then
                Using nb As New Process
                    ' NomeBanco is wrapped in quotes so that a path with spaces reaches nbackup as
                    ' a single argument.
                    nb.StartInfo = New ProcessStartInfo(CaminhoNBackup, "-f """ & mNomeBanco & """")
                    nb.Start()
                    nb.WaitForExit()
                End Using
            End If

        ElseIf mBancoExterno = TiposBancoDeDados.SQLite Then
            xSTRING_BUILDER.Append("Data Source=")
            xSTRING_BUILDER.Append(mNomeBanco)

        End If

        Return xSTRING_BUILDER.ToString
    End Function

    ''' <summary>
    ''' Copies one config value from the external configs table into the local session under the
    ''' same name; a missing row or a NULL value saves an empty string, overwriting any local value.
    ''' </summary>
    Private Sub ImportaConfig(ByVal xDB_EXTERNO As IDBConnection, ByVal NomeConfig As String)

        Dim xVALOR As String

        ' Single quotes are doubled so that a name such as A'B becomes 'A''B' inside the SQL
        ' literal.
        Using dt = xDB_EXTERNO.RetornaTabela("select valor from configs where nome = '" & Replace(NomeConfig, "'", "''") & "'", 0)
            xVALOR = ""
            If dt.Rows.Count <> 0 Then
                If dt.Rows(0)("valor") IsNot DBNull.Value Then
                    xVALOR = dt.Rows(0)("valor").ToString
                End If
            End If
            minhaSESSAO.SalvarConfig(NomeConfig, xVALOR)
        End Using

    End Sub

    ''' <summary>
    ''' Reverses a Base64-encoded TripleDES value; empty input returns "" at once. Otherwise the key
    ''' is the 16-byte MD5 hash of minhaChave, the mode is ECB and the decrypted bytes are read as
    ''' ASCII. Input that is not valid Base64, or was encrypted under another key, throws.
    ''' </summary>
    Private Function DecryptData(ByVal xDATA As String) As String
        '-----------------------------------------------------------------------------
        If xDATA = "" Then
            Return ""
        End If
        '-----------------------------------------------------------------------------
        Dim xBYTE_ARRAY() As Byte

        Dim xT_DES As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim xC_TRANSFORM As System.Security.Cryptography.ICryptoTransform
        Dim xDATA_CRYPT As String
        '-----------------------------------------------------------------------------
        Dim xMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        '-----------------------------------------------------------------------------
        xT_DES.Key = xMD5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(minhaChave))
        ' ECB uses no IV, so only the key and mode have to match the encrypting side.
        xT_DES.Mode = System.Security.Cryptography.CipherMode.ECB
        xC_TRANSFORM = xT_DES.CreateDecryptor
        '-----------------------------------------------------------------------------
        xBYTE_ARRAY = Convert.FromBase64String(xDATA)
        xDATA_CRYPT = System.Text.Encoding.ASCII.GetString(xC_TRANSFORM.TransformFinalBlock(xBYTE_ARRAY, 0, xBYTE_ARRAY.Length))
        '-----------------------------------------------------------------------------
        Return xDATA_CRYPT
        '-----------------------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Maps an external matricula to a local person ID by reading the funcionario row with that
    ''' matricula; it returns 0 when the row is absent or no local match exists, and it does not use
    ''' the cache.
    ''' </summary>
    Private Function RetornarPessoaIdDigital(ByVal matriculaBancoExterno As Integer) As Integer
        Dim sqlBuilder As New System.Text.StringBuilder

        sqlBuilder.Append("select matricula, carteira, n_folha, c_provisorio, nome ")
        sqlBuilder.Append("from funcionario where matricula = '")
        ' The integer is appended inside quotes, so it is compared as text, e.g. 42 becomes '42'.
        sqlBuilder.Append(matriculaBancoExterno)
        sqlBuilder.Append("'")

        Dim dt As DataTable = _bancoDeDadosExterno.RetornaTabela(sqlBuilder.ToString, 0)

        If dt.Rows.Count = 0 Then
            Return 0
        End If

        'Carregar struct com dados da pessoa
        Dim dadosPessoa As New Pessoas.stuPESSOA
        Dim row As DataRow = dt.Rows(0)

        If row("matricula") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("matricula").ToString) Then
            dadosPessoa.NIdentificador = row("matricula").ToString
        End If

        ' Only the first non-empty value among carteira, n_folha, c_provisorio and nome is copied.
        ' Matricula is set separately, so when it is present and automatic identifiers are off,
        ' the search uses matricula.
        If row("carteira") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("carteira").ToString) Then
            dadosPessoa.RG = row("carteira").ToString
        ElseIf row("n_folha") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("n_folha").ToString) Then
            dadosPessoa.NFolha = row("n_folha").ToString
        ElseIf row("c_provisorio") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("c_provisorio").ToString) Then
            dadosPessoa.NProvisorio = row("c_provisorio").ToString
        ElseIf row("nome") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("nome").ToString) Then
            dadosPessoa.Nome = row("nome").ToString
        End If

        LocalizarPessoaIdBancoBase(dadosPessoa)

        Return dadosPessoa.ID
    End Function

    ''' <summary>
    ''' Reverse lookup: loads the local person and returns its NIdentificador, or an empty string
    ''' when the loaded value is null or empty.
    ''' </summary>
    Private Function RetornarMatriculaDigital(ByVal pessoaId As Integer) As String
        Dim dados As New Pessoas.stuPESSOA
        _pessoas.LocalizarPessoa(pessoaId, dados)

        If Not String.IsNullOrEmpty(dados.NIdentificador) Then
            Return dados.NIdentificador
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Maps a person ID from the external pessoas table to a local ID, checking the cache first and
    ''' storing only non-zero results.
    ''' </summary>
    Private Function RetornarIdPessoaBancoBase(ByVal pessoaIdBancoExterno As Integer) As Integer
        'Utiliza dicionario para manter a eficiência. Pode ser muito lento
        If _dicionarioPessoasId.ContainsKey(pessoaIdBancoExterno) Then
            Return _dicionarioPessoasId.Item(pessoaIdBancoExterno)
        End If

        Dim dadosPessoa As New Pessoas.stuPESSOA
        Dim dt As DataTable = _bancoDeDadosExterno.RetornaTabela("select n_identificador, nome, rg, n_folha, n_provisorio, cpf from pessoas where id = " & pessoaIdBancoExterno.ToString, 0)

        If dt.Rows.Count = 0 Then
            Return 0
        End If

        Dim row As DataRow = dt.Rows(0)

        If row("n_identificador") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("n_identificador").ToString) Then
            dadosPessoa.NIdentificador = row("n_identificador").ToString
        End If

        ' Only one alternative is copied, as in the funcionario lookups, with cpf tried before
        ' nome.
        If row("rg") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("rg").ToString) Then
            dadosPessoa.RG = row("rg").ToString
        ElseIf row("n_folha") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("n_folha").ToString) Then
            dadosPessoa.NFolha = row("n_folha").ToString
        ElseIf row("n_provisorio") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("n_provisorio").ToString) Then
            dadosPessoa.NProvisorio = row("n_provisorio").ToString
        ElseIf row("cpf") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("cpf").ToString) Then
            dadosPessoa.CPF = row("cpf").ToString
        ElseIf row("nome") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("nome").ToString) Then
            dadosPessoa.Nome = row("nome").ToString
        End If

        LocalizarPessoaIdBancoBase(dadosPessoa)

        If dadosPessoa.ID <> 0 Then
            ' Add cannot hit a duplicate key here, because the key was absent when the method was
            ' entered.
            _dicionarioPessoasId.Add(pessoaIdBancoExterno, dadosPessoa.ID)
        End If

        Return dadosPessoa.ID
    End Function

    ''' <summary>
    ''' Works like RetornarIdPessoaBancoBase but reads the funcionario table by id with its own
    ''' column names; it shares the same cache, keyed only by the external ID.
    ''' </summary>
    Private Function RetornarIdPessoaBancoBaseSistemaAntigo(ByVal pessoaIdBancoExterno As Integer) As Integer
        'Utiliza dicionario para manter a eficiência. Pode ser muito lento
        If _dicionarioPessoasId.ContainsKey(pessoaIdBancoExterno) Then
            Return _dicionarioPessoasId.Item(pessoaIdBancoExterno)
        End If

        Dim dadosPessoa As New Pessoas.stuPESSOA
        Dim dt As DataTable = _bancoDeDadosExterno.RetornaTabela("select matricula, carteira, n_folha, c_provisorio, nome from funcionario where id = " & pessoaIdBancoExterno.ToString, 0)

        If dt.Rows.Count = 0 Then
            Return 0
        End If

        Dim row As DataRow = dt.Rows(0)

        If row("matricula") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("matricula").ToString) Then
            dadosPessoa.NIdentificador = row("matricula").ToString
        End If

        If row("carteira") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("carteira").ToString) Then
            dadosPessoa.RG = row("carteira").ToString
        ElseIf row("n_folha") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("n_folha").ToString) Then
            dadosPessoa.NFolha = row("n_folha").ToString
        ElseIf row("c_provisorio") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("c_provisorio").ToString) Then
            dadosPessoa.NProvisorio = row("c_provisorio").ToString
        ElseIf row("nome") IsNot DBNull.Value AndAlso Not String.IsNullOrEmpty(row("nome").ToString) Then
            dadosPessoa.Nome = row("nome").ToString
        End If

        LocalizarPessoaIdBancoBase(dadosPessoa)

        If dadosPessoa.ID <> 0 Then
            _dicionarioPessoasId.Add(pessoaIdBancoExterno, dadosPessoa.ID)
        End If

        Return dadosPessoa.ID
    End Function

    ''' <summary>
    ''' Picks one identifier by fixed priority and searches only that field: NIdentificador (unless
    ''' automatic numbering is on), then RG, NFolha, NProvisorio, CPF and finally Nome. The result
    ''' is written to dadosPessoa.ID through ByRef. For example, with RG "123" and NFolha "9" both
    ''' set, only RG is searched, and if that finds nothing the ID stays 0.
    ''' </summary>
    Private Sub LocalizarPessoaIdBancoBase(ByRef dadosPessoa As Pessoas.stuPESSOA)

        If dadosPessoa.NIdentificador <> String.Empty AndAlso Not _usaNIdentificadorAutomatico Then
            'Localizar por Matricula
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.NIdentificador, dadosPessoa.NIdentificador)

        ElseIf dadosPessoa.RG <> String.Empty Then
            'Localizar por Carteira
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.RG, dadosPessoa.RG)

        ElseIf dadosPessoa.NFolha <> String.Empty Then
            'Localizar por Folha
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.NFolha, dadosPessoa.NFolha)

        ElseIf dadosPessoa.NProvisorio <> String.Empty Then
            'Localizar por Provisório
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.NProvisorio, dadosPessoa.NProvisorio)

        ElseIf dadosPessoa.CPF <> String.Empty Then
            'Localizar por CPF
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.CPF, dadosPessoa.CPF)

        Else
            'Localizar por Nome
            dadosPessoa.ID = _pessoas.RetornaID(Pessoas.CamposPesquisa.Nome, dadosPessoa.Nome)

        End If

    End Sub

#End Region

End Class
