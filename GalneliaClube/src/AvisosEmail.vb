Imports Galnelia.DBA
Imports Galnelia.Comum

''' <summary>
''' The e-mail notices of the scheduled task (tipo_tarefa 5): birthday greetings to the people whose
''' birthday is today and due-date notices to those with an open receivable due in DiasVencimento
''' days, each to the person's e-mail, sent through the SMTP server of the e-mail settings.
''' </summary>
Public Class AvisosEmail
    Private minhaSESSAO As Comum.Sessao

    ''' <summary>
    ''' The task's obs holds these fields in this order, separated by ";":
    ''' Aniversario;AssuntoAniversario;MensagemAniversario;Vencimento;DiasVencimento;AssuntoVencimento;MensagemVencimento.
    ''' In a message {nome} stands for the person's name and {vencimento} for the due date.
    ''' </summary>
    Public Structure stuCONFIGS
        Dim Aniversario As Boolean
        Dim AssuntoAniversario As String
        Dim MensagemAniversario As String
        Dim Vencimento As Boolean
        Dim DiasVencimento As Integer
        Dim AssuntoVencimento As String
        Dim MensagemVencimento As String
    End Structure

    Sub New(ByRef SessaoAtual As Comum.Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>The settings of an obs text; a missing or empty text field gets the default wording.</summary>
    Public Function StringToConfigs(ByVal Texto As String) As stuCONFIGS
        Dim c() As String = (Texto & New String(";"c, 6)).Split(";"c)
        Dim configs As New stuCONFIGS
        Boolean.TryParse(c(0), configs.Aniversario)
        configs.AssuntoAniversario = If(c(1) <> "", c(1), minhaSESSAO.TraduzPalavra("Feliz aniversário"))
        configs.MensagemAniversario = If(c(2) <> "", c(2), minhaSESSAO.TraduzPalavra("Parabéns, {nome}!"))
        Boolean.TryParse(c(3), configs.Vencimento)
        Integer.TryParse(c(4), configs.DiasVencimento)
        configs.AssuntoVencimento = If(c(5) <> "", c(5), minhaSESSAO.TraduzPalavra("Aviso de vencimento"))
        configs.MensagemVencimento = If(c(6) <> "", c(6), minhaSESSAO.TraduzPalavra("{nome}, sua conta vence em {vencimento}."))
        Return configs
    End Function

    ''' <summary>Sends the notices Configs switches on; Contador counts the e-mails sent. False when sending failed (written to the error log).</summary>
    Public Function EnviaAvisosEmail(ByVal Configs As stuCONFIGS, ByRef Contador As Integer) As Boolean
        Dim emails As New Emails(minhaSESSAO)
        Const PESSOAS As String = " p.estado <> @desligado and p.email <> ''"
        Try
            If Configs.Aniversario Then
                Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
                bd.PreparaSelectComando("select p.nome, p.email, null as vencimento from pessoas p where day(p.nascimento) = @dia and month(p.nascimento) = @mes and" & PESSOAS, 0)
                bd.Insere_Parametro("@dia", Today.Day, TiposCampos.Inteiro)
                bd.Insere_Parametro("@mes", Today.Month, TiposCampos.Inteiro)
                Envia(bd, emails, Configs.AssuntoAniversario, Configs.MensagemAniversario, Contador)
            End If
            If Configs.Vencimento Then
                Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
                bd.PreparaSelectComando("select distinct p.nome, p.email, c.vencimento from contas_receber c inner join pessoas p on p.id = c.pessoa_id " &
                                        "where c.quitado = @quitado and c.vencimento = @vencimento and" & PESSOAS, 0)
                bd.Insere_Parametro("@quitado", False, TiposCampos.Logico)
                bd.Insere_Parametro("@vencimento", Today.AddDays(Configs.DiasVencimento), TiposCampos.Data)
                Envia(bd, emails, Configs.AssuntoVencimento, Configs.MensagemVencimento, Contador)
            End If
        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
            Return False
        End Try
        Return True
    End Function

    Private Sub Envia(ByVal Comando As IDBConnection, ByVal Emails As Emails, ByVal Assunto As String, ByVal Mensagem As String, ByRef Contador As Integer)
        Comando.Insere_Parametro("@desligado", CInt(enumSTATUS.Excluido), TiposCampos.Inteiro)
        Using dt As DataTable = Comando.RetornaSelectComando()
            For Each linha As DataRow In dt.Rows
                Dim texto As String = Mensagem.Replace("{nome}", linha("nome").ToString)
                If Not IsDBNull(linha("vencimento")) Then texto = texto.Replace("{vencimento}", CDate(linha("vencimento")).ToString("dd/MM/yyyy"))
                Emails.Enviar(New List(Of String) From {linha("email").ToString}, Assunto, texto, Nothing, False)
                Contador += 1
            Next
        End Using
    End Sub
End Class
