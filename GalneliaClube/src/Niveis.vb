Option Explicit On
Imports System
Imports Galnelia.DBA
Imports Galnelia.Comum

''' <summary>
''' Creates, edits, deletes and looks up access levels in the niveis table, giving each public
''' method its own connection from Cria_Database. Inserts and updates take the same path: a
''' restriction check, Checa_Dados, a duplicate-description query, a write of every stuNIVEL column,
''' then a GeraLog entry. Deletion first refuses levels still referenced from pessoas or
''' pessoas_niveis, then removes niveis_itens rows before the niveis row. Lookups by ID or
''' description fill a stuNIVEL through LoadData, which maps NULL numeric columns to
''' Integer.MinValue so a later save writes them back as NULL. Database exceptions are rethrown
''' unchanged rather than turned into result codes.
''' </summary>
Public Class Niveis
    ''' <summary>
    ''' Session shared by every method: it supplies the connection factory, the user ID checked
    ''' before writes and stamped into audit columns, and the target for log entries.
    ''' </summary>
    Private minhaSESSAO As Comum.Sessao

    Sub New(ByRef SessaoAtual As Comum.Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>
    ''' One row of niveis. Insert and update write every field except ID and ControleReg; the audit
    ''' columns come from the session user and the current time instead.
    ''' </summary>
    Public Structure stuNIVEL
        Dim ID As Integer
        Dim Descricao As String
        Dim UsarRota As Boolean
        Dim ControleReg As Comum.ControleDeRegistro

        ''' <summary>
        ''' After loading, Integer.MinValue means the column was NULL; any value of 0 or less is
        ''' saved as NULL.
        ''' </summary>
        Dim TempoMaximo As Integer
        ''' <summary>
        ''' Negative values, including the Integer.MinValue that LoadData uses for NULL, are saved
        ''' as NULL; 0 is kept.
        ''' </summary>
        Dim FechamentoRota As Integer
        Dim RotaSemFuncao As Boolean
    End Structure
    ''' <summary>
    ''' OK is 0. Callers treat any other value as a refusal.
    ''' </summary>
    Public Enum ResultadoGravacaoNivelDeAcesso As Byte
        OK = 0
        DescricaoVazio
        DescricaoJaExistente
        DescricaoCaracsInvalidos
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum
    ''' <summary>
    ''' RegistrosEmPessoas and UsuarioNaoEncontrado are returned before any delete runs, while
    ''' RegistroNaoEncontrado comes after the niveis_itens delete has already run.
    ''' </summary>
    Public Enum ResultadoExclusaoNivelDeAcesso As Byte
        OK = 0
        RegistrosEmPessoas
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    ''' <summary>
    ''' The structure is passed ByVal, so the trimmed description reaches the database but the
    ''' caller keeps its own untrimmed value.
    ''' </summary>
    Public Function IncluirNivelDeAcesso(ByVal DadosNivel As stuNIVEL) As ResultadoGravacaoNivelDeAcesso
        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            Dim xReturn As ResultadoGravacaoNivelDeAcesso

            Dim cadastro_restrito As New Comum.RestricoesCadastros(minhaSESSAO)
            ' When VerificaRestricaoCadastro returns True, the method returns OK at once, with no
            ' validation, insert or log entry.
            If cadastro_restrito.VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Clube_Nivel_de_Acesso, Comum.RestricoesCadastros.TiposAcao.Incluir) Then
                Return ResultadoGravacaoNivelDeAcesso.OK
            End If

            xDB = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            ' Checa_Dados trims Descricao on this local copy before the duplicate check and
            ' the insert. " A " and "A" therefore count as the same description, and the
            ' trimmed text is what gets stored.
            xReturn = Checa_Dados(DadosNivel, xDB)
            ' Validation codes return before the duplicate query, so an empty description yields
            ' DescricaoVazio rather than DescricaoJaExistente.
            If xReturn <> ResultadoGravacaoNivelDeAcesso.OK Then Return xReturn

            ' Single quotes are doubled so the text stays inside the literal; for example O'Brien
            ' is sent as 'O''Brien'.
            If xDB.TemRegistros("SELECT ID FROM niveis WHERE descricao = '" & DadosNivel.Descricao.Replace("'", "''") & "'") Then
                xReturn = ResultadoGravacaoNivelDeAcesso.DescricaoJaExistente
            Else
                xDB.Inicia_Insert("niveis")

                xDB.Insere_Campo("descricao", DadosNivel.Descricao)

                xDB.Insere_Campo("usar_rota", DadosNivel.UsarRota, TiposCampos.Logico)
                ' TempoMaximo of 0 or less is stored as NULL. FechamentoRota keeps 0 and
                ' stores NULL only for negatives. Example: TempoMaximo 0 gives NULL, while
                ' FechamentoRota 0 gives 0.
                If DadosNivel.TempoMaximo > 0 Then
                    xDB.Insere_Campo("tempo_maximo", DadosNivel.TempoMaximo, TiposCampos.Inteiro)
                Else
                    xDB.Insere_Campo("tempo_maximo", DBNull.Value, TiposCampos.Inteiro)
                End If
                If DadosNivel.FechamentoRota >= 0 Then
                    xDB.Insere_Campo("fechamento_rota", DadosNivel.FechamentoRota, TiposCampos.Inteiro)
                Else
                    xDB.Insere_Campo("fechamento_rota", DBNull.Value, TiposCampos.Inteiro)
                End If
                xDB.Insere_Campo("rota_sem_funcao", DadosNivel.RotaSemFuncao, TiposCampos.Logico)
                ' Creation columns are written only on insert; AlterarNivelDeAcesso writes the
                ' alteracao pair instead, so a level keeps its creation data after edits.
                xDB.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
                xDB.Insere_Campo("criacao_data", Now, TiposCampos.Data)

                xDB.Atualiza()

                xReturn = ResultadoGravacaoNivelDeAcesso.OK

                ' The new ID is looked up by description. This returns the inserted row only
                ' because the check above keeps descriptions unique.
                Comum.modPUBLICO.GeraLog(minhaSESSAO, 25, "ID " & RetornaID(DadosNivel.Descricao))
            End If

            Return xReturn
        Catch ex As System.Exception
            ' Throw without an argument rethrows the same exception with its original stack trace.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same validation and column mapping as the insert, but the row must exist, NivelID is left
    ''' out of the duplicate check, and log entry 26 records NivelID directly.
    ''' </summary>
    Public Function AlterarNivelDeAcesso(ByVal NivelID As Integer, ByVal DadosNivel As stuNIVEL) As ResultadoGravacaoNivelDeAcesso
        Try
            Dim xDB As Galnelia.DBA.IDBConnection
            Dim xReturn As ResultadoGravacaoNivelDeAcesso

            Dim cadastro_restrito As New Comum.RestricoesCadastros(minhaSESSAO)
            If cadastro_restrito.VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Clube_Nivel_de_Acesso, Comum.RestricoesCadastros.TiposAcao.Alterar) Then
                Return ResultadoGravacaoNivelDeAcesso.OK
            End If

            xDB = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            ' Validation runs before the existence check, so an invalid description on a missing
            ' ID returns the validation code.
            xReturn = Checa_Dados(DadosNivel, xDB)
            If xReturn <> ResultadoGravacaoNivelDeAcesso.OK Then Return xReturn

            ' Existence is checked first, so a missing ID returns RegistroNaoEncontrado even
            ' when the description also clashes.
            If Not xDB.TemRegistros("SELECT ID FROM niveis WHERE ID = " & NivelID) Then xReturn = ResultadoGravacaoNivelDeAcesso.RegistroNaoEncontrado
            If xReturn = ResultadoGravacaoNivelDeAcesso.OK Then
                ' The row being edited is excluded, so saving a level under its own
                ' description is not reported as a duplicate.
                If xDB.TemRegistros("SELECT ID FROM niveis WHERE ID <> " & NivelID & " AND descricao = '" & DadosNivel.Descricao.Replace("'", "''") & "'") Then xReturn = ResultadoGravacaoNivelDeAcesso.DescricaoJaExistente
            End If

            If xReturn = ResultadoGravacaoNivelDeAcesso.OK Then
                xDB.Inicia_Update("niveis")

                xDB.Insere_Campo("descricao", DadosNivel.Descricao)

                xDB.Insere_Campo("usar_rota", DadosNivel.UsarRota, TiposCampos.Logico)
                If DadosNivel.TempoMaximo > 0 Then
                    xDB.Insere_Campo("tempo_maximo", DadosNivel.TempoMaximo, TiposCampos.Inteiro)
                Else
                    xDB.Insere_Campo("tempo_maximo", DBNull.Value, TiposCampos.Inteiro)
                End If
                If DadosNivel.FechamentoRota >= 0 Then
                    xDB.Insere_Campo("fechamento_rota", DadosNivel.FechamentoRota, TiposCampos.Inteiro)
                Else
                    xDB.Insere_Campo("fechamento_rota", DBNull.Value, TiposCampos.Inteiro)
                End If
                xDB.Insere_Campo("rota_sem_funcao", DadosNivel.RotaSemFuncao, TiposCampos.Logico)
                xDB.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
                xDB.Insere_Campo("alteracao_data", Now, TiposCampos.Data)

                ' Limits the update to the single row with this id, which the existence check
                ' above found.
                xDB.Insere_Where("id", NivelID, TiposCampos.Inteiro)

                xDB.Atualiza()

                Comum.modPUBLICO.GeraLog(minhaSESSAO, 26, "ID " & NivelID)

                xReturn = ResultadoGravacaoNivelDeAcesso.OK
            End If

            Return xReturn
        Catch ex As System.Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Here the user check runs after the restriction check and before any reference query, and
    ''' there is no Checa_Dados call because no description is involved.
    ''' </summary>
    Public Function ExcluirNivelDeAcesso(ByVal NivelID As Integer) As ResultadoExclusaoNivelDeAcesso
        Try
            Dim xTotReg As Integer
            Dim xDB As Galnelia.DBA.IDBConnection

            Dim cadastro_restrito As New Comum.RestricoesCadastros(minhaSESSAO)
            If cadastro_restrito.VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Clube_Nivel_de_Acesso, Comum.RestricoesCadastros.TiposAcao.Excluir) Then
                Return ResultadoExclusaoNivelDeAcesso.OK
            End If

            xDB = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' A session user ID of 0 stops the deletion before any query touches the tables.
            If minhaSESSAO.DadosUsuario.ID = 0 Then
                Return ResultadoExclusaoNivelDeAcesso.UsuarioNaoEncontrado
            End If

            ' Deletion is refused while any person references the level, either directly or
            ' through pessoas_niveis.
            If xDB.TemRegistros("select id from pessoas where nivel_id = " & NivelID) Then
                Return ResultadoExclusaoNivelDeAcesso.RegistrosEmPessoas
            End If

            If xDB.TemRegistros("select nivel_id from pessoas_niveis where nivel_id = " & NivelID.ToString()) Then
                Return ResultadoExclusaoNivelDeAcesso.RegistrosEmPessoas
            End If

            ' Items are removed before the level. xTotReg is then overwritten, so only the
            ' niveis delete count decides RegistroNaoEncontrado.
            xDB.Inicia_Delete("niveis_itens")
            xDB.Insere_Where("nivel_id", NivelID, TiposCampos.Inteiro)
            ' This first count is discarded, so a level with no items is still deleted normally.
            xTotReg = xDB.Atualiza

            xDB.Inicia_Delete("niveis")
            xDB.Insere_Where("id", NivelID, TiposCampos.Inteiro)
            xTotReg = xDB.Atualiza

            ' Example: NivelID 99 with no niveis row returns RegistroNaoEncontrado, and no log
            ' entry is written.
            If xTotReg = 0 Then
                Return ResultadoExclusaoNivelDeAcesso.RegistroNaoEncontrado
            End If

            Comum.modPUBLICO.GeraLog(minhaSESSAO, 27, "ID " & NivelID)

            Return ResultadoExclusaoNivelDeAcesso.OK
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Exact match on the description as given; unlike the save path, the text is not trimmed, so "
    ''' A " does not find a level stored as "A". DadosNivel is filled only on a match and otherwise
    ''' keeps what the caller passed.
    ''' </summary>
    Public Function LocalizarNivel(ByVal Descricao As String, ByRef DadosNivel As stuNIVEL) As Boolean
        Try
            Dim xDT As DataTable
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' A description rejected by AntiSQLIn is reported as not found, with no query run.
            If xDB.AntiSQLIn(Descricao) Then
                Return False
            End If

            ' If more than one row matched, LoadData would take only the first.
            xDT = xDB.RetornaTabela("SELECT * FROM niveis WHERE Descricao = '" & Descricao.Replace("'", "''") & "'")

            If xDT.Rows.Count <> 0 Then
                LoadData(xDT, DadosNivel)
                LocalizarNivel = True
                xDT.Dispose()
            Else
                LocalizarNivel = False
            End If
        Catch ex As System.Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the ID of the first matching row, or 0 when nothing matches or AntiSQLIn rejects the
    ''' text.
    ''' </summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        Try
            Dim xReturn As Integer = 0
            Dim xDT As DataTable
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' A rejected description returns 0, the same as no match.
            If xDB.AntiSQLIn(Descricao) Then
                Return 0
            End If

            xDT = xDB.RetornaTabela("SELECT ID FROM niveis WHERE Descricao = '" & Descricao.Replace("'", "''") & "'")

            If xDT.Rows.Count <> 0 Then
                ' Column 0 is ID, the only column selected.
                xReturn = CInt(xDT.Rows(0)(0))
            End If
            xDT.Dispose()
            Return xReturn
        Catch ex As System.Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns an empty string for an unknown NivelID; the Integer is concatenated into the query
    ''' without quoting.
    ''' </summary>
    Public Function RetornaDescricao(ByVal NivelID As Integer) As String
        Try
            Dim xReturn As String = ""
            Dim xDT As DataTable
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            xDT = xDB.RetornaTabela("SELECT Descricao FROM niveis WHERE id = " & NivelID)

            If xDT.Rows.Count <> 0 Then
                xReturn = CStr(xDT.Rows(0)(0))
            End If
            xDT.Dispose()
            Return xReturn
        Catch ex As System.Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same as the description overload but keyed by ID, with no AntiSQLIn check because the
    ''' argument is an Integer.
    ''' </summary>
    Public Function LocalizarNivel(ByVal NivelID As Integer, ByRef DadosNivel As stuNIVEL) As Boolean
        Try
            Dim xDT As DataTable
            Dim xDB As Galnelia.DBA.IDBConnection
            xDB = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            xDT = xDB.RetornaTabela("SELECT * FROM niveis WHERE ID = " & NivelID)
            If xDT.Rows.Count <> 0 Then
                LoadData(xDT, DadosNivel)
                LocalizarNivel = True
                xDT.Dispose()
            Else
                LocalizarNivel = False
            End If
        Catch ex As System.Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads only the first row of the table.
    ''' </summary>
    Private Sub LoadData(ByRef xDT As DataTable, ByRef Data As stuNIVEL)
        With xDT
            ' CInt, CStr and CBool throw on DBNull, so id, Descricao, usar_rota and
            ' rota_sem_funcao must be non-null in the row.
            Data.ID = CInt(.Rows(0)("id"))
            Data.Descricao = CStr(.Rows(0)("Descricao"))
            Data.UsarRota = CBool(.Rows(0)("usar_rota"))
            If .Rows(0)("tempo_maximo") IsNot DBNull.Value Then
                Data.TempoMaximo = CInt(.Rows(0)("tempo_maximo"))
            Else
                ' NULL becomes Integer.MinValue. The insert and update map that value back to
                ' NULL, so loading a level and saving it again keeps the column NULL.
                Data.TempoMaximo = Integer.MinValue
            End If
            If .Rows(0)("fechamento_rota") IsNot DBNull.Value Then
                Data.FechamentoRota = CInt(.Rows(0)("fechamento_rota"))
            Else
                Data.FechamentoRota = Integer.MinValue
            End If

            ' Audit fields that are NULL keep their default values in ControleReg.
            If IsDBNull(.Rows(0)("criacao_usu_id")) = False Then Data.ControleReg.CriacaoIDUsuario = CInt(.Rows(0)("criacao_usu_id"))
            If IsDBNull(.Rows(0)("criacao_data")) = False Then Data.ControleReg.CriacaoData = CDate(.Rows(0)("criacao_data"))
            If IsDBNull(.Rows(0)("alteracao_usu_id")) = False Then Data.ControleReg.AlteracaoIDUsuario = CInt(.Rows(0)("alteracao_usu_id"))
            If IsDBNull(.Rows(0)("alteracao_data")) = False Then Data.ControleReg.AlteracaoData = CDate(.Rows(0)("alteracao_data"))

            Data.RotaSemFuncao = CBool(.Rows(0)("rota_sem_funcao"))
        End With
    End Sub
    ''' <summary>
    ''' Checks run in this order: trim, empty, invalid characters, user. A Nothing or
    ''' whitespace-only description returns DescricaoVazio.
    ''' </summary>
    Private Function Checa_Dados(ByRef DadosNivel As stuNIVEL, ByRef xDB As Galnelia.DBA.IDBConnection) As ResultadoGravacaoNivelDeAcesso
        Dim xReturn As ResultadoGravacaoNivelDeAcesso = ResultadoGravacaoNivelDeAcesso.OK

        ' Trim is skipped for Nothing, where calling it would throw.
        If String.IsNullOrEmpty(DadosNivel.Descricao) = False Then DadosNivel.Descricao = DadosNivel.Descricao.Trim

        If String.IsNullOrEmpty(DadosNivel.Descricao) = True Then
            Return ResultadoGravacaoNivelDeAcesso.DescricaoVazio
        End If

        ' A True result from AntiSQLIn means rejection; the same check in LocalizarNivel and
        ' RetornaID means such a description cannot be searched for either.
        If xDB.AntiSQLIn(DadosNivel.Descricao) Then
            Return ResultadoGravacaoNivelDeAcesso.DescricaoCaracsInvalidos
        End If

        ' The user check comes last, so description errors are reported even when the session has
        ' no user.
        If minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoNivelDeAcesso.UsuarioNaoEncontrado
        End If

        Return xReturn
    End Function
End Class
