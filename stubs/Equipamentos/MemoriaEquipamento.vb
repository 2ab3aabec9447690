' Stand-in memory shared by the device stand-ins: what each device (by equipment id) was sent and
' what its own input holds, kept while the process runs. A device's input is what a call puts in
' (InsereRegistro) or the lines of the file equipamentos\<id>\registros.txt beside the program.
Public Class MemoriaEquipamento
    Private Shared ReadOnly Memorias As New Dictionary(Of Integer, MemoriaEquipamento)

    Public DataHora As Date = Date.MinValue
    Public Configuracao As String = ""
    ''' <summary>People sent to the device: matricula → the line sent.</summary>
    Public ReadOnly Pessoas As New Dictionary(Of String, String)
    ''' <summary>Holidays sent to the device: date (dd/MM/yyyy) → description.</summary>
    Public ReadOnly Feriados As New Dictionary(Of String, String)
    ''' <summary>Fingerprint templates held: template code → template (Base64).</summary>
    Public ReadOnly Digitais As New Dictionary(Of String, String)
    ''' <summary>What the device knows of each template held (its row as sent), one per key of Digitais.</summary>
    Public ReadOnly ListaDigitais As New DataTableListaDigitais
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
