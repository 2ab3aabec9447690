Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports Galnelia.DBA

''' <summary>
''' Functions shared by every part: the database of a session, error and audit logs, times kept
''' as seconds or "HH:mm" text, and text helpers for device displays and receipts.
''' </summary>
Public Module modPUBLICO
    ''' <summary>Port of the online access server (ComunicacaoOnline's WCF host).</summary>
    Private Const PORTA_SERVIDOR_ONLINE As String = "8090"

    ''' <summary>People a SQL Server Compact base may hold.</summary>
    Private Const LIMITE_PESSOAS_SQLCE As Integer = 2000

    ''' <summary>Customer-specific behaviour, set by Sessao.IniciaEspeciais.</summary>
    Public ESPECIAL_CYLANEX As Boolean
    Public ESPECIAL_RALVIRO As Boolean
    Public ESPECIAL_OBVALIA_ATLAS As Boolean

    ''' <summary>pessoas.estado values.</summary>
    Public Enum enumSTATUS
        ''' <summary>Switched off: never listed.</summary>
        Excluido = 3
    End Enum

    ''' <summary>A connection to the session's database, of the class for its kind.</summary>
    Public Function Cria_Database(ByVal SessaoAtual As Sessao) As IDBConnection
        Select Case SessaoAtual.TipoBancoDeDados
            Case TiposBancoDeDados.PostgreSQL
                Return New clsPOSTGRESQL(SessaoAtual.ConexaoBancoDeDados)
            Case TiposBancoDeDados.SqlServer, TiposBancoDeDados.SqlServer_2000, TiposBancoDeDados.SqlServer_2005
                Return New clsSQLSERVER(SessaoAtual.ConexaoBancoDeDados)
            Case TiposBancoDeDados.Oracle, TiposBancoDeDados.Oracle_Version_8_i, TiposBancoDeDados.Oracle_Version_9_i
                Return New clsMS_ORACLE(SessaoAtual.ConexaoBancoDeDados)
            Case TiposBancoDeDados.VirtuousOracle
                Return New clsORACLE(SessaoAtual.ConexaoBancoDeDados)
            Case TiposBancoDeDados.Access
                Return New clsACCESS(SessaoAtual.ConexaoBancoDeDados)
            Case Else
                Throw New NotSupportedException(SessaoAtual.TipoBancoDeDados.ToString)
        End Select
    End Function

#Region "Logs"

    ''' <summary>
    ''' Appends the error to Log-Erros.txt in the program's folder. A locked file is retried up to
    ''' 10 times, 500 ms apart; after that the entry is dropped.
    ''' </summary>
    Public Sub GravaErro(ByVal SessaoAtual As Sessao, ByVal Erro As Exception)
        Dim log As New StringBuilder
        log.AppendLine(StrDup(30, "-"))
        log.AppendLine(Now.ToString)
        log.AppendLine(SessaoAtual.NomeSistema)
        log.AppendLine(Erro.ToString)

        For i = 1 To 10
            Try
                File.AppendAllText(SessaoAtual.CaminhoApp & "Log-Erros.txt", log.ToString)
                Exit For
            Catch ex As IOException
                Threading.Thread.Sleep(500)
            End Try
        Next i
    End Sub

    ''' <summary>Writes an audit entry (table logs) for the session's user.</summary>
    Public Sub GeraLog(ByVal SessaoAtual As Sessao, ByVal Codigo As Integer, ByVal Descricao As String)
        RegistraLog(SessaoAtual, SessaoAtual.DadosUsuario.ID, Codigo, Descricao)
    End Sub

    Friend Sub RegistraLog(ByVal SessaoAtual As Sessao, ByVal UsuarioID As Integer, ByVal Codigo As Integer, ByVal Descricao As String)
        Inclui(SessaoAtual, "logs", "data", Now, "usuario_id", IDOuNulo(UsuarioID), "codigo", Codigo, "descricao", If(Descricao, CObj(DBNull.Value)))
    End Sub

#End Region

#Region "Horas"

    ''' <summary>Seconds as "HH:mm:ss"; hours go past 24 for totals (90000 gives "25:00:00").</summary>
    Public Function HoraSegundos(ByVal Segundos As Integer) As String
        Return (Segundos \ 3600).ToString("00") & ":" & ((Segundos Mod 3600) \ 60).ToString("00") & ":" & (Segundos Mod 60).ToString("00")
    End Function

    ''' <summary>"HH:mm" or "HH:mm:ss" (a fraction of a second is dropped) as seconds; "" gives 0.</summary>
    Public Function Segundos(ByVal Hora As String) As Integer
        Dim partes As String() = Hora.Split(":"c)
        Dim total As Integer
        For i = 0 To Math.Min(partes.Length, 3) - 1
            total += CInt(Math.Floor(Val(partes(i)))) * {3600, 60, 1}(i)
        Next
        Return total
    End Function

    ''' <summary>"HH:mm" (or "HH:mm:ss") as minutes since midnight.</summary>
    Public Function Minutos(ByVal Hora As String) As Integer
        Return Segundos(Hora) \ 60
    End Function

    ''' <summary>The horarios_itens column that flags the weekday of Data.</summary>
    Public Function Horario_semana(ByVal Data As Date, ByVal SessaoAtual As Sessao) As String
        Return {"domingo", "segunda", "terca", "quarta", "quinta", "sexta", "sabado"}(Data.DayOfWeek)
    End Function

    Public Function RetornaMesExtenso(ByVal SessaoAtual As Sessao, ByVal Mes As Integer) As String
        Return SessaoAtual.TraduzPalavra({"Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"}(Mes - 1))
    End Function

    ''' <summary>A date that fits SQL's smalldatetime (1900-01-01 to 2079-06-06).</summary>
    Public Function TestaPeriodoSmallDate(ByVal Valor As Object) As Boolean
        If Not IsDate(Valor) Then Return False
        Dim data As Date = CDate(Valor)
        Return data >= #1/1/1900# AndAlso data <= #6/6/2079#
    End Function

    Public Function RetornaIdade(ByVal Nascimento As Date) As Integer
        Dim idade As Integer = Today.Year - Nascimento.Year
        If Today < Nascimento.AddYears(idade) Then idade -= 1
        Return idade
    End Function

#End Region

#Region "Textos"

    ''' <summary>A number with two decimals and the local decimal separator; text typed with "." or "," is read first.</summary>
    Public Function AcertaSeparador(ByVal Valor As Object) As String
        Dim numero As Double
        If TypeOf Valor Is String Then
            Dim separador As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Double.TryParse(CStr(Valor).Replace(".", separador).Replace(",", separador), NumberStyles.Number, CultureInfo.CurrentCulture, numero)
        Else
            numero = CDbl(Valor)
        End If
        Return numero.ToString("0.00")
    End Function

    ''' <summary>"000123" gives "123"; all zeros give "0".</summary>
    Public Function TiraZerosEsquerda(ByVal Texto As String) As String
        If String.IsNullOrEmpty(Texto) Then Return ""
        Dim resultado As String = Texto.TrimStart("0"c)
        Return If(resultado = "", "0", resultado)
    End Function

    ''' <summary>The text without accents or cedilla, for devices and printers that lack them.</summary>
    Public Function Tira_Acentos(ByVal Texto As String) As String
        Const com As String = "áàâãäéèêëíìîïóòôõöúùûüçñÁÀÂÃÄÉÈÊËÍÌÎÏÓÒÔÕÖÚÙÛÜÇÑ"
        Const sem As String = "aaaaaeeeeiiiiooooouuuucnAAAAAEEEEIIIIOOOOOUUUUCN"
        If Texto Is Nothing Then Return ""
        Dim resultado As New StringBuilder(Texto)
        For i = 0 To resultado.Length - 1
            Dim pos As Integer = com.IndexOf(resultado(i))
            If pos >= 0 Then resultado(i) = sem(pos)
        Next
        Return resultado.ToString
    End Function

    ''' <summary>The text centred in exactly Tamanho characters (cut when longer), for a device display line.</summary>
    Public Function CentralizaTexto(ByVal Texto As String, Optional ByVal Tamanho As Integer = 16) As String
        If Texto Is Nothing Then Texto = ""
        If Texto.Length >= Tamanho Then Return Texto.Substring(0, Tamanho)
        Return Texto.PadLeft(Texto.Length + (Tamanho - Texto.Length) \ 2).PadRight(Tamanho)
    End Function

    ''' <summary>Breaks the text into lines of at most Tamanho characters, between words where it can.</summary>
    Public Function QuebraLinhas(ByVal Texto As String, ByVal Tamanho As Integer) As String
        Dim linhas As New List(Of String)
        For Each paragrafo As String In If(Texto, "").Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
            Dim linha As String = ""
            For Each palavra As String In paragrafo.Split(" "c)
                Do While palavra.Length > Tamanho
                    If linha <> "" Then linhas.Add(linha) : linha = ""
                    linhas.Add(palavra.Substring(0, Tamanho))
                    palavra = palavra.Substring(Tamanho)
                Loop
                If linha = "" Then
                    linha = palavra
                ElseIf linha.Length + 1 + palavra.Length <= Tamanho Then
                    linha &= " " & palavra
                Else
                    linhas.Add(linha)
                    linha = palavra
                End If
            Next
            linhas.Add(linha)
        Next
        Return String.Join(vbCrLf, linhas)
    End Function

    ''' <summary>The Description of the enum value, or its name.</summary>
    Public Function RetornaDescricaoValorEnum(ByVal Valor As [Enum]) As String
        Dim campo = Valor.GetType().GetField(Valor.ToString)
        Dim descricao = If(campo Is Nothing, Nothing, CType(Attribute.GetCustomAttribute(campo, GetType(DescriptionAttribute)), DescriptionAttribute))
        Return If(descricao Is Nothing, Valor.ToString, descricao.Description)
    End Function

    ''' <summary>The local currency: ISO code, name and symbol ("BRL", "Real brasileiro", "R$").</summary>
    Public Function RetornaMoedaLocal() As String()
        Dim regiao As RegionInfo = RegionInfo.CurrentRegion
        Return {regiao.ISOCurrencySymbol, regiao.CurrencyNativeName, CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol}
    End Function

#End Region

#Region "Telas e imagens"

    ''' <summary>Hides the column from grids and reports bound to the table; its values stay readable.</summary>
    Public Sub OcultaColuna(ByVal Tabela As DataTable, ByVal Coluna As String)
        If Tabela.Columns.Contains(Coluna) Then Tabela.Columns(Coluna).ColumnMapping = MappingType.Hidden
    End Sub

    ''' <summary>Switches every control of the window off, or back on at the next call.</summary>
    Public Sub EnableDisableTodos(ByVal Tela As Control)
        For Each controle As Control In Tela.Controls
            controle.Enabled = Not controle.Enabled
        Next
    End Sub

    ''' <summary>Opens an image file without keeping it locked.</summary>
    Public Function AbrirImagem(ByVal Arquivo As String) As Image
        Return Image.FromStream(New MemoryStream(File.ReadAllBytes(Arquivo)))
    End Function

    ''' <summary>The system's logo for a language other than Portuguese: a blank placeholder (the art is not available).</summary>
    Public Function BuscarCuboSistemaTraduzido(ByVal SessaoAtual As Sessao) As Image
        Return New Bitmap(48, 48)
    End Function

#End Region

#Region "Rede"

    ''' <summary>
    ''' Address of the online access server: IPServidorOnline when IPServidor_Manualmente is
    ''' "True", else this machine.
    ''' </summary>
    Public Sub RetornaIPePortaServidorOnline(ByRef IP As String, ByRef Porta As String, ByVal SessaoAtual As Sessao)
        IP = SessaoAtual.LerConfig("IPServidorOnline")
        If SessaoAtual.LerConfig("IPServidor_Manualmente") <> "True" OrElse IP = "" Then IP = RetornaIPLocal()
        Porta = PORTA_SERVIDOR_ONLINE
    End Sub

    ''' <summary>This machine's first IPv4 address, or 127.0.0.1.</summary>
    Public Function RetornaIPLocal() As String
        Try
            For Each endereco As IPAddress In Dns.GetHostAddresses(Dns.GetHostName())
                If endereco.AddressFamily = AddressFamily.InterNetwork AndAlso Not IPAddress.IsLoopback(endereco) Then Return endereco.ToString
            Next
        Catch ex As SocketException
        End Try
        Return "127.0.0.1"
    End Function

    ''' <summary>True when the online access server answers on its address.</summary>
    Public Function ServicoRodando(ByVal SessaoAtual As Sessao) As Boolean
        Dim ip As String = "", porta As String = ""
        RetornaIPePortaServidorOnline(ip, porta, SessaoAtual)
        Using cliente As New TcpClient
            Try
                Return cliente.ConnectAsync(ip, CInt(porta)).Wait(1000) AndAlso cliente.Connected
            Catch ex As AggregateException
                Return False
            End Try
        End Using
    End Function

#End Region

#Region "Cadastros"

    ''' <summary>
    ''' The person's level that holds the device: the main level (pessoas.nivel_id) first, then the
    ''' extra ones (pessoas_niveis). When none holds it, the main level; 0 when the person has none.
    ''' </summary>
    Public Function RetornaNivelIDPorPessoaEquipamento(ByVal PessoaID As Integer, ByVal EquipamentoID As Integer, ByVal SessaoAtual As Sessao) As Integer
        Return CInt(If(Valor(SessaoAtual, "select n.nivel_id from (" &
                             "select nivel_id, 1 as principal from pessoas where id = @p0 and nivel_id is not null " &
                             "union select nivel_id, 0 from pessoas_niveis where pessoa_id = @p0) n " &
                             "order by (select count(*) from niveis_itens i where i.nivel_id = n.nivel_id and i.equipamento_id = @p1) desc, n.principal desc",
                             PessoaID, EquipamentoID), 0))
    End Function

    ''' <summary>True on a SQL Server Compact base when its people plus Adicionais pass the base's limit.</summary>
    Public Function UltrapassaLimitePessoasSQLCE(ByVal SessaoAtual As Sessao, ByVal Adicionais As Integer) As Boolean
        If SessaoAtual.TipoBancoDeDados <> TiposBancoDeDados.SQLServerCompact Then Return False
        Using dt As DataTable = Cria_Database(SessaoAtual).RetornaTabela("select count(*) from pessoas")
            Return CInt(dt.Rows(0)(0)) + Adicionais > LIMITE_PESSOAS_SQLCE
        End Using
    End Function

#End Region
End Module
