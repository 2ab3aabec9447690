Imports Galnelia.Comum
Imports Galnelia.DBA
Public Class TiposProdutos

    ''' <summary>
    ''' Session passed in by the constructor. Every method builds its database connection from it,
    ''' and a user ID of zero in its user data blocks insert, update and delete.
    ''' </summary>
    Private minhaSESSAO As Galnelia.Comum.Sessao

    Public Sub New(ByVal DLLSessao As Galnelia.Comum.Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Outcome of an insert or update. ChecaDados yields OK, DescricaoVazia,
    ''' DescricaoCaracteresInvalidos or UsuarioNaoEncontrado, and the callers add DescricaoJaExiste
    ''' and RegistroNaoEncontrado.
    ''' </summary>
    Public Enum ResultadoGravacaoTipoProduto
        OK
        DescricaoVazia
        DescricaoJaExiste
        DescricaoCaracteresInvalidos
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    Public Enum ResultadoExclusaoTipoProduto
        OK
        RegistrosEmProdutos
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    Public Structure stuTIPO_PRODUTO
        Public ID As Integer
        Public Descricao As String
    End Structure

    ''' <summary>
    ''' Validates and normalises the description through ChecaDados, rejects a description already
    ''' stored, inserts the row, then looks up the new row's ID by its description for the log
    ''' entry.
    ''' </summary>
    Public Function IncluirTipoProduto(ByVal Dados As stuTIPO_PRODUTO) As ResultadoGravacaoTipoProduto
        Dim cn As IDBConnection = Cria_Database(minhaSESSAO)
        Dim Resultado As ResultadoGravacaoTipoProduto

        ' Dados is passed ByRef, so the duplicate query and the insert below use the trimmed and
        ' truncated description.
        Resultado = ChecaDados(Dados, cn)
        If Resultado <> ResultadoGravacaoTipoProduto.OK Then Return Resultado

        If cn.TemRegistros("select id from produtos_tipos where descricao = '" & Dados.Descricao & "'") Then Return ResultadoGravacaoTipoProduto.DescricaoJaExiste

        cn.Inicia_Insert("produtos_tipos")
        cn.Insere_Campo("descricao", Dados.Descricao)
        ' When no row is affected, the method returns RegistroNaoEncontrado.
        If cn.Atualiza > 0 Then
            'Grava log
            modPUBLICO.GeraLog(minhaSESSAO, 132, "ID " & RetornaID(Dados.Descricao).ToString)

            Return ResultadoGravacaoTipoProduto.OK
        Else
            Return ResultadoGravacaoTipoProduto.RegistroNaoEncontrado
        End If
    End Function

    ''' <summary>
    ''' Follows the same flow as the insert, but the duplicate check leaves out the row being
    ''' edited, so saving a record with its unchanged description passes.
    ''' </summary>
    Public Function AlterarTipoProduto(ByVal xID As Integer, ByVal Dados As stuTIPO_PRODUTO) As ResultadoGravacaoTipoProduto
        Dim cn As IDBConnection = Cria_Database(minhaSESSAO)
        Dim Resultado As ResultadoGravacaoTipoProduto

        Resultado = ChecaDados(Dados, cn)
        If Resultado <> ResultadoGravacaoTipoProduto.OK Then Return Resultado

        If cn.TemRegistros("select id from produtos_tipos where descricao = '" & Dados.Descricao & "' and id <> " & xID.ToString) Then Return ResultadoGravacaoTipoProduto.DescricaoJaExiste

        cn.Inicia_Update("produtos_tipos")
        cn.Insere_Campo("descricao", Dados.Descricao)
        cn.Insere_Where("id", xID)
        ' Zero affected rows means no row has id xID.
        If cn.Atualiza > 0 Then
            'Grava log
            modPUBLICO.GeraLog(minhaSESSAO, 133, "ID " & xID.ToString)

            Return ResultadoGravacaoTipoProduto.OK
        Else
            Return ResultadoGravacaoTipoProduto.RegistroNaoEncontrado
        End If
    End Function

    ''' <summary>
    ''' The session user is checked first. Deletion is then refused while any product row still
    ''' references this type through tipo_produto_id.
    ''' </summary>
    Public Function ExcluirTipoProduto(ByVal xID As Integer) As ResultadoExclusaoTipoProduto
        Dim cn As IDBConnection = Cria_Database(minhaSESSAO)

        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoTipoProduto.UsuarioNaoEncontrado

        If cn.TemRegistros("select id from produtos where tipo_produto_id = " & xID.ToString) Then Return ResultadoExclusaoTipoProduto.RegistrosEmProdutos

        cn.Inicia_Delete("produtos_tipos")
        cn.Insere_Where("id", xID)
        If cn.Atualiza > 0 Then
            'Grava log
            modPUBLICO.GeraLog(minhaSESSAO, 134, "ID " & xID.ToString)

            Return ResultadoExclusaoTipoProduto.OK
        Else
            Return ResultadoExclusaoTipoProduto.RegistroNaoEncontrado
        End If
    End Function

    ''' <summary>
    ''' Dados is filled only when the row exists. On False the caller's structure is left as it was.
    ''' </summary>
    Public Function LocalizarTipoProduto(ByVal xID As Integer, ByRef Dados As stuTIPO_PRODUTO) As Boolean
        Dim cn As IDBConnection = Cria_Database(minhaSESSAO)

        Using dr As DataTable = cn.RetornaTabela("select * from produtos_tipos where id = " & xID.ToString)
            If dr.Rows.Count = 0 Then Return False

            LoadData(dr.Rows(0), Dados)
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Returns 0 both when AntiSQLIn flags the description and when no row matches, so callers
    ''' cannot tell these cases apart.
    ''' </summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        Dim cn As IDBConnection = Cria_Database(minhaSESSAO)

        If cn.AntiSQLIn(Descricao) Then Return 0

        Using dr As DataTable = cn.RetornaTabela("select id from produtos_tipos where descricao = '" & Descricao & "'")

            If dr.Rows.Count > 0 Then
                ' Only the first matching row is read.
                Return dr.Rows(0).Item("id")
            Else
                Return 0
            End If

        End Using
    End Function

    Private Sub LoadData(ByVal dr As DataRow, ByRef Data As stuTIPO_PRODUTO)
        Data.ID = dr.Item("id")
        Data.Descricao = dr.Item("descricao").ToString
    End Sub

    ''' <summary>
    ''' Order matters: trim first so that whitespace-only input counts as empty, then check
    ''' characters, then the session user, and truncate last. For example, "  Bebidas  " becomes
    ''' "Bebidas", and a 60-character description keeps its first 50. Passing every check reaches
    ''' the end with no Return, which yields the enum default, OK.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuTIPO_PRODUTO, ByVal xDB As IDBConnection) As ResultadoGravacaoTipoProduto
        Dim Resultado As New ResultadoGravacaoTipoProduto

        ' A description of Nothing or empty skips the trim and falls to the emptiness check below.
        If Not String.IsNullOrEmpty(Dados.Descricao) Then Dados.Descricao = Dados.Descricao.Trim

        If String.IsNullOrEmpty(Dados.Descricao) Then
            Resultado = ResultadoGravacaoTipoProduto.DescricaoVazia
            Return Resultado
        End If

        If xDB.AntiSQLIn(Dados.Descricao) Then
            Resultado = ResultadoGravacaoTipoProduto.DescricaoCaracteresInvalidos
            Return Resultado
        End If

        If minhaSESSAO.DadosUsuario.ID = 0 Then
            Resultado = ResultadoGravacaoTipoProduto.UsuarioNaoEncontrado
            Return Resultado
        End If

        'ajusta o tamanho dos campos para armazenar no banco
        If Dados.Descricao.Length > 50 Then Dados.Descricao = Dados.Descricao.Substring(0, 50)

    End Function

End Class
