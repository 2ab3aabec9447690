Imports Galnelia.Comum

''' <summary>
''' The rows one test writes, deleted again (newest first) on Dispose, once the online server that ServidorOnline
''' started is stopped. Values are given as .NET values and written as SQL literals; settings saved through Config
''' are removed too.
''' The test runs in the program's culture (pt-BR: dd/MM dates, decimal comma), restored on Dispose.
''' </summary>
Public Class Cenario
    Implements IDisposable

    Public Shared ReadOnly Dia As Date = #3/10/2021#

    Public ReadOnly Sessao As Sessao = NovaSessao()
    Public ReadOnly Nome As New Dictionary(Of Integer, String)
    Private ReadOnly limpeza As New Stack(Of String)
    Private ReadOnly cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    ''' <summary>The online server ServidorOnline started.</summary>
    Private servidor As Galnelia.Clube.ComunicacaoOnline

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-BR")
    End Sub

    Public Shared Function L(ByVal v As Object) As String
        If v Is Nothing Then Return "null"
        If TypeOf v Is String Then Return "'" & CStr(v).Replace("'", "''") & "'"
        If TypeOf v Is Date Then Return "'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
        If TypeOf v Is Boolean Then Return If(CBool(v), "true", "false")
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Inserts a row and returns its id.</summary>
    Public Function Novo(ByVal Tabela As String, ByVal Campos As String, ByVal ParamArray Valores() As Object) As Integer
        Dim id As Integer = CInt(Valor("insert into " & Tabela & " (" & Campos & ") values (" & String.Join(", ", Valores.Select(AddressOf L)) & ") returning id"))
        limpeza.Push("delete from " & Tabela & " where id = " & id)
        Return id
    End Function

    ''' <summary>Inserts a row of a table without id (a link).</summary>
    Public Sub Liga(ByVal Tabela As String, ByVal Campos As String, ByVal ParamArray Valores() As Object)
        Dim lista As String = String.Join(", ", Valores.Select(AddressOf L))
        Executa("insert into " & Tabela & " (" & Campos & ") values (" & lista & ")")
        limpeza.Push("delete from " & Tabela & " where (" & Campos & ") = (" & lista & ")")
    End Sub

    ''' <summary>Inserts a row with the given columns plus the column, value pairs of Extras (which win over the given ones).</summary>
    Private Function NovoCom(ByVal Tabela As String, ByVal Campos As String, ByVal Valores() As Object, ByVal Extras() As Object) As Integer
        Dim linha As New Dictionary(Of String, Object)
        Dim nomes = Campos.Split(","c).Select(Function(n) n.Trim).ToArray
        For i = 0 To nomes.Length - 1 : linha(nomes(i)) = Valores(i) : Next
        For i = 0 To Extras.Length - 1 Step 2 : linha(CStr(Extras(i))) = Extras(i + 1) : Next
        Return Novo(Tabela, String.Join(", ", linha.Keys), linha.Values.ToArray)
    End Function

    ''' <summary>A person with a unique name (in Nome), level 1 and the other defaults; Extras: column, value pairs.</summary>
    Public Function Pessoa(ByVal ParamArray Extras() As Object) As Integer
        Dim n As String = Unico("Pessoa")
        Dim id As Integer = NovoCom("pessoas", "nome, nivel_id", {n, 1}, Extras)
        limpeza.Push("delete from numeros_historico where pessoa_id = " & id)
        Nome(id) = n
        Return id
    End Function

    Public Function Classificacao() As Integer
        Return Novo("classificacoes", "descricao", Unico("Classe"))
    End Function

    ''' <summary>
    ''' A device with a unique code; Extras: column, value pairs. The accesses and events the program writes for it,
    ''' and the templates sent to it, go too.
    ''' </summary>
    Public Function Equipamento(ByVal ParamArray Extras() As Object) As Integer
        Dim id As Integer = NovoCom("equipamentos", "codigo, descricao", {Unico("E"), Unico("Equipamento")}, Extras)
        AoFim("delete from eventos_registros where equipamento_id = " & id)
        AoFim("delete from eventos_acessos where equipamento_id = " & id)
        AoFim("delete from pessoas_digitais_envios where equipamento_id = " & id)
        Return id
    End Function

    ''' <summary>A confirmed access (entry unless told) at Hora ("HH:mm") of Data.</summary>
    Public Function Acesso(ByVal PessoaID As Integer, ByVal EquipamentoID As Integer, ByVal Data As Date, ByVal Hora As String,
                           Optional ByVal Negado As Boolean = False, Optional ByVal Confirmado As Boolean = True, Optional ByVal Tipo As Integer = 1) As Integer
        Return Novo("eventos_acessos", "pessoa_id, equipamento_id, data, hora, negado, confirmado, tipo_acesso, descricao",
                    PessoaID, EquipamentoID, Data, Segundos(Hora), Negado, Confirmado, Tipo, If(Negado, "Negado", "Liberado"))
    End Function

    ''' <summary>A receivable; Extras: column, value pairs.</summary>
    Public Function Conta(ByVal PessoaID As Integer, ByVal Vencimento As Date, ByVal ValorConta As Double, ByVal ParamArray Extras() As Object) As Integer
        Return NovoCom("contas_receber", "pessoa_id, vencimento, valor", {PessoaID, Vencimento, ValorConta}, Extras)
    End Function

    ''' <summary>A payment in cash into account 1; Extras: column, value pairs.</summary>
    Public Function Pagamento(ByVal ContaID As Integer, ByVal Data As Date, ByVal ValorPago As Double, ByVal ParamArray Extras() As Object) As Integer
        Return NovoCom("contas_receber_pagtos", "conta_receber_id, pagto_data, pagto_valor, pagto_tipo, conta_corrente_id", {ContaID, Data, ValorPago, 0, 1}, Extras)
    End Function

    ''' <summary>Runs the SQL on Dispose (for rows the code under test writes).</summary>
    Public Sub AoFim(ByVal SQL As String)
        limpeza.Push(SQL)
    End Sub

    ''' <summary>
    ''' The screens run on this scenario's session, not in the club's mode: Abre_Form shows them on their own, without
    ''' the main window.
    ''' </summary>
    Public Sub Telas()
        Galnelia.ClubeWinforms.modPRINCIPAL.DLLSessao = Sessao
        Sessao.TipoSistema = TiposSistema.CONSUMO
    End Sub

    ''' <summary>
    ''' Starts the online access server (Iniciar(0)) on an address of its own (EnderecoOnline); returns the address.
    ''' Stopped on Dispose.
    ''' </summary>
    Public Function ServidorOnline() As String
        Dim ip As String = EnderecoOnline()
        servidor = New Galnelia.Clube.ComunicacaoOnline(NovaSessao())
        Assert.True(servidor.Iniciar(0))
        Return ip
    End Function

    ''' <summary>
    ''' Points the online server at an address of its own in the loopback range, so that its fixed port is free
    ''' whatever other test runs on this machine do; returns the address. The address saved before is put back on Dispose.
    ''' </summary>
    Public Function EnderecoOnline() As String
        Dim sorteio As New Random
        Dim ip As String = "127." & sorteio.Next(1, 255) & "." & sorteio.Next(1, 255) & "." & sorteio.Next(1, 255)
        limpeza.Push("update configs set valor = " & L(Sessao.LerConfig("IPServidorOnline")) & " where nome = 'IPServidorOnline'")
        Sessao.SalvarConfig("IPServidorOnline", ip)
        Return ip
    End Function

    Public Sub Config(ByVal NomeConfig As String, ByVal ValorConfig As String)
        limpeza.Push("delete from configs where nome = " & L(NomeConfig))
        Sessao.SalvarConfig(NomeConfig, ValorConfig)
    End Sub

    ''' <summary>A session of a new user who sees only the given classifications, companies and devices (Nothing: all).</summary>
    Public Function SessaoRestrita(ByVal Classificacoes() As Integer, ByVal Empresas() As Integer, ByVal Equipamentos() As Integer) As Sessao
        Dim id As Integer = Novo("usuarios", "nome", Unico("Usuario"))
        For Each c In If(Classificacoes, {}) : Liga("usuarios_restricoes_classif", "usuario_id, classificacao_id", id, c) : Next
        For Each e In If(Empresas, {}) : Liga("usuarios_restricoes_empresas", "usuario_id, empresa_id", id, e) : Next
        For Each e In If(Equipamentos, {}) : Liga("usuarios_restricoes_equipamentos", "usuario_id, equipamento_id", id, e) : Next
        Dim s As Sessao = NovaSessao()
        Dim u As New Usuarios.stuUSUARIOS
        Call New Usuarios(s).LocalizarUsuario(id, u)
        s.DadosUsuario = u
        Return s
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If servidor IsNot Nothing Then servidor.Finalizar(0)
        While limpeza.Count > 0
            Executa(limpeza.Pop())
        End While
        Threading.Thread.CurrentThread.CurrentCulture = cultura
    End Sub

    ''' <summary>The values of one column, as text, in row order.</summary>
    Public Shared Function Coluna(ByVal dt As DataTable, ByVal Nome As String) As String()
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(Nome), Globalization.CultureInfo.InvariantCulture)).ToArray
    End Function
End Class
