' The product's back end (replaces the Faturacao library): Faturacao.Services.FaturacaoService, direct-debit collections.
' Bank collection from the documents to collect (the client's/guardian's active mandate), checks of the bank
' accounts (IBAN/BIC) and the collection date, SEPA pain.008.001.02 file (text preview and file saved in the SEPA folder).
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Xml
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models
' (Faturacao.DBASE is not imported: its Bd module also has Q and X.)
Imports Faturacao.Servicos

Namespace Services

    Partial Public Class FaturacaoService

        ''' <summary>
        ''' Folder name joined onto the caller's base path by both CriaCaminhoSEPA and
        ''' GerarSepaCobranca, so the file is written into the folder that was just checked or
        ''' created.
        ''' </summary>
        Friend Const PastaSEPA As String = "FICHEIROS_SEPA"
        ''' <summary>Minimum days between sending the file and the collection date.</summary>
        Friend Const DiasMinimosCobranca As Integer = 10
        ''' <summary>
        ''' Used by the root element and by Elem for every child, so the whole document sits in one
        ''' default namespace and no child gets an empty xmlns declaration.
        ''' </summary>
        Friend Const NamespacePain008 As String = "urn:iso:std:iso:20022:tech:xsd:pain.008.001.02"

#Region "IBAN e BIC"

        ''' <summary>Valid IBAN: country, check digits and remainder 1 when divided by 97 (ISO 13616).</summary>
        Public Shared Function IBANValido(iban As String) As Boolean
            ' Null, empty or blank input is rejected before any work is done.
            If String.IsNullOrWhiteSpace(iban) Then Return False
            ' Spaces are removed and letters upper-cased, so "pt50 0002…" is checked the same way
            ' as "PT500002…".
            Dim s = iban.Replace(" ", "").ToUpper()
            ' 15 to 34 characters is the IBAN length range accepted across countries; anything
            ' outside it fails before the checksum.
            If s.Length < 15 OrElse s.Length > 34 Then Return False
            ' The first four characters must be a two-letter country code followed by two check
            ' digits.
            If Not Char.IsLetter(s(0)) OrElse Not Char.IsLetter(s(1)) OrElse Not Char.IsDigit(s(2)) OrElse Not Char.IsDigit(s(3)) Then Return False
            ' Portuguese IBANs have a fixed length of 25 characters.
            If s.StartsWith("PT") AndAlso s.Length <> 25 Then Return False
            ' ISO 13616 moves the country code and check digits to the end before computing the
            ' remainder.
            Dim rearranjado = s.Substring(4) & s.Substring(0, 4)
            Dim resto = 0
            ' The digit string can be far too long for any integer, so the remainder is folded one
            ' character at a time and never exceeds 96.
            For Each c In rearranjado
                Dim v As Integer
                If Char.IsDigit(c) Then
                    ' A digit is one decimal place: the running remainder is shifted by 10.
                    v = AscW(c) - 48
                    resto = (resto * 10 + v) Mod 97
                ElseIf c >= "A"c AndAlso c <= "Z"c Then
                    ' A letter stands for two digits, from A=10 to Z=35, so the running remainder
                    ' is shifted by 100. For example, "PT" at the end adds 25 and then 29.
                    v = AscW(c) - 55
                    resto = (resto * 100 + v) Mod 97
                Else
                    ' Any character other than A–Z or 0–9, such as punctuation, makes the IBAN
                    ' invalid.
                    Return False
                End If
            Next
            ' A correct IBAN leaves remainder 1; every other remainder means the check digits do
            ' not match.
            Return resto = 1
        End Function

        ''' <summary>Valid BIC/SWIFT: 8 or 11 characters (bank 4 letters, country 2 letters, location 2, branch 3).</summary>
        Public Shared Function BICValido(bic As String) As Boolean
            ' Blank input is rejected before the regex runs.
            If String.IsNullOrWhiteSpace(bic) Then Return False
            ' Surrounding spaces are trimmed and letters upper-cased; inner spaces are not
            ' removed, so "BANK PT PL" fails.
            Dim s = bic.Trim().ToUpper()
            ' Six letters (bank plus country), two alphanumerics for location, and an optional
            ' three-character branch. A length other than 8 or 11 fails the match.
            Return Text.RegularExpressions.Regex.IsMatch(s, "^[A-Z]{6}[A-Z0-9]{2}([A-Z0-9]{3})?$")
        End Function

#End Region

#Region "Mandatos"

        ''' <summary>Active mandates by NIF (API.V2.MandatosCliente).</summary>
        Private Shared Function MandatosAtivosPorNif(cnn As String) As IDictionary
            Dim api As Object = New API.V2.MandatosCliente(cnn)
            ' TryCast gives Nothing when the API does not return a dictionary; callers treat that
            ' as "no active mandates".
            Return TryCast(api.GetDcNifsAtivos(), IDictionary)
        End Function

        ''' <summary>All mandates (API.V2.MandatosCliente), indexed by id and by mandate reference.</summary>
        Private Shared Function MandatosPorId(cnn As String) As IDictionary
            Dim api As Object = New API.V2.MandatosCliente(cnn)
            ' The source dictionary's keys are not reused; the result is re-keyed below.
            Dim origem = TryCast(api.GetDcIdStrMandato(), IDictionary)
            Dim dic As New Hashtable()
            If origem Is Nothing Then Return dic
            For Each m In origem.Values
                Dim id = LeTexto(m, "Id")
                ' An id of "0" counts as no id. An id key always overwrites, so a numeric id wins
                ' over a reference text that happens to be equal.
                If id <> "" AndAlso id <> "0" Then dic(id) = m
                Dim ref = LeTexto(m, "GetMandatoStr")
                ' The reference key is added only when that key is still free, so it never
                ' replaces an entry already stored under the same text.
                If ref <> "" AndAlso Not dic.ContainsKey(ref) Then dic(ref) = m
            Next
            Return dic
        End Function

        ''' <summary>
        ''' Key stored on each remittance line; it falls back to the reference text in the same way
        ''' MandatosPorId indexes, so the lookup in GeraXmlSepa finds the mandate by either key.
        ''' </summary>
        Private Shared Function IdMandato(mandato As Object) As String
            Dim id = LeTexto(mandato, "Id")
            If id = "" OrElse id = "0" Then id = LeTexto(mandato, "GetMandatoStr")
            Return id
        End Function

        ''' <summary>
        ''' Reverse preference of IdMandato: the reference text first, then the id. This is what the
        ''' file sends as MndtId.
        ''' </summary>
        Private Shared Function ReferenciaMandato(mandato As Object) As String
            Dim s = LeTexto(mandato, "GetMandatoStr")
            If s = "" Then s = LeTexto(mandato, "Id")
            Return s
        End Function

#End Region

#Region "Remessa"

        ''' <summary>Checks that each NIF has an active mandate with a valid IBAN and BIC. Returns the errors found.</summary>
        Public Function ValidaContasBancarias(ListaNIFs As List(Of String), CnnStr As String) As List(Of String)
            Dim erros As New List(Of String)
            ' Looked up once for the whole list, not once per NIF.
            Dim mandatos = MandatosAtivosPorNif(CnnStr)
            ' A Nothing list is treated as empty, blank NIFs are skipped, and duplicates are
            ' checked only once.
            For Each nif In If(ListaNIFs, New List(Of String)).Where(Function(x) Not String.IsNullOrWhiteSpace(x)).Distinct()
                ' When the API returned no dictionary, every NIF is reported as having no active
                ' mandate.
                If mandatos Is Nothing OrElse Not mandatos.Contains(nif) Then
                    erros.Add("O NIF " & nif & " não tem mandato ativo.")
                    Continue For
                End If
                Dim m = mandatos(nif)
                Dim iban = LeTexto(m, "IBAN")
                Dim bic = LeTexto(m, "BIC")
                ' The IBAN and BIC checks are independent, so one NIF can add two errors.
                If Not IBANValido(iban) Then erros.Add("O NIF " & nif & " tem o IBAN inválido: " & iban)
                If Not BICValido(bic) Then erros.Add("O NIF " & nif & " tem o BIC/SWIFT inválido: " & bic)
            Next
            Return erros
        End Function

        ''' <summary>Bank collection with one line per document to collect (with the guardian's or client's active mandate).
        ''' The collection date is the documents' latest due date, and at least 10 days from now (the SEPA file
        ''' must reach the bank between 14 and 10 days before the collection).</summary>
        Public Function CriaRemessaComBaseDocumentos(Documentos As List(Of Documento), Ano As Integer, CnnStr As String,
                                                     Optional DadosAcesso As Object = Nothing) As RemessaBancaria
            Dim rem_ As New RemessaBancaria()
            ' The remittance date is today; the collection date is computed separately below.
            rem_.DataRemessa = Date.Today
            rem_.LinhasRem = New List(Of LinhasRemessasBanc)
            Dim mandatos = MandatosAtivosPorNif(CnnStr)
            ' The starting point is today plus the minimum days; the due dates below can only move
            ' it later.
            Dim dataCobranca = Date.Today.AddDays(DiasMinimosCobranca)
            For Each doc In If(Documentos, New List(Of Documento))
                If doc Is Nothing Then Continue For
                Dim nifCliente = If(doc.Cliente Is Nothing, "", doc.Cliente.Nif)
                Dim m As Object = Nothing
                If mandatos IsNot Nothing Then
                    ' The guardian's mandate is preferred. The client's mandate is used only when
                    ' the guardian's NIF is empty or has no active mandate.
                    If Not String.IsNullOrEmpty(doc.NifResponsavel) AndAlso mandatos.Contains(doc.NifResponsavel) Then
                        m = mandatos(doc.NifResponsavel)
                    ElseIf Not String.IsNullOrEmpty(nifCliente) AndAlso mandatos.Contains(nifCliente) Then
                        m = mandatos(nifCliente)
                    End If
                End If
                Dim l As New LinhasRemessasBanc()
                l.IDDocOrig = If(doc.IDdoc, "")
                l.TipoDocOrig = If(doc.TipoDocumento, "")
                l.SerieOrig = If(doc.Serie, "")
                Dim numero As Integer = 0
                ' A number that is missing or not numeric leaves NumeroOrig at 0 instead of
                ' failing.
                Integer.TryParse(Convert.ToString(doc.Numero), numero)
                l.NumeroOrig = numero
                ' The same guardian-first order as above, but without checking for a mandate. A
                ' line can therefore carry the guardian's NIF with the client's mandate.
                l.NIF = If(String.IsNullOrEmpty(doc.NifResponsavel), nifCliente, doc.NifResponsavel)
                l.NomeCliente = If(doc.Cliente Is Nothing, "", doc.Cliente.Nome)
                ' The pending value is used only when it lies strictly between 0 and the total.
                ' With a total of 100, a pending value of 40 gives 40, while 0 or 100 gives 100.
                l.TotalDocumento = Math.Round(If(doc.ValorPendente > 0 AndAlso doc.ValorPendente < doc.TotalDocumento, doc.ValorPendente, doc.TotalDocumento), 2)
                ' The line carries its mandate's send state: FRST until the mandate's first collection, RCUR after it.
                l.EstadoCobranca = If(m Is Nothing, "", If(LeTexto(m, "EstadoEnvio") = "RCUR", "RCUR", "FRST"))
                If m IsNot Nothing Then
                    ' Fields are set by name through Atribui. The mandate key comes from
                    ' IdMandato, so GeraXmlSepa can find it again through MandatosPorId.
                    Atribui(l, "Mandato", IdMandato(m))
                    ' The IBAN is normalised the same way IBANValido reads it, with spaces removed
                    ' and letters upper-cased.
                    Atribui(l, "IBAN", LeTexto(m, "IBAN").Replace(" ", "").ToUpper())
                    Atribui(l, "SwiftBIC", LeTexto(m, "BIC").Trim().ToUpper())
                    Dim nomeMandato = LeTexto(m, "NomeCliente")
                    ' The mandate's holder name replaces the client's name as the debtor name, but
                    ' only when it is not empty.
                    If nomeMandato <> "" Then l.NomeCliente = nomeMandato
                Else
                    ' The line is still added with an empty mandate; ValidaDataCobranca reports it
                    ' later rather than it being dropped here.
                    Atribui(l, "Mandato", "")
                End If
                ' For example, "FT A/12". This value becomes the EndToEndId in the SEPA file.
                Atribui(l, "Referencia", l.TipoDocOrig & " " & l.SerieOrig & "/" & l.NumeroOrig)
                ' The latest due date wins. If today plus 10 is earlier than a due date 25 days
                ' away, the collection date becomes that due date, with its time part dropped.
                If doc.DataVencimento > dataCobranca Then dataCobranca = doc.DataVencimento.Date
                rem_.LinhasRem.Add(l)
            Next
            rem_.DataCobranca = dataCobranca
            ' The sum of the already-rounded line values, rounded once more to two decimals.
            rem_.ValorTotal = Math.Round(rem_.LinhasRem.Sum(Function(x) x.TotalDocumento), 2)
            Return rem_
        End Function

        ''' <summary>Checks the collection date: at least 2 days after today and not before the documents' due date,
        ''' and every line must have a mandate. Documents with errors go to <paramref name="DocsInvalidos"/>.</summary>
        Public Function ValidaDataCobranca(Remessa As RemessaBancaria, CnnStr As String, DocsInvalidos As List(Of String)) As List(Of String)
            Dim erros As New List(Of String)
            ' A missing remittance yields no errors at all.
            If Remessa Is Nothing Then Return erros
            ' A Nothing list is replaced only locally, so a caller that passed Nothing receives no
            ' invalid ids back.
            If DocsInvalidos Is Nothing Then DocsInvalidos = New List(Of String)
            Dim dataCobranca = Remessa.DataCobranca.Date
            ' Only two days of margin are checked here, which is looser than the ten-day default
            ' chosen in CriaRemessaComBaseDocumentos.
            If dataCobranca < Date.Today.AddDays(2) Then
                erros.Add("A data de cobrança (" & dataCobranca.ToString("dd-MM-yyyy") & ") tem de ser pelo menos 2 dias depois de hoje.")
            End If
            Dim ids = Remessa.LinhasRem.Select(Function(l) l.IDDocOrig).Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct().ToArray()
            Dim vencimentos As New Dictionary(Of String, Date)
            If ids.Length > 0 Then
                ' One query covers all lines, with the id array bound as @p0. A document without a
                ' due date falls back to its document date.
                For Each r As DataRow In BaseDados.Q(CnnStr, "SELECT id_doc, COALESCE(data_vencimento, data_doc) AS venc FROM ws_documentos WHERE id_doc = ANY(@p0)", ids).Rows
                    vencimentos(Val(r, "id_doc", "")) = Val(r, "venc", Date.MinValue)
                Next
            End If
            For Each l In Remessa.LinhasRem
                Dim nome = l.GetNomeDocOrigem
                ' The checks run in order and Continue For stops at the first failure, so each
                ' line adds at most one error of these two kinds.
                If String.IsNullOrEmpty(CStr(l.Mandato)) Then
                    erros.Add("O documento " & nome & " (NIF " & l.NIF & ") não tem mandato ativo.")
                    DocsInvalidos.Add(l.IDDocOrig)
                    Continue For
                End If
                If l.TotalDocumento <= 0 Then
                    erros.Add("O documento " & nome & " não tem valor a cobrar.")
                    DocsInvalidos.Add(l.IDDocOrig)
                    Continue For
                End If
                Dim venc As Date
                ' The due-date check runs only when the document was found by the query. Both
                ' sides are compared as dates without time.
                If vencimentos.TryGetValue(l.IDDocOrig, venc) AndAlso venc.Date > dataCobranca Then
                    erros.Add("O documento " & nome & " vence a " & venc.ToString("dd-MM-yyyy") & ", depois da data de cobrança " & dataCobranca.ToString("dd-MM-yyyy") & ".")
                    DocsInvalidos.Add(l.IDDocOrig)
                End If
            Next
            Return erros
        End Function

#End Region

#Region "Ficheiro SEPA"

        ''' <summary>SEPA text: only the allowed basic Latin characters, no accents, at most <paramref name="max"/>.</summary>
        Friend Shared Function TextoSEPA(texto As String, max As Integer) As String
            If texto Is Nothing Then Return ""
            ' Form D splits each accented letter into its base letter and a combining mark.
            Dim norm = texto.Normalize(NormalizationForm.FormD)
            Dim sb As New StringBuilder()
            For Each c In norm
                ' Dropping the marks turns "ção" into "cao".
                If Globalization.CharUnicodeInfo.GetUnicodeCategory(c) = Globalization.UnicodeCategory.NonSpacingMark Then Continue For
                ' Letters, digits and this punctuation set are kept; every other character is
                ' dropped.
                If Char.IsLetterOrDigit(c) OrElse "/-?:().,'+ ".IndexOf(c) >= 0 Then
                    ' Letters outside ASCII that have no base Latin form, such as Greek letters,
                    ' become spaces instead of being dropped.
                    sb.Append(If(AscW(c) < 128, c, " "c))
                End If
            Next
            Dim s = sb.ToString().Trim()
            ' The text is trimmed before the cut, and the cut is made in characters.
            If s.Length > max Then s = s.Substring(0, max)
            Return s
        End Function

        Private Shared Function Valor(v As Double) As String
            ' The invariant culture always gives a point as the decimal separator, so 12.5 becomes
            ' "12.50" whatever the server's locale.
            Return Math.Round(v, 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Message identification: the school's NIF + date/time (at most 35 characters).</summary>
        Private Shared Function NovoMsgId(nifEscola As String, remessa As RemessaBancaria) As String
            ' For example, with a nine-digit NIF, "DD" plus the NIF plus the 14-digit timestamp
            ' plus "-" is 26 characters. Only the remittance Id's digits can push the result past
            ' 35, and TextoSEPA then cuts it.
            Dim s = "DD" & If(nifEscola, "") & Date.Now.ToString("yyyyMMddHHmmss") & "-" & remessa.Id
            Return TextoSEPA(s, 35)
        End Function

        ''' <summary>pain.008.001.02 XML of the collection (one PmtInf block per sequence type FRST/RCUR).</summary>
        Friend Function GeraXmlSepa(Remessa As RemessaBancaria, CnnStr As String, NifEscola As String, ByRef MsgId As String) As String
            ' The creditor record is always read with id 1.
            Dim credor As Object = New API.V2.DadosDoCredor(CnnStr).Get(1)
            Dim nomeCredor = TextoSEPA(LeTexto(credor, "NomeCredor"), 70)
            Dim idCredor = LeTexto(credor, "NumSEPA")
            ' The SEPA number is preferred; IdCredor is used only when it is empty.
            If idCredor = "" Then idCredor = LeTexto(credor, "IdCredor")
            Dim ibanCredor = LeTexto(credor, "IBAN").Replace(" ", "").ToUpper()
            Dim bicCredor = LeTexto(credor, "BIC").Trim().ToUpper()
            ' All mandates are indexed, not only the active ones, so a line keeps its mandate data
            ' even if the mandate is no longer active.
            Dim mandatos = MandatosPorId(CnnStr)

            ' Assigned before the document is built, so the caller's ByRef variable holds the same
            ' id that appears in MsgId and in every PmtInfId.
            MsgId = NovoMsgId(NifEscola, Remessa)
            ' Lines with zero or negative values are left out, so the header's NbOfTxs and CtrlSum
            ' match the transactions actually written.
            Dim linhas = Remessa.LinhasRem.Where(Function(l) l.TotalDocumento > 0).ToList()
            Dim ns = NamespacePain008
            Dim doc As New XmlDocument()
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
            Dim raiz = doc.CreateElement("Document", ns)
            ' Declares the xsi prefix on the root; no xsi attribute is written anywhere else.
            raiz.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            doc.AppendChild(raiz)
            Dim inic = Elem(doc, raiz, "CstmrDrctDbtInitn")
            Dim grp = Elem(doc, inic, "GrpHdr")
            Elem(doc, grp, "MsgId", MsgId)
            ' Local time without a zone offset.
            Elem(doc, grp, "CreDtTm", Date.Now.ToString("yyyy-MM-ddTHH:mm:ss"))
            Elem(doc, grp, "NbOfTxs", linhas.Count.ToString())
            Elem(doc, grp, "CtrlSum", Valor(linhas.Sum(Function(l) l.TotalDocumento)))
            Elem(doc, Elem(doc, grp, "InitgPty"), "Nm", nomeCredor)

            ' The sequence type follows each line's send state (its mandate's at the time of the collection).
            Dim grupos = linhas.GroupBy(Function(l) If(l.EstadoCobranca = "RCUR", "RCUR", "FRST"))
            ' Numbers the blocks so each PmtInfId is MsgId-1, MsgId-2 and so on.
            Dim nBloco = 0
            For Each g In grupos
                nBloco += 1
                Dim pmt = Elem(doc, inic, "PmtInf")
                Elem(doc, pmt, "PmtInfId", TextoSEPA(MsgId & "-" & nBloco, 35))
                Elem(doc, pmt, "PmtMtd", "DD")
                Elem(doc, pmt, "BtchBookg", "true")
                Elem(doc, pmt, "NbOfTxs", g.Count().ToString())
                Elem(doc, pmt, "CtrlSum", Valor(g.Sum(Function(l) l.TotalDocumento)))
                Dim tp = Elem(doc, pmt, "PmtTpInf")
                Elem(doc, Elem(doc, tp, "SvcLvl"), "Cd", "SEPA")
                Elem(doc, Elem(doc, tp, "LclInstrm"), "Cd", "CORE")
                Elem(doc, tp, "SeqTp", g.Key)
                ' Every block carries the same requested collection date.
                Elem(doc, pmt, "ReqdColltnDt", Remessa.DataCobranca.ToString("yyyy-MM-dd"))
                Elem(doc, Elem(doc, pmt, "Cdtr"), "Nm", nomeCredor)
                Elem(doc, Elem(doc, Elem(doc, pmt, "CdtrAcct"), "Id"), "IBAN", ibanCredor)
                Elem(doc, Elem(doc, Elem(doc, pmt, "CdtrAgt"), "FinInstnId"), "BIC", bicCredor)
                Elem(doc, pmt, "ChrgBr", "SLEV")
                Dim othr = Elem(doc, Elem(doc, Elem(doc, Elem(doc, pmt, "CdtrSchmeId"), "Id"), "PrvtId"), "Othr")
                Elem(doc, othr, "Id", idCredor)
                Elem(doc, Elem(doc, othr, "SchmeNm"), "Prtry", "SEPA")
                For Each l In g
                    Dim m As Object = Nothing
                    Dim idm = CStr(l.Mandato)
                    ' The line's Mandato holds the IdMandato key, which MandatosPorId indexes
                    ' under both id and reference. If nothing matches, the stored value is sent as
                    ' it is.
                    If mandatos IsNot Nothing AndAlso idm <> "" AndAlso mandatos.Contains(idm) Then m = mandatos(idm)
                    Dim tx = Elem(doc, pmt, "DrctDbtTxInf")
                    ' The fallbacks run from the line reference, to the document id, to the
                    ' document name.
                    Elem(doc, Elem(doc, tx, "PmtId"), "EndToEndId", TextoSEPA(If(l.Referencia <> "", l.Referencia, If(l.IDDocOrig = "", l.GetNomeDocOrigem, l.IDDocOrig)), 35))
                    Dim amt = Elem(doc, tx, "InstdAmt", Valor(l.TotalDocumento))
                    amt.SetAttribute("Ccy", "EUR")
                    Dim mnd = Elem(doc, Elem(doc, tx, "DrctDbtTx"), "MndtRltdInf")
                    ' The reference text is preferred for MndtId when the mandate is found.
                    Elem(doc, mnd, "MndtId", TextoSEPA(If(m Is Nothing, idm, ReferenciaMandato(m)), 35))
                    ' A missing mandate or signature date gives today, and so does Date.MinValue
                    ' at the next line.
                    Dim dataAss = If(m Is Nothing, Date.Today, CDate(Le(m, "DataAssinatura", Date.Today)))
                    If dataAss = Date.MinValue Then dataAss = Date.Today
                    Elem(doc, mnd, "DtOfSgntr", dataAss.ToString("yyyy-MM-dd"))
                    ' The BIC and IBAN come from the line as filled at creation, not re-read from
                    ' the current mandate.
                    Elem(doc, Elem(doc, Elem(doc, tx, "DbtrAgt"), "FinInstnId"), "BIC", CStr(l.SwiftBIC))
                    Elem(doc, Elem(doc, tx, "Dbtr"), "Nm", TextoSEPA(l.NomeCliente, 70))
                    Elem(doc, Elem(doc, Elem(doc, tx, "DbtrAcct"), "Id"), "IBAN", CStr(l.IBAN))
                    Elem(doc, Elem(doc, tx, "RmtInf"), "Ustrd", TextoSEPA(l.GetNomeDocOrigem, 140))
                Next
            Next
            ' A plain StringWriter reports UTF-16, which XmlWriter would put into the declaration.
            ' This writer reports UTF-8 without a BOM, so the declaration says UTF-8.
            Using sw As New Utf8StringWriter()
                Using xw = XmlWriter.Create(sw, New XmlWriterSettings With {.Indent = True, .Encoding = New UTF8Encoding(False)})
                    doc.Save(xw)
                End Using
                Return sw.ToString()
            End Using
        End Function

        ''' <summary>
        ''' Only overrides Encoding, so that XmlWriter writes encoding="utf-8" while the text still
        ''' goes into a string.
        ''' </summary>
        Private Class Utf8StringWriter
            Inherits StringWriter
            Public Overrides ReadOnly Property Encoding As Encoding
                Get
                    Return New UTF8Encoding(False)
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Every element is created in the pain.008 namespace. Text is set only when given, so
        ''' container elements stay empty until children are appended.
        ''' </summary>
        Private Shared Function Elem(doc As XmlDocument, pai As XmlElement, nome As String, Optional texto As String = Nothing) As XmlElement
            Dim e = doc.CreateElement(nome, NamespacePain008)
            If texto IsNot Nothing Then e.InnerText = texto
            pai.AppendChild(e)
            Return e
        End Function

        ''' <summary>SEPA XML of the collection, not saved (to check before creating the collection).</summary>
        Public Function GerarSepaXMLCobrancaPrevisao(Remessa As RemessaBancaria, CnnStr As String, Optional NifEscola As String = "") As String
            ' The MsgId is discarded. Nothing is written to disk or to the database.
            Dim msgId As String = ""
            Return GeraXmlSepa(Remessa, CnnStr, NifEscola, msgId)
        End Function

        ''' <summary>Creates (if needed) the SEPA files folder under the given path.</summary>
        Public Function CriaCaminhoSEPA(CaminhoBase As String) As Boolean
            Try
                If String.IsNullOrWhiteSpace(CaminhoBase) Then Return False
                Dim pasta = Path.Combine(CaminhoBase, PastaSEPA)
                If Not Directory.Exists(pasta) Then Directory.CreateDirectory(pasta)
                ' The result reflects whether the folder actually exists after the attempt.
                Return Directory.Exists(pasta)
            Catch
                ' Any exception, such as a bad path or no permission, becomes False; the caller
                ' decides whether to throw.
                Return False
            End Try
        End Function

        ''' <summary>Generates and saves the collection's SEPA file in the SEPA folder, logs it and returns its data (MsgId, name, path).</summary>
        Public Function GerarSepaCobranca(Remessa As RemessaBancaria, CaminhoBase As String, CnnStr As String, NifEscola As String) As DBASE.Services.Agendas.FicheiroSEPA
            Dim msgId As String = ""
            ' The XML is built before the folder is touched, so an error while building leaves
            ' neither a folder nor a file.
            Dim xml = GeraXmlSepa(Remessa, CnnStr, NifEscola, msgId)
            If Not CriaCaminhoSEPA(CaminhoBase) Then Throw New IOException("Não foi possível criar a pasta dos ficheiros SEPA em " & CaminhoBase)
            ' For example, "SEPA_DD_<NIF>_15_<timestamp>.xml". An empty NIF leaves a double
            ' underscore.
            Dim nome = "SEPA_DD_" & If(NifEscola, "") & "_" & Remessa.Id & "_" & Date.Now.ToString("yyyyMMddHHmmss") & ".xml"
            Dim caminho = Path.Combine(Path.Combine(CaminhoBase, PastaSEPA), nome)
            ' Written as UTF-8 without a BOM, matching the encoding declared inside the XML.
            File.WriteAllText(caminho, xml, New UTF8Encoding(False))
            ' The file is logged after it is written, with the full XML kept in the row; the new
            ' row id is returned and stored below.
            Dim idFicheiro = CInt(BaseDados.Escalar(CnnStr, "INSERT INTO ficheiros_sepa_gerados (id_remessa, msg_id, nome_ficheiro, caminho, xml, nif_escola) " &
                                                  "VALUES (@p0, @p1, @p2, @p3, @p4, @p5) RETURNING id", Remessa.Id, msgId, nome, caminho, xml, If(NifEscola, "")))
            ' The saved collection points to its file (API.V2.RemessasBanco).
            If Remessa.Id > 0 Then
                ' Only a remittance that is already saved (Id greater than 0) is linked to its
                ' file.
                Remessa.IdFicheiro = idFicheiro
                ' The type is found by name, ignoring case and without throwing. If it is absent,
                ' the save is skipped and only the in-memory IdFicheiro changes.
                Dim tipoRem = GetType(FaturacaoService).Assembly.GetType("Faturacao.API.V2.RemessasBanco", False, True)
                ' A late-bound Save call on an instance built with the connection string.
                If tipoRem IsNot Nothing Then CallByName(Activator.CreateInstance(tipoRem, CnnStr), "Save", CallType.Method, Remessa)
            End If
            ' Fields are set by name through Atribui. Both Xml and Ficheiro receive the same XML
            ' text.
            Dim f = Novo(Of DBASE.Services.Agendas.FicheiroSEPA)()
            Atribui(f, "Id", idFicheiro)
            Atribui(f, "MsgId", msgId)
            Atribui(f, "NomeFicheiro", nome)
            Atribui(f, "PathFile", caminho)
            Atribui(f, "IdRemessa", Remessa.Id)
            Atribui(f, "Xml", xml)
            Atribui(f, "Ficheiro", xml)
            Atribui(f, "DataCriacao", Date.Now)
            Return f
        End Function

#End Region

    End Class

End Namespace
