' Sends HTML-style email through a GLOBAL_.EmailServ instance, using SMTP server, login, password,
' port and SSL settings captured at construction whenever the caller passes empty values.
' SendEmail forwards to SendEmailComAnexos with no attachments and no school name.
' SendEmailComAnexos resolves each setting through the Get_ helpers, sets sender, reply-to,
' recipients and attachments, and then sends. An empty string means success; otherwise it returns
' a text saying the server is not configured or the sender's last error.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.DALDTOs
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Collections

Public Class EmailService

    ''' <summary>
    ''' These fields hold the configured defaults that the Get_ helpers fall back to when a call
    ''' passes empty values.
    ''' </summary>
    Private _smtp As String = ""
    Private _login As String = ""
    Private _pass As String = ""
    Private _port As Integer = 0
    Private _ssl As Boolean = False

    Sub New(ByVal _dadosEmail As DadosEmailAlunos)

        Dim dados = _dadosEmail
        _smtp = dados.SMTP
        _login = dados.Login
        _pass = dados.PassWord
        _port = dados.Porta
        _ssl = dados.SSL

    End Sub

    ''' <summary>
    ''' VB's = treats Nothing as equal to "", so a Nothing argument also falls back to the
    ''' configured value here and in Get_Login and Get_Pass.
    ''' </summary>
    Private Function Get_SMTP(ByVal smtp As String) As String
        If smtp = "" Then
            Return _smtp
        Else
            Return smtp
        End If
    End Function

    Private Function Get_Login(ByVal login As String) As String
        If login = "" Then
            Return _login
        Else
            Return login
        End If
    End Function

    Private Function Get_Pass(ByVal pass As String) As String
        If pass = "" Then
            Return _pass
        Else
            Return pass
        End If
    End Function

    ''' <summary>
    ''' "" or "0" falls back to the configured port, so "587" gives 587 and "0" gives _port; any
    ''' other text goes through CInt, which throws if it is not numeric.
    ''' </summary>
    Private Function Get_Port(ByVal port As String) As Integer
        If port = "" OrElse port = "0" Then
            Return _port
        Else
            Return CInt(port)
        End If
    End Function

    ''' <summary>
    ''' The caller's flag is ignored whenever the resolved login equals the configured one, so the
    ''' configured account always uses the configured SSL setting, for example when loginSMTP is
    ''' empty.
    ''' </summary>
    Private Function Get_SSL(ByVal ssl As Boolean, login As String) As Boolean
        If login = _login Then
            Return _ssl
        Else
            Return ssl
        End If
    End Function

    ''' <summary>
    ''' The SMTP login becomes the From address only when Utils.EEmailValido accepts it; otherwise
    ''' the fallback address is used.
    ''' </summary>
    Public Shared Function GetFromAddress(smtpLogin As String, fromFallbackAddress As String) As String
        Return If(Utils.EEmailValido(smtpLogin, True), smtpLogin, fromFallbackAddress)
    End Function

    Public Function SendEmail(ByVal servidorSMTP As String, ByVal loginSMTP As String, ByVal passwSMTP As String, _
                              ByVal assunto As String, ByVal emailDe As String, ByVal emailPara As String, _
                              ByVal mensagem As String, ByVal usaSSL As Boolean, ByVal portaSMTP As String, cc As IEnumerable(Of String), bcc As IEnumerable(Of String)) As String

        Return SendEmailComAnexos("", servidorSMTP, loginSMTP, passwSMTP, portaSMTP, usaSSL, assunto, emailDe, emailPara, mensagem, New List(Of DTOAnexoEmail), cc, bcc)

    End Function

    Public Function SendEmailComAnexos(nomeEscola As String, smtp As String, loginSMTP As String, passwSMTP As String, portaSMTP As String, _
                          usaSSL As Boolean, assunto As String, emailDe As String, emailPara As String, mensagem As String, _
                           anexos As List(Of DTOAnexoEmail), cc As IEnumerable(Of String), bcc As IEnumerable(Of String)) As String
        Dim sendEm As New GLOBAL_.EmailServ()


        ' The check uses the resolved server, so an empty argument passes only if a server was
        ' configured; the method returns before any message is built.
        If String.IsNullOrWhiteSpace(Get_SMTP(smtp).Trim) Then
            Return "Servidor de email não configurado."
        End If

        Dim loginUtilizado = Get_Login(loginSMTP)
        ' Checks the resolved loginUtilizado, so the configured login applies when loginSMTP is empty.
        Dim fromEmail = GetFromAddress(loginUtilizado, emailDe)

        sendEm.SetSMTP(Get_SMTP(smtp))
        sendEm.SetCredentials(Get_Login(loginSMTP), Get_Pass(passwSMTP))
        sendEm.SetPort(Get_Port(portaSMTP))
        sendEm.SetSSL(Get_SSL(usaSSL, loginUtilizado))
        ' Only CR-LF pairs (vbNewLine) become <br /> tags; lone LF characters stay as they are,
        ' and a Nothing message throws.
        sendEm.SetMessage(assunto, mensagem.Replace(vbNewLine, "<br />"), True)
        If Not fromEmail.NullOrEmpty Then
            sendEm.SetFrom(fromEmail)
        End If
        ' Reply-To always uses the caller's emailDe, so replies still reach it when From was
        ' replaced by the login.
        If Not emailDe.NullOrEmpty Then
            sendEm.SetReplyTo(emailDe, nomeEscola)
        End If
        If Not emailPara.NullOrEmpty Then
            sendEm.SetTo(emailPara)
        End If
        ' The BCC and CC lists are joined with ToCsv only when they are non-null and non-empty;
        ' otherwise no header is set.
        If Not bcc Is Nothing Then
            If bcc.Count > 0 Then
                sendEm.SetBCC(bcc.ToCsv)
            End If
        End If
        If Not cc Is Nothing Then
            If cc.Count > 0 Then
                sendEm.SetCC(cc.ToCsv)
            End If
        End If
        Dim sent As Boolean = False

        ' anexos must not be Nothing, because ForEach is called on it directly; SendEmail passes
        ' an empty list for this reason.
        anexos.ForEach(Sub(x) sendEm.SetAttachment(x.Nome_Anexo, x.Ficheiro_Anexo))

        sent = sendEm.Send

        If sent = True Then
            Return ""
        Else
            Return sendEm.GetLastError
        End If

    End Function

End Class
