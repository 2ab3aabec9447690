''' <summary>
''' The start of the online access server (the main program's "Ligar Online" runs it): a session on the database of
''' the conexao_db.ini beside the program, logged in as user 1, and a ComunicacaoOnline started with Iniciar(0). It
''' runs until the server is stopped (Finalizar, which marks ServidorOnline_Ativo "False").
''' </summary>
Module Agente

    Sub Main()
        Dim sessao As New Sessao
        With sessao
            .TipoSistema = TiposSistema.CLUBE
            .CaminhoApp = My.Application.Info.DirectoryPath & "\"
            .Idioma = Idiomas.PortuguesBR
            .NomeSistema = "Servidor Online"
        End With

        If Not IO.File.Exists(sessao.CaminhoApp & "conexao_db.ini") Then
            Console.Error.WriteLine(sessao.CaminhoApp & "conexao_db.ini ?")
            Environment.Exit(1)
        End If

        Dim banco As New ConexaoBancoDeDados(sessao)
        Dim configBanco As ConexaoBancoDeDados.stuCONFIG_BANCO = banco.CarregaArquivo(sessao.CaminhoApp & "conexao_db.ini")
        sessao.TipoBancoDeDados = configBanco.TipoBancoDados
        sessao.ConexaoBancoDeDados = banco.RetornaStringConexao(configBanco)

        Dim objUSUARIOS As New Usuarios(sessao)
        Dim usuario As New Usuarios.stuUSUARIOS
        objUSUARIOS.LocalizarUsuario(1, usuario)
        sessao.DadosUsuario = usuario
        objUSUARIOS.RegistraLogin(usuario.ID)

        Dim servidor As New Clube.ComunicacaoOnline(sessao)
        AddHandler servidor.GerouException, Sub(ex As Exception) Console.Error.WriteLine(Now.ToString("HH:mm:ss") & " " & ex.Message)
        If Not servidor.Iniciar(0) Then Environment.Exit(1)
        Console.WriteLine(sessao.TraduzPalavra("Servidor online iniciado"))

        Do While sessao.LerConfig("ServidorOnline_Ativo") = "True"
            Threading.Thread.Sleep(2000)
        Loop
    End Sub

End Module
