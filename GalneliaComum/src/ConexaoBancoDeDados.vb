Imports System.IO

''' <summary>
''' Reads conexao_db.ini, the file beside each program that says where its database is, and
''' turns it into a connection string. The file holds "key=value" lines; [sections], blank lines
''' and lines starting with ";" are skipped:
'''   Tipo=PostgreSQL, Servidor=127.0.0.1, Porta=5432, Banco=clube, Usuario=clube, Senha=clube,
'''   CaminhoNBackup=(path of Firebird's nbackup.exe, optional)
''' </summary>
Public Class ConexaoBancoDeDados
    Private minhaSESSAO As Sessao

    Public Structure stuCONFIG_BANCO
        Dim TipoBancoDados As TiposBancoDeDados
        Dim Servidor As String
        Dim Porta As String
        Dim Banco As String
        Dim Usuario As String
        Dim Senha As String
        Dim CaminhoNBackup As String
    End Structure

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>Unknown keys are ignored; a missing Tipo means PostgreSQL.</summary>
    Public Function CarregaArquivo(ByVal Arquivo As String) As stuCONFIG_BANCO
        Dim config As New stuCONFIG_BANCO

        For Each linha As String In File.ReadAllLines(Arquivo)
            Dim pos As Integer = linha.IndexOf("="c)
            If linha.TrimStart.StartsWith(";") OrElse pos < 1 Then Continue For

            Dim valor As String = linha.Substring(pos + 1).Trim
            Select Case linha.Substring(0, pos).Trim.ToLower
                Case "tipo" : config.TipoBancoDados = CType([Enum].Parse(GetType(TiposBancoDeDados), valor, True), TiposBancoDeDados)
                Case "servidor" : config.Servidor = valor
                Case "porta" : config.Porta = valor
                Case "banco" : config.Banco = valor
                Case "usuario" : config.Usuario = valor
                Case "senha" : config.Senha = valor
                Case "caminhonbackup" : config.CaminhoNBackup = valor
            End Select
        Next

        Return config
    End Function

    ''' <summary>
    ''' The connection string in the form of the provider that Cria_Database uses for the kind.
    ''' The callers' second argument (always False) changes nothing in these strings.
    ''' </summary>
    Public Function RetornaStringConexao(ByVal Config As stuCONFIG_BANCO, Optional ByVal Opcao As Boolean = False) As String
        With Config
            Select Case .TipoBancoDados
                Case TiposBancoDeDados.PostgreSQL
                    Return "Host=" & .Servidor & If(String.IsNullOrEmpty(.Porta), "", ";Port=" & .Porta) &
                           ";Database=" & .Banco & ";Username=" & .Usuario & ";Password=" & .Senha
                Case TiposBancoDeDados.SqlServer, TiposBancoDeDados.SqlServer_2000, TiposBancoDeDados.SqlServer_2005
                    Return "Data Source=" & .Servidor & ";Initial Catalog=" & .Banco & ";User ID=" & .Usuario & ";Password=" & .Senha
                Case TiposBancoDeDados.Oracle, TiposBancoDeDados.Oracle_Version_8_i, TiposBancoDeDados.Oracle_Version_9_i, TiposBancoDeDados.VirtuousOracle
                    Return "Data Source=" & .Servidor & ";User ID=" & .Usuario & ";Password=" & .Senha
                Case TiposBancoDeDados.Access
                    Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & .Banco
                Case Else
                    Throw New NotSupportedException(.TipoBancoDados.ToString)
            End Select
        End With
    End Function
End Class
