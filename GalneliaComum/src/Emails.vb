Imports System.Net
Imports System.Net.Mail

''' <summary>
''' E-mails over SMTP to the server of the settings that frmCONFIG_ESPECIAIS saves (Email_Servidor_SMTP,
''' Email_Porta_SMTP, Email_Usar_SSL, Email_Endereco_Origem, Email_Credencial_Usuario/Senha).
''' </summary>
Public Class Emails
    Private minhaSESSAO As Sessao

    Public Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>
    ''' One message from the origin address, the recipients in blind copy so that none sees the others.
    ''' Anexos: file paths, or Nothing. A failure is thrown to the caller.
    ''' </summary>
    Public Sub Enviar(ByVal Destinatarios As List(Of String), ByVal Assunto As String, ByVal Mensagem As String, ByVal Anexos As List(Of String), ByVal EmHtml As Boolean)
        Dim origem As String = minhaSESSAO.LerConfig("Email_Endereco_Origem")
        Dim porta As Integer = 25
        Integer.TryParse(minhaSESSAO.LerConfig("Email_Porta_SMTP"), porta)

        Using email As New MailMessage(), smtp As New SmtpClient(minhaSESSAO.LerConfig("Email_Servidor_SMTP"), If(porta > 0, porta, 25))
            email.From = New MailAddress(origem)
            email.To.Add(email.From)
            For Each destinatario As String In Destinatarios
                email.Bcc.Add(destinatario)
            Next
            email.Subject = Assunto
            email.Body = Mensagem
            email.IsBodyHtml = EmHtml
            If Anexos IsNot Nothing Then
                For Each arquivo As String In Anexos
                    email.Attachments.Add(New Attachment(arquivo))
                Next
            End If

            smtp.EnableSsl = (minhaSESSAO.LerConfig("Email_Usar_SSL") = "True")
            If minhaSESSAO.LerConfig("Email_Credencial_Usuario") <> "" Then
                smtp.Credentials = New NetworkCredential(minhaSESSAO.LerConfig("Email_Credencial_Usuario"), minhaSESSAO.LerConfig("Email_Credencial_Senha"))
            End If
            smtp.Send(email)
        End Using
    End Sub
End Class
