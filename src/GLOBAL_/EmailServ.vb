' Sends HTML e-mail over SMTP in two ways. The parameterised Send overloads build a fresh
' SmtpClient and MailMessage for each call, dispose both, and report failure as the exception
' message, with an empty string meaning success. The parameterless Send instead uses the shared
' pSMTP and pMessage fields, which the Set methods fill in beforehand. Failures from those setters
' and from that Send are appended to pError rather than thrown, and GetLastError returns them.
' Both paths stamp a fresh Message-Id header built from the SMTP host just before sending.
Imports System.Text
Imports System.Net
Imports System.Net.Mail
Imports System.ComponentModel
Imports MilaLia.Core.Extensions

Namespace GLOBAL_
Public Class EmailServ

    Private Const FOOTER As String = "<br /><br /><br /><hr><br /><p>Esta mensagem foi enviada automaticamente e o endereço de e-mail associado não é válido para resposta, pelo que as mensagens enviadas para este endereço de e-mail não serão processadas.</p>"
    ''' <summary>
    ''' Host and login of the last server configured or used, kept only so the parameterless Send
    ''' can report them when it fails.
    ''' </summary>
    Private tempSMTPServer As String = ""
    Private tempSMTPLogin As String = ""
    Enum SMTPServer
        <Description("smtp.office365.com")> Office365
    End Enum

    ''' <summary>
    ''' Shared state for the builder-style path: the Set methods configure pSMTP and fill pMessage,
    ''' and the parameterless Send delivers them. Nothing shown clears pMessage, so recipients and
    ''' attachments carry over into later sends.
    ''' </summary>
    Private pSMTP As New SmtpClient
    Private pMessage As New MailMessage
    ''' <summary>
    ''' Each caught failure adds one entry here, and entries accumulate across calls.
    ''' </summary>
    Private pError As New List(Of String)


    ''' <summary>
    ''' Passes {""} as the attachment list. The main overload filters out blank entries, so no file
    ''' is attached.
    ''' </summary>
    Public Function Send(ByVal smtpServer As String, ByVal smtpLogin As String, ByVal smtpPass As String, ByVal smtpPort As Integer, ByVal smtpSSL As Boolean, ByVal subject As String, ByVal body As String, ByVal emailsTo() As String, ByVal emailFrom As String) As String
        Return Send(smtpServer, smtpLogin, smtpPass, smtpPort, smtpSSL, subject, body, emailFrom, emailsTo, {""})
    End Function

    ''' <summary>
    ''' Only reorders arguments: emailFrom moves ahead of the recipients to match the main overload.
    ''' </summary>
    Public Function Send(ByVal smtpServer As String, ByVal smtpLogin As String, ByVal smtpPass As String, ByVal smtpPort As Integer, ByVal smtpSSL As Boolean, ByVal subject As String, ByVal body As String, ByVal emailsTo() As String, ByVal attachements() As String, ByVal emailFrom As String) As String
        Return Send(smtpServer, smtpLogin, smtpPass, smtpPort, smtpSSL, subject, body, emailFrom, emailsTo, attachements)
    End Function

    ''' <summary>
    ''' Any exception, such as a malformed address, a missing attachment file or an SMTP error,
    ''' aborts the whole call and returns its message. An empty string means the message was handed
    ''' to the server.
    ''' </summary>
    Public Function Send(ByVal smtpServer As String, ByVal smtpLogin As String, ByVal smtpPass As String, ByVal smtpPort As Integer, ByVal smtpSSL As Boolean, ByVal subject As String, ByVal body As String, ByVal emailFrom As String, ByVal emailsTo() As String, ByVal attachements() As String) As String
        Try
            tempSMTPServer = smtpServer
            tempSMTPLogin = smtpLogin
            Using smtp As New SmtpClient(smtpServer)
                With smtp
                    .DeliveryMethod = SmtpDeliveryMethod.Network
                    .Port = smtpPort
                    .EnableSsl = smtpSSL
                    .UseDefaultCredentials = False
                    .DeliveryMethod = SmtpDeliveryMethod.Network
                    .Credentials = New NetworkCredential(smtpLogin, smtpPass)

                    Dim footer As String = ""

                    Using message As New MailMessage
                    With message
                        ' In VB, Nothing = "" is true, so both a null and an empty sender fall
                        ' back to the fixed no-reply address.
                        .From = New MailAddress(If(emailFrom = "", "no-reply@mailer.example", emailFrom))
                        For Each to_ As String In emailsTo
                            .To.Add(to_)
                        Next
                        ' Blank entries are skipped. Each remaining entry is treated as a file
                        ' path and opened by Attachment, so a missing file throws here.
                        For Each a As String In attachements.Where(Function(x) x <> "")
                            .Attachments.Add(New Attachment(a))
                        Next

                        .Subject = subject
                        ' Line breaks become HTML breaks because the body is sent as HTML. For
                        ' example, "a" & vbCrLf & "b" becomes "a<br />b", while a lone LF is left
                        ' untouched.
                        .Body = body.Replace(vbCrLf, "<br />") + footer
                        .HeadersEncoding = Encoding.UTF8
                        .BodyEncoding = Encoding.UTF8
                        .IsBodyHtml = True
                        ' The Message-Id domain is the smtpServer host given to this call.
                        SetMessageId(message, smtp)
                        smtp.Send(message)
                    End With
                    End Using
                End With
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
        Return ""
    End Function


    ''' <summary>
    ''' Resolves the enum member through GetDescription and delegates to the string overload.
    ''' </summary>
    Public Sub SetSMTP(ByVal smtp As SMTPServer)
        SetSMTP(smtp.GetDescription)
    End Sub

    ''' <summary>
    ''' Resets the port to 25 and turns SSL off, so call SetPort and SetSSL after this method, not
    ''' before.
    ''' </summary>
    Public Sub SetSMTP(ByVal smtp As String)
        Try
            pSMTP.Host = smtp
            pSMTP.DeliveryMethod = SmtpDeliveryMethod.Network
            pSMTP.Port = 25
            pSMTP.EnableSsl = False
            pSMTP.UseDefaultCredentials = False
            pSMTP.DeliveryMethod = SmtpDeliveryMethod.Network
            tempSMTPServer = smtp
        Catch ex As Exception
            SetError(ex, "SetSMTP({0})".FormatWith(smtp))
        End Try
    End Sub
    ''' <summary>
    ''' The user name is remembered only for error reports. The password is kept solely inside the
    ''' credential.
    ''' </summary>
    Public Sub SetCredentials(ByVal userName As String, ByVal password As String)
        Try
            pSMTP.Credentials = New NetworkCredential(userName, password)
            tempSMTPLogin = userName
        Catch ex As Exception
            SetError(ex, "SetCredentials(string, string)")
        End Try
    End Sub

    Public Sub SetPort(ByVal port As Integer)
        pSMTP.Port = port
    End Sub

    Public Sub SetSSL(ByVal ssl As Boolean)
        pSMTP.EnableSsl = ssl
    End Sub
    ''' <summary>
    ''' Changes a process-wide setting that affects every ServicePointManager-based connection, not
    ''' just this instance. The parameterless Send calls it on every send.
    ''' </summary>
    Public Sub SetTLS()
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
    End Sub
    ''' <summary>
    ''' Unlike the parameterised Send, this keeps the body as given, with no line-break conversion
    ''' and no footer.
    ''' </summary>
    Public Sub SetMessage(ByVal subject As String, ByVal body As String, Optional ByVal isHTML As Boolean = True)
        pMessage.Subject = subject
        pMessage.Body = body
        pMessage.HeadersEncoding = Encoding.UTF8
        pMessage.BodyEncoding = Encoding.UTF8
        pMessage.IsBodyHtml = isHTML
    End Sub

    Public Sub SetFrom(ByVal address As String)
        SetFrom(address, address)
    End Sub

    ''' <summary>
    ''' An empty address takes the fixed no-reply address, and an empty display name then takes the
    ''' address. For example, SetFrom("", "") yields the fallback address shown under its own name.
    ''' </summary>
    Public Sub SetFrom(ByVal address As String, ByVal displayName As String)
        Try
            address = If(address = "", "no-reply@mailer.example", address)
            displayName = If(displayName = "", address, displayName)
            pMessage.From = New MailAddress(address, displayName)
        Catch ex As Exception
            SetError(ex, "SetFrom({0}, {1})".FormatWith(address, displayName))
        End Try
    End Sub

    Public Sub SetTo(ByVal addresses As String)
        Try
            pMessage.To.Add(addresses)
        Catch ex As Exception
            SetError(ex, "SetTo({0})".FormatWith(addresses))
        End Try
    End Sub

    Public Sub SetCC(ByVal addresses As String)
        Try
            pMessage.CC.Add(addresses)
        Catch ex As Exception
            SetError(ex, "SetCC({0})".FormatWith(addresses))
        End Try
    End Sub

    Public Sub SetBCC(ByVal addresses As String)
        Try
            pMessage.Bcc.Add(addresses)
        Catch ex As Exception
            SetError(ex, "SetBCC({0})".FormatWith(addresses))
        End Try
    End Sub
    Public Sub SetReplyTo(ByVal address As String)
        Try
            pMessage.ReplyToList.Add(New MailAddress(address))
        Catch ex As Exception
            SetError(ex, "SetReplyTo({0})".FormatWith(address))
        End Try
    End Sub
    ''' <summary>
    ''' When NullOrEmpty is true for displayName, the address doubles as the display name.
    ''' </summary>
    Public Sub SetReplyTo(ByVal address As String, ByVal displayName As String)
        Try
            pMessage.ReplyToList.Add(New MailAddress(address, If(displayName.NullOrEmpty, address, displayName)))
        Catch ex As Exception
            SetError(ex, "SetReplyTo({0}, {1})".FormatWith(address, displayName))
        End Try
    End Sub
    Public Sub SetAttachment(ByVal fileName As String)
        Try
            pMessage.Attachments.Add(New Attachment(fileName))
        Catch ex As Exception
            SetError(ex, "SetAttachment({0})".FormatWith(fileName))
        End Try
    End Sub

    ''' <summary>
    ''' Attaches in-memory content under the given name, using the stream returned by
    ''' Utils.ByteArrayToStream.
    ''' </summary>
    Public Sub SetAttachment(ByVal name As String, ByVal file() As Byte)
        Try
            pMessage.Attachments.Add(New Attachment(Utils.ByteArrayToStream(file), name))
        Catch ex As Exception
            SetError(ex, "SetAttachment({0}, byte())".FormatWith(name))
        End Try
    End Sub
    ''' <summary>
    ''' All recorded errors, separated by a blank line. Returns an empty string when nothing has
    ''' failed.
    ''' </summary>
    Public Function GetLastError() As String
        Return String.Join(vbCrLf & vbCrLf, pError)
    End Function

    ''' <summary>
    ''' Returns False on failure and records the exception together with the sender, host and login,
    ''' leaving the details to GetLastError.
    ''' </summary>
    Public Function Send() As Boolean
        Try
            SetTLS()
            SetMessageId(pMessage, pSMTP)
            pSMTP.Send(pMessage)
        Catch ex As Exception
            SetError(ex, String.Join(vbCrLf,
                                     "Send()",
                                     "From: " & If(Me.pMessage.From Is Nothing, "", Me.pMessage.From.Address),
                                     "SMTP Server: " & Me.tempSMTPServer,
                                     "SMTP User: " & Me.tempSMTPLogin
                                     ))
            Return False
        End Try
        Return True
    End Function

    Private Sub SetError(ByVal ex As Exception, ByVal adicionalInfo As String)
        pError.Add(String.Join(vbCrLf,
                               "Adicional info: " & adicionalInfo,
                               ex.ToString()))
    End Sub
    Public Shared Sub SetMessageId(ByVal message As System.Net.Mail.MailMessage, ByVal smtp As SmtpClient)
        SetMessageId(message, smtp.Host)
    End Sub
    Public Shared Sub SetMessageId(ByVal message As System.Net.Mail.MailMessage, ByVal host As String)
        message.Headers("Message-Id") = BuildMessageId(host)
    End Sub
    Public Shared Function BuildMessageId(ByVal host As String) As String
        Return String.Format("<{0}.{1}@{2}>", DateTime.Now.Ticks, System.Guid.NewGuid().ToString("N"), host)
    End Function
End Class
End Namespace
