Imports Galnelia.DBA

''' <summary>The companies (table empresas) with their logo. GalneliaClube also uses it as Galnelia.Clube.Empresas.</summary>
Partial Public Class Empresas
    Private minhaSESSAO As Sessao

    ''' <summary>The two flags, False at every caller, change nothing.</summary>
    Sub New(ByRef SessaoAtual As Sessao, Optional ByVal Opcao1 As Boolean = False, Optional ByVal Opcao2 As Boolean = False)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirEmpresa(ByVal Dados As stuEMPRESA) As ResultadoGravacaoEmpresa
        ' The command is built in steps on one connection object made for this call: Inicia_Insert
        ' names the table, InsereCampos adds the fields and Atualiza comes last.
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Insert("empresas")
        InsereCampos(bd, Dados)
        bd.Atualiza()
        ' Sucesso is the only value this function returns.
        Return ResultadoGravacaoEmpresa.Sucesso
    End Function

    Public Function AlterarEmpresa(ByVal EmpresaID As Integer, ByVal Dados As stuEMPRESA) As ResultadoGravacaoEmpresa
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Update("empresas")
        InsereCampos(bd, Dados)
        ' The id condition is added after the fields, so only that row is changed.
        bd.Insere_Where("id", EmpresaID, TiposCampos.Inteiro)
        bd.Atualiza()
        Return ResultadoGravacaoEmpresa.Sucesso
    End Function

    Public Function LocalizarEmpresa(ByVal EmpresaID As Integer, ByRef Dados As stuEMPRESA) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select * from empresas where id = @p0", EmpresaID)
            If dt.Rows.Count = 0 Then Return False
            Dim r As DataRow = dt.Rows(0)
            ' ID is taken from the argument, not the row. Dados is ByRef and is filled in place;
            ' when no row matches, it is left as it was and False is returned.
            Dados.ID = EmpresaID
            Dados.Nome = LeTexto(r, "nome")
            Dados.CNPJ = LeTexto(r, "cnpj")
            Dados.Inscricao = LeTexto(r, "inscricao")
            Dados.Endereco = LeTexto(r, "endereco")
            Dados.Bairro = LeTexto(r, "bairro")
            Dados.Cidade = LeTexto(r, "cidade")
            Dados.UF = LeTexto(r, "uf")
            Dados.CEP = LeTexto(r, "cep")
            Dados.Telefone = LeTexto(r, "telefone")
            Dados.Fax = LeTexto(r, "fax")
            Dados.Responsavel = LeTexto(r, "responsavel")
            Dados.Obs = LeTexto(r, "obs")
        End Using
        Return True
    End Function

    ''' <summary>The id of the company with that name, or 0.</summary>
    Public Function RetornaID(ByVal Nome As String) As Integer
        ' The fourth argument makes nome the compared column; the calls in other classes that pass
        ' only three arguments leave it out.
        Return IDPorDescricao(minhaSESSAO, "empresas", Nome, "nome")
    End Function

    Public Function RetornaNome(ByVal EmpresaID As Integer) As String
        Return DescricaoPorID(minhaSESSAO, "empresas", EmpresaID, "nome")
    End Function

    ''' <summary>The company's logo (empresas.logo), or Nothing when it has none.</summary>
    Public Function RetornaLogo(ByVal EmpresaID As Integer) As Image
        ' TryCast turns anything that is not a byte array, DBNull included, into Nothing, so a
        ' company without a logo gets Nothing.
        Dim bytes As Byte() = TryCast(Valor(minhaSESSAO, "select logo from empresas where id = @p0", EmpresaID), Byte())
        If bytes Is Nothing Then Return Nothing
        ' The picture is copied into a new Bitmap before the stream and the decoded image are
        ' disposed, since an Image read by FromStream needs its stream left open; the copy does
        ' not.
        Using ms As New IO.MemoryStream(bytes), img As Image = Image.FromStream(ms)
            Return New Bitmap(img)
        End Using
    End Function

    ''' <summary>
    ''' Insert and update both use this, so they write the same twelve columns. Logo is not among
    ''' them, so an update keeps the stored logo; nome is written as given, the rest through
    ''' TextoOuNulo.
    ''' </summary>
    Private Sub InsereCampos(ByVal bd As IDBConnection, ByVal Dados As stuEMPRESA)
        With Dados
            bd.Insere_Campo("nome", .Nome, TiposCampos.Texto)
            bd.Insere_Campo("cnpj", TextoOuNulo(.CNPJ), TiposCampos.Texto)
            bd.Insere_Campo("inscricao", TextoOuNulo(.Inscricao), TiposCampos.Texto)
            bd.Insere_Campo("endereco", TextoOuNulo(.Endereco), TiposCampos.Texto)
            bd.Insere_Campo("bairro", TextoOuNulo(.Bairro), TiposCampos.Texto)
            bd.Insere_Campo("cidade", TextoOuNulo(.Cidade), TiposCampos.Texto)
            bd.Insere_Campo("uf", TextoOuNulo(.UF), TiposCampos.Texto)
            bd.Insere_Campo("cep", TextoOuNulo(.CEP), TiposCampos.Texto)
            bd.Insere_Campo("telefone", TextoOuNulo(.Telefone), TiposCampos.Texto)
            bd.Insere_Campo("fax", TextoOuNulo(.Fax), TiposCampos.Texto)
            bd.Insere_Campo("responsavel", TextoOuNulo(.Responsavel), TiposCampos.Texto)
            bd.Insere_Campo("obs", TextoOuNulo(.Obs), TiposCampos.Texto)
        End With
    End Sub
End Class
