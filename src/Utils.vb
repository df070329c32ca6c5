' The project's own class (Faturacao.Web.Utils), missing from src: checks (NIF, IBAN, SWIFT, e-mail,
' postal code), sending e-mail, PDF and Excel, school years and months, combos, and the trial version's
' limits. Not the same as Faturacao.Helpers.Utils (back end).
Imports System.Configuration
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.DALDTOs

Public Class Utils

#Region "Acesso às outras classes de ajuda"
    ''' <summary>
    ''' Utils.ApplicationHelper.X and Utils.SessionHelper.X reach the same shared classes.
    ''' </summary>
    Public Shared ReadOnly Property ApplicationHelper As Global.Faturacao.Web.ApplicationHelper
        Get
            Return Nothing
        End Get
    End Property

    Public Shared ReadOnly Property SessionHelper As Global.Faturacao.Web.SessionHelper
        Get
            Return Nothing
        End Get
    End Property
#End Region

#Region "Números"
    ''' <summary>
    ''' Rounds to the given places, halves away from zero (2,345 -> 2,35).
    ''' </summary>
    Public Shared Function Arredonda(valor As Decimal, casas As Integer) As Decimal
        If casas < 0 Then casas = 0
        Return Math.Round(valor, casas, MidpointRounding.AwayFromZero)
    End Function

    Public Shared Function Arredonda(valor As Double, casas As Integer) As Double
        If Double.IsNaN(valor) OrElse Double.IsInfinity(valor) Then Return valor
        If Math.Abs(valor) > 79000000000000.0 Then Return Math.Round(valor, Math.Max(casas, 0), MidpointRounding.AwayFromZero)
        Return CDbl(Arredonda(CDec(valor), casas))
    End Function
#End Region

#Region "SQL"
    ''' <summary>
    ''' List for an IN clause: (1,2,3) or ('a','b'). Without a delimiter, values that are not numbers
    ''' go in quotes. Quotes in values are doubled. An empty list gives (NULL).
    ''' </summary>
    Public Shared Function BuildIN(lista As IEnumerable(Of String), Optional delimitador As String = "'") As String
        If lista Is Nothing Then Return "(NULL)"
        Dim partes As New List(Of String)
        For Each valor In lista
            If valor Is Nothing Then Continue For
            Dim delim = If(delimitador, "")
            If delim = "" AndAlso Not Regex.IsMatch(valor.Trim(), "^-?\d+([.,]\d+)?$") Then delim = "'"
            If delim = "" Then
                partes.Add(valor.Trim().Replace(",", "."))
            Else
                partes.Add(delim & valor.Replace("'", "''") & delim)
            End If
        Next
        If partes.Count = 0 Then Return "(NULL)"
        Return "(" & String.Join(",", partes) & ")"
    End Function

    Public Shared Function BuildIN(lista As IEnumerable(Of Integer)) As String
        If lista Is Nothing OrElse Not lista.Any() Then Return "(NULL)"
        Return "(" & String.Join(",", lista.Select(Function(x) x.ToString(CultureInfo.InvariantCulture))) & ")"
    End Function

    ''' <summary>
    ''' Splits a list into chunks of at most the given size (for IN clauses), as
    ''' Faturacao.Helpers.Utils does.
    ''' </summary>
    Public Shared Function GetSplittedList(Of T)(lista As IEnumerable(Of T), tamanho As Integer) As List(Of List(Of T))
        Return Global.Faturacao.Helpers.Utils.GetSplittedList(lista, tamanho)
    End Function

    ''' <summary>
    ''' Monthly periods between the two dates, as Faturacao.Helpers.Utils does.
    ''' </summary>
    Public Shared Function GetSplittedListDatasPorMes(dataInicio As Date, dataFim As Date) As List(Of PeriodoDatas)
        Return Global.Faturacao.Helpers.Utils.GetSplittedListDatasPorMes(dataInicio, dataFim)
    End Function
#End Region

#Region "Validações"
    ''' <summary>
    ''' Portuguese NIF: 9 digits, a valid first digit and the check digit (modulo 11).
    ''' With the NIFEscola of a foreign school (Angola, Mozambique, São Tomé), any id made only of
    ''' digits and letters is accepted.
    ''' </summary>
    Public Shared Function ValidaNIF(nif As String, Optional NIFEscola As String = "") As Boolean
        If String.IsNullOrWhiteSpace(nif) Then Return False
        Dim valor = nif.Trim()
        If Not String.IsNullOrWhiteSpace(NIFEscola) AndAlso EscolaEstrangeira(NIFEscola) Then
            Return Regex.IsMatch(valor, "^[A-Za-z0-9]{5,20}$")
        End If
        If valor.StartsWith("PT", StringComparison.OrdinalIgnoreCase) Then valor = valor.Substring(2)
        If Not Regex.IsMatch(valor, "^\d{9}$") Then Return False
        If Not "125689".Contains(valor(0)) AndAlso Not valor.StartsWith("45") AndAlso Not valor.StartsWith("70") _
            AndAlso Not valor.StartsWith("71") AndAlso Not valor.StartsWith("72") AndAlso Not valor.StartsWith("74") _
            AndAlso Not valor.StartsWith("75") AndAlso Not valor.StartsWith("77") AndAlso Not valor.StartsWith("79") _
            AndAlso Not valor.StartsWith("3") Then
            Return False
        End If
        Dim soma As Integer = 0
        For i = 0 To 7
            soma += (AscW(valor(i)) - 48) * (9 - i)
        Next
        Dim resto = soma Mod 11
        Dim controlo = If(resto < 2, 0, 11 - resto)
        Return controlo = AscW(valor(8)) - 48
    End Function

    ''' <summary>
    ''' As ValidaNIF, but the final consumer NIF (999999990) does not count as a client NIF.
    ''' </summary>
    Public Shared Function ValidaNIF_v2(nif As String, NIFEscola As String) As Boolean
        If String.IsNullOrWhiteSpace(nif) OrElse nif.Trim() = "999999990" Then Return False
        Return ValidaNIF(nif, NIFEscola)
    End Function

    Private Shared Function EscolaEstrangeira(nifEscola As String) As Boolean
        Return Global.Faturacao.Web.ApplicationHelper.IsNIFAngola(nifEscola) OrElse
               Global.Faturacao.Web.ApplicationHelper.IsNIFMocambique(nifEscola) OrElse
               Global.Faturacao.Web.ApplicationHelper.IsNIFSaoTome(nifEscola)
    End Function

    ''' <summary>
    ''' Portuguese postal code: 0000-000.
    ''' </summary>
    Public Shared Function CodigoPostalValido(codigo As String) As Boolean
        If String.IsNullOrWhiteSpace(codigo) Then Return False
        Return Regex.IsMatch(codigo.Trim(), "^[1-9]\d{3}-\d{3}$")
    End Function

    Private Const PadraoEmail As String = "^[A-Za-z0-9._%+'-]+@[A-Za-z0-9-]+(\.[A-Za-z0-9-]+)*\.[A-Za-z]{2,}$"

    ''' <summary>
    ''' An e-mail address.
    ''' </summary>
    Public Shared Function IsValidEmail(email As String) As Boolean
        If String.IsNullOrWhiteSpace(email) Then Return False
        Return Regex.IsMatch(email.Trim(), PadraoEmail)
    End Function

    ''' <summary>
    ''' With apenasUmEndereco the text must be a single valid address; without it, it may hold several
    ''' separated by ";" or ",", all valid. Empty is never valid.
    ''' </summary>
    Public Shared Function EEmailValido(email As String, apenasUmEndereco As Boolean) As Boolean
        If String.IsNullOrWhiteSpace(email) Then Return False
        If apenasUmEndereco Then Return IsValidEmail(email)
        Dim enderecos = SeparaEmails(email)
        Return enderecos.Count > 0 AndAlso enderecos.All(Function(x) IsValidEmail(x))
    End Function

    Private Shared Function SeparaEmails(texto As String) As List(Of String)
        If String.IsNullOrWhiteSpace(texto) Then Return New List(Of String)
        Return texto.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) x.Trim()).Where(Function(x) x <> "").ToList()
    End Function

    ''' <summary>
    ''' IBAN (ISO 13616): country, check digits and account. The first 4 characters move to the end,
    ''' letters become numbers (A=10 ... Z=35) and the remainder of division by 97 must be 1.
    ''' </summary>
    Public Shared Function IsValidIBAN(iban As String) As Boolean
        If String.IsNullOrWhiteSpace(iban) Then Return False
        Dim valor = iban.Replace(" ", "").Replace("-", "").ToUpperInvariant()
        If Not Regex.IsMatch(valor, "^[A-Z]{2}\d{2}[A-Z0-9]{11,30}$") Then Return False
        If valor.StartsWith("PT") AndAlso valor.Length <> 25 Then Return False
        Dim rearranjado = valor.Substring(4) & valor.Substring(0, 4)
        Dim resto As Integer = 0
        For Each c In rearranjado
            Dim numero As Integer = If(Char.IsDigit(c), AscW(c) - 48, AscW(c) - 55)
            If numero >= 10 Then resto = (resto * 100 + numero) Mod 97 Else resto = (resto * 10 + numero) Mod 97
        Next
        Return resto = 1
    End Function

    ''' <summary>
    ''' SWIFT/BIC code: 4 letters for the bank, 2 for the country, 2 for the location and, optionally,
    ''' 3 for the branch.
    ''' </summary>
    Public Shared Function IsValidSwift(swift As String) As Boolean
        If String.IsNullOrWhiteSpace(swift) Then Return False
        Return Regex.IsMatch(swift.Replace(" ", "").ToUpperInvariant(), "^[A-Z]{4}[A-Z]{2}[A-Z0-9]{2}([A-Z0-9]{3})?$")
    End Function
#End Region

#Region "Utilizador e ligação"
    ''' <summary>
    ''' Name of the session's user: the one in the users table (users connection); without a record,
    ''' the name the host program kept in the session or the user number (outside an HTTP request,
    ''' the system user).
    ''' </summary>
    Public Shared Function DaNomeUtilizador() As String
        If HttpContext.Current Is Nothing OrElse HttpContext.Current.Session Is Nothing Then Return Environment.UserName
        Dim pk = Global.Faturacao.Web.SessionHelper.PKUtilizador
        Try
            Dim dt = Global.MilaLia.Core.SQL.Q(Global.Faturacao.Web.ApplicationHelper.CnnUtilizadores,
                                               "SELECT nome FROM utilizadores WHERE id = @id",
                                               Global.MilaLia.Core.SQL.Parameter("id", pk))
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)(0)) AndAlso CStr(dt.Rows(0)(0)).Trim() <> "" Then
                Return CStr(dt.Rows(0)(0)).Trim()
            End If
        Catch
        End Try
        Dim nome = HttpContext.Current.Session("Faturacao_Session_NomeUtilizador")
        If nome IsNot Nothing AndAlso CStr(nome).Trim() <> "" Then Return CStr(nome).Trim()
        Return pk.ToString()
    End Function

    ''' <summary>
    ''' Tests the connection to the invoicing service: reads the access data again (just saved in
    ''' another screen) and connects to the database the service works on. On error it returns the
    ''' message in erro.
    ''' </summary>
    Public Shared Function TestarLigacao(ByRef erro As String) As Boolean
        Try
            Global.Faturacao.Web.ApplicationHelper.SetDadosAcesso()
            If Global.Faturacao.Web.ApplicationHelper.DadosAcesso() Is Nothing Then
                erro = "O serviço de faturação não está configurado."
                Return False
            End If
            Global.MilaLia.Core.SQL.Q(Global.Faturacao.Web.ApplicationHelper.GetCnnStrIdent(), "SELECT 1")
            erro = ""
            Return True
        Catch ex As Exception
            erro = "Não foi possível ligar ao serviço de faturação: " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Physical folder where the program saves the files it sends to the user (PastaDownloads).
    ''' </summary>
    Public Shared Function GetPhysicalWebPath(controlo As Object) As String
        Dim pasta = ConfigurationManager.AppSettings("PastaDownloads")
        If String.IsNullOrWhiteSpace(pasta) Then pasta = "downloads"
        pasta = Path.GetFullPath(pasta)
        If Not Directory.Exists(pasta) Then Directory.CreateDirectory(pasta)
        Return pasta
    End Function
#End Region

#Region "E-mail"
    Private Shared Function PrimeiroPreenchido(ParamArray valores As String()) As String
        For Each v In valores
            If Not String.IsNullOrWhiteSpace(v) Then Return v.Trim()
        Next
        Return ""
    End Function

    ''' <summary>
    ''' E-mails a document (PDF). Returns "" when sent, else the error.
    ''' </summary>
    Public Shared Function EnviaEmail(documento As Byte(), emailDe As String, emailPara As String, assunto As String, mensagem As String, nomeFicheiro As String, acesso As AcessoServico, dadosEmail As DadosEmailAlunos) As String
        Dim anexos As New List(Of DTOAnexoEmail)
        If documento IsNot Nothing AndAlso documento.Length > 0 Then
            anexos.Add(New DTOAnexoEmail(0, 0, If(String.IsNullOrWhiteSpace(nomeFicheiro), "Documento.pdf", nomeFicheiro), documento))
        End If
        Return EnviaEmail(emailDe, emailPara, assunto, mensagem, anexos, acesso, dadosEmail)
    End Function

    ''' <summary>
    ''' Sends an e-mail with attachments through the school's SMTP server (access data), or the host
    ''' program's, or the one in the configuration file (SmtpHost/SmtpPort). Returns "" when sent,
    ''' else the error.
    ''' </summary>
    Public Shared Function EnviaEmail(emailDe As String, emailPara As String, assunto As String, mensagem As String, anexos As List(Of DTOAnexoEmail), acesso As AcessoServico, dadosEmail As DadosEmailAlunos) As String
        If String.IsNullOrWhiteSpace(emailPara) Then Return "Não indicou o email do destinatário."
        If Not EEmailValido(emailPara, False) Then Return "O email do destinatário não é válido: " & emailPara

        Dim dados = If(dadosEmail, New DadosEmailAlunos())
        Dim usaEscola = acesso IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(acesso.EmailSMTP)
        Dim smtp, login, pass, porta As String
        Dim ssl As Boolean
        If usaEscola Then
            smtp = acesso.EmailSMTP
            login = If(acesso.EmailLogin, "")
            pass = If(acesso.EmailPass, "")
            porta = If(acesso.EmailPorta, "")
            ssl = acesso.EmailSSL
        Else
            smtp = PrimeiroPreenchido(dados.SMTP, ConfigurationManager.AppSettings("SmtpHost"))
            login = If(dados.Login, "")
            pass = If(dados.PassWord, "")
            ' The port is the chosen server's: without a host server, the configured one applies.
            porta = If(dados.Porta > 0 AndAlso Not String.IsNullOrWhiteSpace(dados.SMTP), dados.Porta.ToString(), "")
            ssl = dados.SSL
        End If
        porta = PrimeiroPreenchido(porta, ConfigurationManager.AppSettings("SmtpPort"), "25")

        Dim copia As New List(Of String)
        If acesso IsNot Nothing AndAlso EEmailValido(acesso.EmailCopia, False) Then copia.AddRange(SeparaEmails(acesso.EmailCopia))

        Try
            Dim servico As New Global.Faturacao.Web.EmailService(dados)
            Return servico.SendEmailComAnexos("", smtp, login, pass, porta, ssl, If(assunto, ""), If(emailDe, ""),
                                              String.Join(",", SeparaEmails(emailPara)), If(mensagem, ""),
                                              If(anexos, New List(Of DTOAnexoEmail)), copia, Nothing)
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Client key of a document: the entity code in schools that use the process number as client
    ''' code, else the NIF.
    ''' </summary>
    Private Shared Function ChaveCliente(nif As String, codEntidade As String) As String
        If Global.Faturacao.Web.ApplicationHelper.IsNIF_NumProcessoCodigoCliente(Global.Faturacao.Web.ApplicationHelper.NifSessao()) AndAlso
            Not String.IsNullOrWhiteSpace(codEntidade) Then Return codEntidade
        Return If(String.IsNullOrWhiteSpace(nif), If(codEntidade, ""), nif)
    End Function

    ''' <summary>
    ''' A client whose billing record has no e-mail gets the one the client form (JDadosCliente)
    ''' keeps in clientecontacto for its code, as that form reads it back.
    ''' </summary>
    Private Shared Sub CompletaEmailContacto(cliente As DadosCliente)
        If cliente Is Nothing OrElse Not String.IsNullOrWhiteSpace(cliente.Email) Then Exit Sub
        Dim contacto = New Global.Faturacao.DBASE.Services.Cliente.ClienteService().GetClienteContacto(cliente.CodEntidade)
        If contacto Is Nothing Then Exit Sub
        cliente.Email = contacto.Email
        cliente.ListaEmails = SeparaEmails(contacto.Email)
    End Sub

    ''' <summary>
    ''' E-mails of each document's client, by IdDoc (read from the client's record in the invoicing
    ''' program or, when it has none, from the JDadosCliente form's contact; one request per client).
    ''' </summary>
    Public Shared Function GetEmailsDocumentosPorNifEnt(documentos As List(Of DocumentoGeral), acesso As AcessoServico) As Dictionary(Of String, List(Of String))
        Dim resultado As New Dictionary(Of String, List(Of String))
        If documentos Is Nothing OrElse documentos.Count = 0 Then Return resultado
        Dim ws As New Global.Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(acesso)
        Dim emailsCliente As New Dictionary(Of String, List(Of String))
        For Each doc In documentos
            If doc Is Nothing OrElse String.IsNullOrWhiteSpace(doc.ExternalIDdoc) Then Continue For
            Dim chave = ChaveCliente(doc.NIFEntidade, doc.CodEntidade)
            If Not emailsCliente.ContainsKey(chave) Then
                Dim msg As String = ""
                Dim cliente = ws.GetClienteNif(chave, msg)
                CompletaEmailContacto(cliente)
                emailsCliente(chave) = If(cliente Is Nothing, New List(Of String), SeparaEmails(cliente.Email))
            End If
            resultado(doc.ExternalIDdoc) = emailsCliente(chave).ToList()
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' Full documents (with the client) grouped by client, for sending by e-mail.
    ''' </summary>
    Public Shared Function GetDadosEnvioEmailDocumentosV2(documentos As List(Of DocumentoGeral), acesso As AcessoServico) As Dictionary(Of String, List(Of Documento))
        Dim resultado As New Dictionary(Of String, List(Of Documento))
        If documentos Is Nothing OrElse documentos.Count = 0 Then Return resultado
        Dim ids = documentos.Where(Function(d) d IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(d.ExternalIDdoc)).Select(Function(d) d.ExternalIDdoc).Distinct().ToList()
        If ids.Count = 0 Then Return resultado

        Dim wsDocs As New Global.Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(acesso)
        Dim wsCli As New Global.Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(acesso)
        Dim clientes As New Dictionary(Of String, DadosCliente)
        For Each bloco In GetSplittedList(ids, 1000)
            Dim erro As String = ""
            Dim historico = wsDocs.GetDocumentosHistorico(erro, New DadosFiltro(bloco))
            If historico Is Nothing Then Continue For
            For Each h In historico
                Dim doc As New Documento(h)
                Dim geral = documentos.Find(Function(d) d IsNot Nothing AndAlso d.ExternalIDdoc = doc.IDdoc)
                Dim nif = If(doc.Cliente IsNot Nothing, doc.Cliente.Nif, If(geral IsNot Nothing, geral.NIFEntidade, ""))
                Dim cod = If(doc.Cliente IsNot Nothing, doc.Cliente.CodEntidade, If(geral IsNot Nothing, geral.CodEntidade, ""))
                Dim chave = ChaveCliente(nif, cod)
                If doc.Cliente Is Nothing OrElse String.IsNullOrWhiteSpace(doc.Cliente.Email) Then
                    If Not clientes.ContainsKey(chave) Then
                        Dim msg As String = ""
                        clientes(chave) = wsCli.GetClienteNif(chave, msg)
                    End If
                    If clientes(chave) IsNot Nothing Then doc.Cliente = clientes(chave)
                End If
                CompletaEmailContacto(doc.Cliente)
                If Not resultado.ContainsKey(chave) Then resultado(chave) = New List(Of Documento)
                resultado(chave).Add(doc)
            Next
        Next
        Return resultado
    End Function

    ''' <summary>
    ''' One error line per document whose client has no valid e-mail (an empty list: all
    ''' valid).
    ''' </summary>
    Public Shared Function EmailsValidos(documentos As List(Of Documento), NIFEscola As String) As List(Of String)
        Dim erros As New List(Of String)
        If documentos Is Nothing Then Return erros
        Dim txtEntidade = Global.Faturacao.Web.ApplicationHelper.GetTxtEntidade(NIFEscola)
        For Each doc In documentos
            If doc Is Nothing Then Continue For
            Dim descricao = (doc.TipoDocumento & " " & doc.Serie & "/" & CStr(doc.Numero)).Trim()
            If doc.Cliente Is Nothing Then
                erros.Add(descricao & ": documento sem cliente.")
            ElseIf Not EEmailValido(doc.Cliente.Email, False) Then
                Dim ident = If(Global.Faturacao.Web.ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola), doc.Cliente.CodEntidade, doc.Cliente.Nif)
                erros.Add(descricao & ": o cliente " & doc.Cliente.Nome & " (" & txtEntidade & " " & ident & ") não tem um email válido (" & If(doc.Cliente.Email, "") & ").")
            End If
        Next
        Return erros
    End Function

    ''' <summary>
    ''' Text with the school's IBAN(s) to print on documents: the dedicated IBAN when used, else the
    ''' accounts in the general settings.
    ''' </summary>
    Public Shared Function TextoParaIBAN(acesso As AcessoServico) As String
        If acesso IsNot Nothing AndAlso acesso.UtilizaIBANdedicado AndAlso Not String.IsNullOrWhiteSpace(acesso.IBANdedicado) Then
            Return "IBAN: " & acesso.IBANdedicado.Trim()
        End If
        Try
            Dim srv As New Global.Faturacao.Services.ConfiguracoesGeraisService(Global.Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
            Dim conf = srv.GetConfiguracoesGerais()
            If conf Is Nothing OrElse conf.LstIBANs Is Nothing Then Return ""
            Dim linhas = conf.LstIBANs.Where(Function(x) x IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(x.Iban)).
                Select(Function(x) If(String.IsNullOrWhiteSpace(x.Banco), "", x.Banco.Trim() & " - ") & "IBAN: " & x.Iban.Trim()).ToList()
            Return String.Join(vbCrLf, linhas)
        Catch
            Return ""
        End Try
    End Function

    Public Shared Function ByteArrayToStream(dados As Byte()) As Stream
        Return New MemoryStream(If(dados, New Byte() {}))
    End Function
#End Region

#Region "PDF e Excel"
    ''' <summary>
    ''' Joins several PDFs into one, in list order.
    ''' </summary>
    Public Shared Function JuntarVariosPDFsNumSo(pdfs As List(Of Stream)) As Byte()
        Using saida As New PdfSharp.Pdf.PdfDocument()
            If pdfs IsNot Nothing Then
                For Each s In pdfs
                    If s Is Nothing Then Continue For
                    If s.CanSeek Then s.Position = 0
                    Using entrada = PdfSharp.Pdf.IO.PdfReader.Open(s, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                        For Each pagina As PdfSharp.Pdf.PdfPage In entrada.Pages
                            saida.AddPage(pagina)
                        Next
                    End Using
                Next
            End If
            If saida.PageCount = 0 Then saida.AddPage()
            Using ms As New MemoryStream()
                saida.Save(ms, False)
                Return ms.ToArray()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the first sheet of an Excel file (xls or xlsx). The first row gives the column
    ''' names.
    ''' </summary>
    Public Shared Function LerExcel(ficheiro As String, extensao As String) As DataTable
        Dim dt As New DataTable()
        Using fs = File.Open(ficheiro, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim leitor As Global.ExcelDataReader.IExcelDataReader
            If String.Equals(extensao, "xls", StringComparison.OrdinalIgnoreCase) Then
                leitor = Global.ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(fs)
            ElseIf String.Equals(extensao, "xlsx", StringComparison.OrdinalIgnoreCase) Then
                leitor = Global.ExcelDataReader.ExcelReaderFactory.CreateOpenXmlReader(fs)
            Else
                leitor = Global.ExcelDataReader.ExcelReaderFactory.CreateReader(fs)
            End If
            Using leitor
                Dim primeira As Boolean = True
                While leitor.Read()
                    If primeira Then
                        For i = 0 To leitor.FieldCount - 1
                            Dim nome = If(leitor.GetValue(i), "").ToString().Trim()
                            If nome = "" Then nome = "Coluna" & (i + 1)
                            Dim unico = nome
                            Dim n = 2
                            While dt.Columns.Contains(unico)
                                unico = nome & n
                                n += 1
                            End While
                            dt.Columns.Add(unico, GetType(String))
                        Next
                        primeira = False
                        Continue While
                    End If
                    Dim linha = dt.NewRow()
                    Dim vazia = True
                    For i = 0 To Math.Min(leitor.FieldCount, dt.Columns.Count) - 1
                        Dim v = leitor.GetValue(i)
                        If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                        Dim texto = If(TypeOf v Is Date, CDate(v).ToString("dd-MM-yyyy"), Convert.ToString(v, CultureInfo.CurrentCulture))
                        If texto.Trim() <> "" Then vazia = False
                        linha(i) = texto
                    Next
                    If Not vazia Then dt.Rows.Add(linha)
                End While
            End Using
        End Using
        Return dt
    End Function

    Private Shared Function EscapaXml(texto As String) As String
        If texto Is Nothing Then Return ""
        Dim sb As New StringBuilder()
        For Each c In texto
            Select Case c
                Case "&"c : sb.Append("&amp;")
                Case "<"c : sb.Append("&lt;")
                Case ">"c : sb.Append("&gt;")
                Case """"c : sb.Append("&quot;")
                Case Else
                    If AscW(c) < 32 AndAlso c <> vbTab AndAlso c <> vbCr AndAlso c <> vbLf Then Continue For
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Shared Function ENumero(valor As Object) As Boolean
        Return TypeOf valor Is Integer OrElse TypeOf valor Is Long OrElse TypeOf valor Is Short OrElse
               TypeOf valor Is Decimal OrElse TypeOf valor Is Double OrElse TypeOf valor Is Single
    End Function

    Private Shared Function TextoCelula(valor As Object) As String
        If valor Is Nothing OrElse TypeOf valor Is DBNull Then Return ""
        If TypeOf valor Is Date Then Return CDate(valor).ToString("dd-MM-yyyy")
        Return Convert.ToString(valor, CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' Excel 2007 workbook (xlsx) with the table's data, as Faturacao.Helpers.Utils does.
    ''' </summary>
    Public Shared Function ExportToNewByteArrayExcel2007(dt As DataTable) As Byte()
        Return Global.Faturacao.Helpers.Utils.ExportToNewByteArrayExcel2007(dt)
    End Function

    ''' <summary>
    ''' Excel workbook in XML 2003 format (SpreadsheetML), which Excel opens as .xls.
    ''' </summary>
    Public Shared Function ExportToNewByteArrayExcel_v1(dt As DataTable) As Byte()
        Dim sb As New StringBuilder()
        sb.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        sb.AppendLine("<?mso-application progid=""Excel.Sheet""?>")
        sb.AppendLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet"">")
        sb.AppendLine("<Worksheet ss:Name=""Folha1""><Table>")
        If dt IsNot Nothing Then
            sb.Append("<Row>")
            For Each col As DataColumn In dt.Columns
                sb.Append("<Cell><Data ss:Type=""String"">" & EscapaXml(col.ColumnName) & "</Data></Cell>")
            Next
            sb.AppendLine("</Row>")
            For Each row As DataRow In dt.Rows
                sb.Append("<Row>")
                For Each col As DataColumn In dt.Columns
                    Dim valor = row(col)
                    If ENumero(valor) Then
                        sb.Append("<Cell><Data ss:Type=""Number"">" & Convert.ToString(valor, CultureInfo.InvariantCulture) & "</Data></Cell>")
                    Else
                        sb.Append("<Cell><Data ss:Type=""String"">" & EscapaXml(TextoCelula(valor)) & "</Data></Cell>")
                    End If
                Next
                sb.AppendLine("</Row>")
            Next
        End If
        sb.AppendLine("</Table></Worksheet></Workbook>")
        Return New UTF8Encoding(False).GetBytes(sb.ToString())
    End Function
#End Region

#Region "Ficheiros"
    ''' <summary>
    ''' Extracts the zip into the given folder and returns each extracted file's name with its
    ''' date. The password is used only when not empty.
    ''' </summary>
    Public Shared Function DeCompress(ficheiroZip As String, pastaDestino As String, password As String) As Dictionary(Of String, Date)
        Dim resultado As New Dictionary(Of String, Date)
        Dim baseDestino = Path.GetFullPath(pastaDestino)
        If Not baseDestino.EndsWith(Path.DirectorySeparatorChar.ToString()) Then baseDestino &= Path.DirectorySeparatorChar
        Using zf As New ICSharpCode.SharpZipLib.Zip.ZipFile(File.OpenRead(ficheiroZip))
            If Not String.IsNullOrEmpty(password) Then zf.Password = password
            For Each entrada As ICSharpCode.SharpZipLib.Zip.ZipEntry In zf
                If Not entrada.IsFile Then Continue For
                Dim destino = Path.GetFullPath(Path.Combine(baseDestino, entrada.Name))
                If Not destino.StartsWith(baseDestino, StringComparison.OrdinalIgnoreCase) Then Continue For
                Directory.CreateDirectory(Path.GetDirectoryName(destino))
                Using origem = zf.GetInputStream(entrada), saida = File.Create(destino)
                    origem.CopyTo(saida)
                End Using
                File.SetLastWriteTime(destino, entrada.DateTime)
                resultado(entrada.Name) = entrada.DateTime
            Next
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Version (FileVersion) and build configuration (AssemblyConfiguration) of a dll.
    ''' </summary>
    Public Shared Function GetVersaoFicheiro(ficheiro As String) As Global.Faturacao.Helpers.WebAPIAtualizacao.Versao
        Dim versao As New Global.Faturacao.Helpers.WebAPIAtualizacao.Versao()
        Dim info = Diagnostics.FileVersionInfo.GetVersionInfo(ficheiro)
        versao.NumVersao = If(info.FileVersion, "")
        versao.Config = ""
        Try
            Dim bytes = File.ReadAllBytes(ficheiro)
            Dim asm = Reflection.Assembly.Load(bytes)
            Dim conf = asm.GetCustomAttributes(GetType(Reflection.AssemblyConfigurationAttribute), False)
            If conf.Length > 0 Then versao.Config = CType(conf(0), Reflection.AssemblyConfigurationAttribute).Configuration
        Catch
        End Try
        Return versao
    End Function
#End Region

#Region "Anos letivos, meses e combos"
    ''' <summary>
    ''' School year as a number (the calendar year it starts in): 2023, "2023" or "2023/2024" give 2023.
    ''' </summary>
    Public Shared Function GetAnoLetivo(anoLetivo As Object) As Integer
        If anoLetivo Is Nothing OrElse TypeOf anoLetivo Is DBNull Then Return 0
        If TypeOf anoLetivo Is String Then
            Dim m = Regex.Match(CStr(anoLetivo), "\d{4}")
            If m.Success Then Return CInt(m.Value)
            Return 0
        End If
        Return CInt(Math.Truncate(Convert.ToDecimal(anoLetivo, CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>
    ''' School year text: 2023 gives "2023/2024".
    ''' </summary>
    Public Shared Function GetAnoLetivoTexto(anoLetivo As Object) As String
        Dim ano = GetAnoLetivo(anoLetivo)
        If ano <= 0 Then Return ""
        Return ano & "/" & (ano + 1)
    End Function

    Private Shared ReadOnly Meses As String() = {"Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"}

    ''' <summary>
    ''' Month name (1 to 12) in Portuguese.
    ''' </summary>
    Public Shared Function NomeDoMes(mes As Object) As String
        Dim n As Integer
        If mes Is Nothing OrElse Not Integer.TryParse(Convert.ToString(mes, CultureInfo.InvariantCulture), n) Then Return ""
        If n < 1 OrElse n > 12 Then Return ""
        Return Meses(n - 1)
    End Function

    ''' <summary>
    ''' Month number from its name (ignoring case and accents: "marco" and "Março" give 3);
    ''' 0 for an unknown name.
    ''' </summary>
    Public Shared Function DevolveMesNumero(nomeMes As String) As Integer
        If String.IsNullOrWhiteSpace(nomeMes) Then Return 0
        Dim alvo = RemoveAccentsAndDiacriticsAndCase(nomeMes.Trim())
        For i = 0 To 11
            If RemoveAccentsAndDiacriticsAndCase(Meses(i)) = alvo Then Return i + 1
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Text without accents, in lower case (for searches).
    ''' </summary>
    Public Shared Function RemoveAccentsAndDiacriticsAndCase(texto As String) As String
        If texto Is Nothing Then Return ""
        Dim decomposto = texto.Normalize(NormalizationForm.FormD)
        Dim sb As New StringBuilder()
        For Each c In decomposto
            If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then sb.Append(c)
        Next
        Return sb.ToString().Normalize(NormalizationForm.FormC).ToLowerInvariant()
    End Function

    Private Class ItemCombo
        Public Property Valor As Integer
        Public Property Texto As String
        Public Sub New(valor As Integer, texto As String)
            Me.Valor = valor
            Me.Texto = texto
        End Sub
    End Class

    ''' <summary>
    ''' Fills the combo with the school years (value: the year; text: "2023/2024"), newest
    ''' first.
    ''' No year is left selected: the callers select theirs next, and that choice fires the
    ''' change handler even when it is the first year.
    ''' </summary>
    Public Shared Sub PreencheComboAnoLetivo(combo As ComboBox, anos As List(Of Integer), NIFEscola As String)
        Dim itens = If(anos, New List(Of Integer)).Distinct().OrderByDescending(Function(x) x).Select(Function(a) New ItemCombo(a, GetAnoLetivoTexto(a))).ToList()
        combo.DataSource = Nothing
        combo.DisplayMember = "Texto"
        combo.ValueMember = "Valor"
        combo.DataSource = itens
        combo.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Payment periodicities of the agenda (value: months per period; 0: none/all).
    ''' </summary>
    Public Shared Sub PreencheComboPeriodicidade(combo As ComboBox)
        Dim itens As New List(Of ItemCombo) From {
            New ItemCombo(0, ""),
            New ItemCombo(1, "Mensal"),
            New ItemCombo(3, "Trimestral"),
            New ItemCombo(6, "Semestral"),
            New ItemCombo(12, "Anual")
        }
        combo.DataSource = Nothing
        combo.DisplayMember = "Texto"
        combo.ValueMember = "Valor"
        combo.DataSource = itens
    End Sub
#End Region

#Region "Validadores das caixas de texto"
    ''' <summary>
    ''' Positive decimal number with the decimal mark of the program's culture (pt-PT: comma), as the
    ''' screens read it, e.g. 12,50.
    ''' </summary>
    Public Shared Function PositiveDecimal() As TextBoxValidation
        Return New TextBoxValidation("PositiveDecimal", "^" & NumeroDecimal() & "$", "Indique um valor numérico positivo.")
    End Function

    ''' <summary>
    ''' Positive or negative decimal number, e.g. -12,50.
    ''' </summary>
    Public Shared Function PositiveNegativeDecimal() As TextBoxValidation
        Return New TextBoxValidation("PositiveNegativeDecimal", "^-?" & NumeroDecimal() & "$", "Indique um valor numérico.")
    End Function

    ''' <summary>
    ''' Positive or negative decimal number, allowing an empty box.
    ''' </summary>
    Public Shared Function PositiveAndNegativeDecimal_V2() As TextBoxValidation
        Return New TextBoxValidation("PositiveAndNegativeDecimal_V2", "^(-?" & NumeroDecimal() & ")?$", "Indique um valor numérico.")
    End Function

    ''' <summary>
    ''' Positive whole number, allowing an empty box.
    ''' </summary>
    Public Shared Function PositiveIntegerComVazios() As TextBoxValidation
        Return New TextBoxValidation("PositiveIntegerComVazios", "^\d*$", "Indique um número inteiro positivo.")
    End Function

    ''' <summary>A number with the decimal mark of the program's culture, as a regular expression; the screens'
    ''' own zero texts ("0.00", "0.0000") read as zero in any culture.</summary>
    Private Shared Function NumeroDecimal() As String
        Return "(\d+(" & Regex.Escape(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) & "\d+)?|0\.0+)"
    End Function
#End Region

#Region "Dados para criar documentos"
    ''' <summary>
    ''' Warnings on student data that spoil the documents: invalid NIF, no address or no process
    ''' number (when it is the client code). An empty list: nothing to report.
    ''' </summary>
    Public Shared Function DetetaDadosInvalidosParaCriarDocs(cnnIdent As String, idAluno As Integer, NIFEscola As String) As List(Of String)
        Dim avisos As New List(Of String)
        Dim dt = Global.MilaLia.Core.SQL.Q(cnnIdent, "SELECT NFiscal, NumeroProcesso, RESIDENCIA FROM I_IdentAluno WHERE PK_IdentAluno = @IdAluno",
                                           Global.MilaLia.Core.SQL.Parameter("IdAluno", idAluno))
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            avisos.Add("O aluno não foi encontrado.")
            Return avisos
        End If
        Dim r = dt.Rows(0)
        Dim nif = If(IsDBNull(r("NFiscal")), "", CStr(r("NFiscal")).Trim())
        Dim numProcesso = If(IsDBNull(r("NumeroProcesso")), 0, CInt(r("NumeroProcesso")))
        Dim morada = If(IsDBNull(r("RESIDENCIA")), "", CStr(r("RESIDENCIA")).Trim())
        Dim txtEnt = Global.Faturacao.Web.ApplicationHelper.GetTxtEntidade(NIFEscola)
        If Global.Faturacao.Web.ApplicationHelper.IsNIF_NumProcessoCodigoCliente(NIFEscola) Then
            If numProcesso <= 0 Then avisos.Add("O aluno não tem número de processo.")
        ElseIf nif <> "" AndAlso nif <> "0" AndAlso Not ValidaNIF(nif, NIFEscola) Then
            avisos.Add("O " & txtEnt & " do aluno (" & nif & ") não é válido.")
        End If
        If morada = "" Then avisos.Add("O aluno não tem morada.")
        Return avisos
    End Function
#End Region

#Region "Limites da versão de teste"
    Private Const MaxProdutosTeste As Integer = 20
    Private Const MaxPlanosTeste As Integer = 5
    Private Const MaxAgendasTeste As Integer = 25
    Private Const MaxResponsaveisTeste As Integer = 25

    Private Shared Function AnoLetivoSessao() As Integer
        If HttpContext.Current IsNot Nothing AndAlso HttpContext.Current.Session IsNot Nothing Then
            Dim ano = Global.Faturacao.Web.SessionHelper.AnoLetivoInteiro
            If ano > 0 Then Return ano
        End If
        Return If(Date.Today.Month >= 9, Date.Today.Year, Date.Today.Year - 1)
    End Function

    ''' <summary>
    ''' In the trial version, at most 20 products (not annulled).
    ''' </summary>
    Public Shared ReadOnly Property TemPermissaoParaAdicionarProdutos As Boolean
        Get
            Dim api As New Global.Faturacao.API.V1.ArtigosServicos(Global.Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
            Dim artigos = api.GetDcArtigos(True)
            Dim total = If(artigos Is Nothing, 0, artigos.Values.Where(Function(a) Not a.Anulado).Count())
            Return total < MaxProdutosTeste
        End Get
    End Property

    ''' <summary>
    ''' In the trial version, at most 5 plans in the school year.
    ''' </summary>
    Public Shared Function TemPermissaoParaAdicionarPlanos() As Boolean
        Dim api As New Global.Faturacao.API.V1.PlanosDePagamento(Global.Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        Dim planos = api.GetAnoLetivo(AnoLetivoSessao())
        Return If(planos Is Nothing, 0, planos.Count) < MaxPlanosTeste
    End Function

    ''' <summary>
    ''' In the trial version, at most 25 agendas in the school year.
    ''' </summary>
    Public Shared Function TemPermissaoParaAdicionarAgendas() As Boolean
        Dim srv As New Global.Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim agendas = srv.GetAgendasAnoLetivo(AnoLetivoSessao())
        Return If(agendas Is Nothing, 0, agendas.Count) < MaxAgendasTeste
    End Function

    ''' <summary>
    ''' In the trial version, at most 25 guardians of students with an agenda in the school year.
    ''' </summary>
    Public Shared Function TemPermissaoParaAdicionarResponsaveis() As Boolean
        Dim srv As New Global.Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim agendas = srv.GetAgendasAnoLetivo(AnoLetivoSessao())
        If agendas Is Nothing OrElse agendas.Count = 0 Then Return True
        Dim api As New Global.Faturacao.API.V1.ResponsaveisFinanceiros(Global.Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        Dim responsaveis = api.GetResponsaveisAlunos(agendas.Select(Function(a) a.IdAluno).Distinct().ToList())
        Return If(responsaveis Is Nothing, 0, responsaveis.Count) < MaxResponsaveisTeste
    End Function
#End Region

End Class
