Imports System.Security.Cryptography
Imports System.Text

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
        Using dt As DataTable = Consulta(minhaSESSAO, "select id, nome, administrador, bloquear_estado_pessoas from usuarios where id = @p0", ID)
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
        Return DescricaoPorID(minhaSESSAO, "usuarios", ID, "nome")
    End Function

    ''' <summary>The ID of the user with that name (any case) and password, or 0.</summary>
    Public Function VerificaSenha(ByVal Nome As String, ByVal Senha As String) As Integer
        Return CInt(If(Valor(minhaSESSAO, "select id from usuarios where upper(nome) = upper(@p0) and senha = @p1", If(Nome, ""), CriptografaSenha(Senha)), 0))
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
        Return Valor(minhaSESSAO, "select menu from usuarios_restricoes_menus where usuario_id = @p0 and menu = @p1", UsuarioID, If(Menu, "")) IsNot Nothing
    End Function

    ''' <summary>"" when the user sees every company, else the ids he may see as "(1,4,7)".</summary>
    Public Function RetornaRestricoesEmpresas(ByVal UsuarioID As Integer) As String
        Return ListaIds(minhaSESSAO, "select empresa_id from usuarios_restricoes_empresas where usuario_id = @p0 order by 1", UsuarioID)
    End Function

    ''' <summary>"" when the user sees every classification, else "(1,4,7)".</summary>
    Public Function RetornaRestricoesClassif(ByVal UsuarioID As Integer) As String
        Return ListaIds(minhaSESSAO, "select classificacao_id from usuarios_restricoes_classif where usuario_id = @p0 order by 1", UsuarioID)
    End Function

    ''' <summary>"" when the user sees every device, else "(1,4,7)".</summary>
    Public Function RetornaRestricoesEquipamentos(ByVal UsuarioID As Integer) As String
        Return ListaIds(minhaSESSAO, "select equipamento_id from usuarios_restricoes_equipamentos where usuario_id = @p0 order by 1", UsuarioID)
    End Function
End Class
