' Stand-in for the desk biometric scanners (USB drivers not available here).

''' <summary>
''' A capture gives what the scanner's input holds: the folder scanner beside the program, with the
''' template in digital.bin, the image in digital.png, .jpg or .bmp (its bytes are the template when
''' there is no digital.bin) and, when measured, the quality in qualidade.txt. An empty folder is a
''' failed capture; without the folder the scanner is not plugged in.
''' </summary>
Public Class ScannersDigitais

    ''' <summary>
    ''' Kind of biometric template (pessoas_digitais.tipo_biometria). The pieces of the program name each
    ''' kind in their own way: the first name of each value is the one the fingerprint screen lists, the
    ''' others are the same kind under the names the other pieces give it.
    ''' </summary>
    Public Enum TiposBiometrias
        NaoInformado = -1
        Henry7x = 0
        Topdata = 1
        HandKey = 2
        Digicon_Sagem = 3
        Tecnibra = 4
        TrixTXM = 5
        Primme = 6
        Galnelia = 7
        Anviz = 8
        Biometrix = 9
        Virdi = 10

        Nenhum = NaoInformado
        ' Henry 7x: matched by the turnstile kernel, with master fingers; the default.
        HenrySete = Henry7x
        Henry_7x = Henry7x
        HenryEpron6 = Henry7x
        FingerPrint = Henry7x
        Digital = Henry7x
        Padrao = Henry7x
        eDIG_HENRY7X_32_BITS_SEM_MASTER = Henry7x
        ' Topdata: two fingers joined in one template per person.
        Digicon = Topdata
        HenryEpron7 = Topdata
        ' Hand reader (equipment type 14): one capture per person.
        Hand = HandKey
        Face = HandKey
        Sagem = HandKey
        HenryRemota = HandKey
        ' Digicon reader (equipment types 8, 22, 24).
        MICROFULLON3 = Digicon_Sagem
        ' Tecnibra IHM (equipment type 12), or its USB scanner.
        TecnibraVenus = Tecnibra
        Iris = Tecnibra
        MCANET = Tecnibra
        eDIG_TECNIBRA = Tecnibra
        TRIX = TrixTXM
        Trix_Xtm = TrixTXM
        SECMCANET = TrixTXM
        ' Primme: Henry-format templates, accepted for Henry 7x and back.
        Henry8x = Primme
        Springtech = Primme
        eDIG_HENRY_HSC = Primme
        ' Galnelia reader (equipment type 19), matched by BiometriaGalnelia.
        GalneliaBio = Galnelia
        Simples = Galnelia
        Safescan = Galnelia
        eDIG_SECUGEN = Galnelia
        ZKTeco = Biometrix
        Entersys = Biometrix
        VirdiFOH02 = Virdi
        BioManager2 = Virdi
    End Enum

    ''' <summary>One capture; it travels over WCF without Imagem (BytesImagem carries the picture there).</summary>
    <DataContract>
    Public Structure TemplateScanner
        <DataMember> Public Template As Byte()
        <DataMember> Public Qualidade As Integer
        <DataMember> Public Falha As Boolean
        <DataMember> Public MensagemFalha As String
        <DataMember> Public BytesImagem As Byte()
        Public Imagem As Image
    End Structure

    Private minhaSESSAO As Sessao
    Public FazerCadastramento As Boolean

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function CapturaUma(ByVal Tipo As TiposBiometrias, ByVal TemplateAnterior As Byte(), ByVal Equipamento As Object) As TemplateScanner
        Return LeEntrada(minhaSESSAO)
    End Function

    Public Sub CancelaCapturaUma(ByVal Tipo As TiposBiometrias)
        ' A capture reads the input at once: none is ever left waiting.
    End Sub

    ''' <summary>True when another biometric of this kind (not DigitalID) holds the same template.</summary>
    Public Function ConferirDigital(ByVal Tipo As TiposBiometrias, ByVal Template As Byte(), ByVal DigitalID As Object) As Boolean
        Return DigitalCadastrada(minhaSESSAO, Tipo, Template, CInt(DigitalID))
    End Function

    ''' <summary>The scanner is plugged in while its input folder is there.</summary>
    Public Function ScannerConectado(ByVal Tipo As TiposBiometrias) As Boolean
        Return IO.Directory.Exists(IO.Path.Combine(minhaSESSAO.CaminhoApp, "scanner"))
    End Function

    Friend Shared Function LeEntrada(ByVal Sessao As Sessao) As TemplateScanner
        Dim pasta As String = IO.Path.Combine(Sessao.CaminhoApp, "scanner")
        Dim leitura As New TemplateScanner

        If IO.File.Exists(IO.Path.Combine(pasta, "digital.bin")) Then leitura.Template = IO.File.ReadAllBytes(IO.Path.Combine(pasta, "digital.bin"))
        For Each nome As String In {"digital.png", "digital.jpg", "digital.bmp"}
            If Not IO.File.Exists(IO.Path.Combine(pasta, nome)) Then Continue For
            Dim imagem As Byte() = IO.File.ReadAllBytes(IO.Path.Combine(pasta, nome))
            leitura.Imagem = Image.FromStream(New IO.MemoryStream(imagem))
            If leitura.Template Is Nothing Then leitura.Template = imagem
            Exit For
        Next

        If leitura.Template Is Nothing Then
            leitura.Falha = True
            leitura.MensagemFalha = Sessao.TraduzPalavra("Nenhuma biometria no leitor", False, False)
        ElseIf IO.File.Exists(IO.Path.Combine(pasta, "qualidade.txt")) Then
            Integer.TryParse(IO.File.ReadAllText(IO.Path.Combine(pasta, "qualidade.txt")).Trim, leitura.Qualidade)
        End If
        Return leitura
    End Function

    Friend Shared Function DigitalCadastrada(ByVal Sessao As Sessao, ByVal Tipo As TiposBiometrias, ByVal Template As Byte(), ByVal DigitalID As Integer) As Boolean
        If Template Is Nothing Then Return False
        Dim consulta As New Consultas(Sessao)
        consulta.PreparaSelectComando("select template from pessoas_digitais where tipo_biometria = @tipo and id <> @id and template is not null", 0)
        consulta.Insere_Parametro("@tipo", CInt(Tipo), TiposCampos.Inteiro)
        consulta.Insere_Parametro("@id", DigitalID, TiposCampos.Inteiro)
        Using digitais As DataTable = consulta.RetornaSelectComando()
            Return digitais.Rows.Cast(Of DataRow).Any(Function(d) CType(d(0), Byte()).SequenceEqual(Template))
        End Using
    End Function

End Class
