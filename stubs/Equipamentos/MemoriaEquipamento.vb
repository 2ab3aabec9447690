' Stand-in memory shared by the device stand-ins: what each device (by equipment id) was sent and
' what its own input holds, kept while the process runs. A device's input is what a call puts in
' (InsereRegistro) or the lines of the file equipamentos\<id>\registros.txt beside the program.
Public Class MemoriaEquipamento
    Private Shared ReadOnly Memorias As New Dictionary(Of Integer, MemoriaEquipamento)

    Public DataHora As Date = Date.MinValue
    Public Configuracao As String = ""
    ''' <summary>People sent to the device: matricula → the line sent.</summary>
    Public ReadOnly Pessoas As New Dictionary(Of String, String)
    ''' <summary>Fingerprint templates held: template code → template.</summary>
    Public ReadOnly Digitais As New Dictionary(Of String, String)
    ''' <summary>Records the device holds until they are collected.</summary>
    Public ReadOnly Registros As New List(Of stuDADOSOFFLINE)
    ''' <summary>Everything else it was sent (messages, commands, replies), one line each.</summary>
    Public ReadOnly Enviados As New List(Of String)

    Public Shared Function DoEquipamento(ByVal EquipamentoID As Integer) As MemoriaEquipamento
        SyncLock Memorias
            If Not Memorias.ContainsKey(EquipamentoID) Then Memorias(EquipamentoID) = New MemoriaEquipamento
            Return Memorias(EquipamentoID)
        End SyncLock
    End Function

    ''' <summary>Puts a record into the device, as a person passing by would.</summary>
    Public Sub InsereRegistro(ByVal Registro As stuDADOSOFFLINE)
        SyncLock Registros
            Registros.Add(Registro)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes the records it holds, with the lines of its input file (matricula;dd/MM/yyyy;HH:mm:ss;entrada|saida),
    ''' which is then removed; the device is left empty.
    ''' </summary>
    Public Function ColetaRegistros(ByVal SessaoAtual As Sessao, ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As List(Of stuDADOSOFFLINE)
        Dim arquivo As String = IO.Path.Combine(SessaoAtual.CaminhoApp, "equipamentos", Equipamento.ID.ToString, "registros.txt")
        If IO.File.Exists(arquivo) Then
            For Each linha In IO.File.ReadAllLines(arquivo)
                Dim campos = linha.Split(";"c)
                If campos.Length < 3 Then Continue For
                Dim registro As New stuDADOSOFFLINE With {
                    .EquipamentoID = Equipamento.ID, .EquipamentoCodigo = Equipamento.Codigo, .Matricula = campos(0).Trim,
                    .Data = Date.ParseExact(campos(1).Trim, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture),
                    .Hora = campos(2).Trim,
                    .TipoRegistro = If(campos.Length > 3 AndAlso campos(3).Trim.ToLower = "saida", TiposRegistroAcesso.Saida, TiposRegistroAcesso.Entrada)}
                InsereRegistro(registro)
            Next
            IO.File.Delete(arquivo)
        End If
        SyncLock Registros
            Dim lista As New List(Of stuDADOSOFFLINE)(Registros)
            Registros.Clear()
            Return lista
        End SyncLock
    End Function

    ''' <summary>
    ''' Sends the people list as a device reads it from the database: every person with an n_identificador
    ''' (only those without fingerprints, not blocked, or masters, as asked), kept as matricula → "nome;horario_id".
    ''' What the device held before is replaced. Returns how many it now holds.
    ''' </summary>
    Public Function EnviaPessoas(ByVal SessaoAtual As Sessao, ByVal SomenteSemDigital As Boolean, ByVal IgnorarBloqueados As Boolean,
                                 Optional ByVal SomenteMasters As Boolean = False) As Integer
        Dim con As New Consultas(SessaoAtual)
        Dim sql As String = "select n_identificador, nome, horario_id from pessoas where n_identificador is not null"
        If SomenteSemDigital Then sql &= " and sem_digital = " & con.BooleanSQL(True)
        If IgnorarBloqueados Then sql &= " and estado <> 1"
        If SomenteMasters Then sql &= " and master = " & con.BooleanSQL(True)
        Using dt As DataTable = con.RetornaTabela(sql, 0, False)
            SyncLock Pessoas
                Pessoas.Clear()
                For Each linha As DataRow In dt.Rows
                    Pessoas(linha("n_identificador").ToString) = linha("nome").ToString & ";" & linha("horario_id").ToString
                Next
                Return Pessoas.Count
            End SyncLock
        End Using
    End Function

    ''' <summary>
    ''' Keeps the fingerprints of the list, each template read from pessoas_digitais by its code, as
    ''' template_codigo → "n_identificador;dedo;master;panico;tipo_biometria;template in Base64". Returns how many.
    ''' </summary>
    Public Function GuardaDigitais(ByVal SessaoAtual As Sessao, ByVal Lista As DataTableListaDigitais) As Integer
        Dim con As New Consultas(SessaoAtual)
        For Each linha As DataRow In Lista.Rows
            con.PreparaSelectComando("select template from pessoas_digitais where template_codigo = @codigo", 1)
            con.Insere_Parametro("codigo", linha("template_codigo").ToString, TiposCampos.Texto)
            Dim template As String = ""
            Using dt As DataTable = con.RetornaSelectComando()
                If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)(0)) Then template = Convert.ToBase64String(DirectCast(dt.Rows(0)(0), Byte()))
            End Using
            SyncLock Digitais
                Digitais(linha("template_codigo").ToString) = String.Join(";", linha("n_identificador"), linha("dedo"), linha("master"), linha("panico"), linha("tipo_biometria"), template)
            End SyncLock
        Next
        Return Lista.Rows.Count
    End Function

    ''' <summary>Adds the fingerprints held to the list (codes only, as a device lists them).</summary>
    Public Function ListaDigitais(ByVal Lista As DataTableListaDigitais) As DataTableListaDigitais
        If Lista Is Nothing Then Lista = New DataTableListaDigitais
        SyncLock Digitais
            For Each d In Digitais
                Dim c = d.Value.Split(";"c)
                Lista.IncluirLinha(c(0), c(1), CBool(c(2)), CBool(c(3)), d.Key, CInt(c(4)))
            Next
        End SyncLock
        Return Lista
    End Function

    ''' <summary>
    ''' Hands over the templates of the list that the device holds: each one not yet in pessoas_digitais is
    ''' written there for the person with that n_identificador. Returns how many were written.
    ''' </summary>
    Public Function ImportaDigitais(ByVal SessaoAtual As Sessao, ByVal Lista As DataTableListaDigitais) As Integer
        Dim con As New Consultas(SessaoAtual)
        Dim gravadas As Integer
        For Each linha As DataRow In Lista.Rows
            Dim codigo As String = linha("template_codigo").ToString
            Dim guardada As String = Nothing
            SyncLock Digitais
                If Not Digitais.TryGetValue(codigo, guardada) Then Continue For
            End SyncLock
            Dim c = guardada.Split(";"c)
            con.PreparaSelectComando("select id from pessoas_digitais where template_codigo = @codigo", 1)
            con.Insere_Parametro("codigo", codigo, TiposCampos.Texto)
            If con.RetornaSelectComando().Rows.Count > 0 Then Continue For
            con.PreparaSelectComando("select id from pessoas where n_identificador = @n", 1)
            con.Insere_Parametro("n", c(0), TiposCampos.Texto)
            Dim pessoa As DataTable = con.RetornaSelectComando()
            If pessoa.Rows.Count = 0 Then Continue For

            Dim bd As DBA.IDBConnection = Cria_Database(SessaoAtual)
            bd.Inicia_Insert("pessoas_digitais")
            bd.Insere_Campo("pessoa_id", pessoa.Rows(0)(0), TiposCampos.Inteiro)
            bd.Insere_Campo("matricula_digital", c(0), TiposCampos.Texto)
            bd.Insere_Campo("template", Convert.FromBase64String(c(5)))
            bd.Insere_Campo("template_codigo", codigo, TiposCampos.Texto)
            bd.Insere_Campo("dedo", If(IsNumeric(c(1)), CInt(c(1)), Asc(c(1).ToUpper) - Asc("A")), TiposCampos.Inteiro)
            bd.Insere_Campo("master", CBool(c(2)), TiposCampos.Logico)
            bd.Insere_Campo("panico", CBool(c(3)), TiposCampos.Logico)
            bd.Insere_Campo("tipo_biometria", CInt(c(4)), TiposCampos.Inteiro)
            bd.Insere_Campo("criacao_data", Now, TiposCampos.Data)
            gravadas += bd.Atualiza()
        Next
        Return gravadas
    End Function

    ''' <summary>Removes the fingerprints with these codes; with no codes given, all of them. Returns how many.</summary>
    Public Function ApagaDigitais(Optional ByVal Codigos As String() = Nothing) As Integer
        SyncLock Digitais
            If Codigos Is Nothing Then
                Dim total As Integer = Digitais.Count
                Digitais.Clear()
                Return total
            End If
            Return Codigos.Count(Function(codigo) codigo IsNot Nothing AndAlso Digitais.Remove(codigo))
        End SyncLock
    End Function

    ''' <summary>A device's settings as the text kept in equipamentos.config (the settings type in XML).</summary>
    Public Shared Function TextoConfig(Of T)(ByVal Config As T) As String
        Using escritor As New IO.StringWriter
            Call New Xml.Serialization.XmlSerializer(GetType(T)).Serialize(escritor, Config)
            Return escritor.ToString
        End Using
    End Function

    ''' <summary>The settings kept in a config text; an empty text gives the settings of a new device.</summary>
    Public Shared Function LeConfig(Of T As New)(ByVal Texto As String) As T
        If String.IsNullOrEmpty(Texto) Then Return New T
        Using leitor As New IO.StringReader(Texto)
            Return DirectCast(New Xml.Serialization.XmlSerializer(GetType(T)).Deserialize(leitor), T)
        End Using
    End Function
End Class
