Imports System.Security.Cryptography
Imports System.Text
Imports Galnelia.DBA

''' <summary>
''' The system's users (table usuarios), their password and their restrictions: the companies,
''' classifications and devices they may see (no row = all) and the menus barred to them.
''' </summary>
Public Class Usuarios
    Private minhaSESSAO As Sessao

    Friend Const LOG_LOGIN As Integer = 1
    Friend Const LOG_LOGOUT As Integer = 2

    Public Structure stuUSUARIOS
        Dim ID As Integer
        Dim Nome As String
        Dim Administrador As Boolean
        Dim BloquearEstadoPessoas As Boolean
    End Structure

    ''' <summary>The operations that ask for a user's password again (frmSENHA_USUARIO).</summary>
    Public Enum TipoSenha
        Pessoas = 0
        BaixaCarga = 1
        ConfigEspeciais = 2
    End Enum

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function LocalizarUsuario(ByVal ID As Integer, ByRef Dados As stuUSUARIOS) As Boolean
        Using dt As DataTable = Consulta("select id, nome, administrador, bloquear_estado_pessoas from usuarios where id = @id", ID)
            If dt.Rows.Count = 0 Then Return False

            With dt.Rows(0)
                Dados.ID = CInt(.Item("id"))
                Dados.Nome = .Item("nome").ToString
                Dados.Administrador = CBool(.Item("administrador"))
                Dados.BloquearEstadoPessoas = CBool(.Item("bloquear_estado_pessoas"))
            End With
        End Using
        Return True
    End Function

    Public Function RetornaNome(ByVal ID As Integer) As String
        Using dt As DataTable = Consulta("select nome from usuarios where id = @id", ID)
            If dt.Rows.Count = 0 Then Return ""
            Return dt.Rows(0)("nome").ToString
        End Using
    End Function

    ''' <summary>The ID of the user with that name (any case) and password, or 0.</summary>
    Public Function VerificaSenha(ByVal Nome As String, ByVal Senha As String) As Integer
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.PreparaSelectComando("select id from usuarios where upper(nome) = upper(@nome) and senha = @senha", 0)
        bd.Insere_Parametro("@nome", Nome, TiposCampos.Texto)
        bd.Insere_Parametro("@senha", CriptografaSenha(Senha), TiposCampos.Texto)
        Using dt As DataTable = bd.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)("id"))
        End Using
    End Function

    ''' <summary>How a password is stored in usuarios.senha: SHA-256 of its UTF-8 bytes, in hex.</summary>
    Public Shared Function CriptografaSenha(ByVal Senha As String) As String
        Using sha As SHA256 = SHA256.Create()
            Dim hash As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(If(Senha, "")))
            Return BitConverter.ToString(hash).Replace("-", "").ToLower
        End Using
    End Function

    Public Sub RegistraLogin(ByVal ID As Integer)
        RegistraLog(minhaSESSAO, ID, LOG_LOGIN, "Login " & minhaSESSAO.NomeSistema)
    End Sub

    ''' <summary>True when the menu (by its Name) is barred to the user.</summary>
    Public Function VerificaMenuRestrito(ByVal UsuarioID As Integer, ByVal Menu As String) As Boolean
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.PreparaSelectComando("select menu from usuarios_restricoes_menus where usuario_id = @usuario and menu = @menu", 1)
        bd.Insere_Parametro("@usuario", UsuarioID, TiposCampos.Inteiro)
        bd.Insere_Parametro("@menu", Menu, TiposCampos.Texto)
        Using dt As DataTable = bd.RetornaSelectComando()
            Return dt.Rows.Count > 0
        End Using
    End Function

    ''' <summary>"" when the user sees every company, else the ids he may see as "(1,4,7)".</summary>
    Public Function RetornaRestricoesEmpresas(ByVal UsuarioID As Integer) As String
        Return ListaIds("select empresa_id from usuarios_restricoes_empresas where usuario_id = @id order by 1", UsuarioID)
    End Function

    ''' <summary>"" when the user sees every classification, else "(1,4,7)".</summary>
    Public Function RetornaRestricoesClassif(ByVal UsuarioID As Integer) As String
        Return ListaIds("select classificacao_id from usuarios_restricoes_classif where usuario_id = @id order by 1", UsuarioID)
    End Function

    ''' <summary>"" when the user sees every device, else "(1,4,7)".</summary>
    Public Function RetornaRestricoesEquipamentos(ByVal UsuarioID As Integer) As String
        Return ListaIds("select equipamento_id from usuarios_restricoes_equipamentos where usuario_id = @id order by 1", UsuarioID)
    End Function

    Private Function ListaIds(ByVal SQL As String, ByVal UsuarioID As Integer) As String
        Using dt As DataTable = Consulta(SQL, UsuarioID)
            If dt.Rows.Count = 0 Then Return ""
            Return "(" & String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString)) & ")"
        End Using
    End Function

    Private Function Consulta(ByVal SQL As String, ByVal ID As Integer) As DataTable
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.PreparaSelectComando(SQL, 0)
        bd.Insere_Parametro("@id", ID, TiposCampos.Inteiro)
        Return bd.RetornaSelectComando()
    End Function
End Class
