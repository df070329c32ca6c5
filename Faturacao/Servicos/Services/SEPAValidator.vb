' The product's back end (replaces the Faturacao library): Faturacao.Services.SEPAValidator.
' Checks a SEPA direct-debit file (pain.008.001.02) field by field: structure, identifications, number of
' transactions and control sums, dates, amounts, IBAN/BIC, mandates and allowed characters.
' The result comes in the MostraResultados event (sender = the errors' text, one per line; "" with no errors;
' Nothing if it could not be checked).
Imports System.Globalization
Imports System.IO
Imports System.Xml

Namespace Services

    ''' <summary>
    ''' Validation keeps no state: Valida is Shared and returns the error list directly, while the
    ''' two instance methods only wrap it and report through the event.
    ''' </summary>
    Public Class SEPAValidator

        ''' <summary>
        ''' EventArgs carries nothing here; the whole result is in sender, so handlers must cast it
        ''' to String and tell Nothing apart from "".
        ''' </summary>
        Public Event MostraResultados(sender As Object, e As EventArgs)

        ''' <summary>Checks the SEPA file at the given path.</summary>
        Public Sub ValidarSEPA(Ficheiro As String)
            ' A missing or empty path is reported as Nothing rather than as an error message, so
            ' the caller sees the file as not checkable rather than invalid.
            If String.IsNullOrEmpty(Ficheiro) OrElse Not File.Exists(Ficheiro) Then
                RaiseEvent MostraResultados(Nothing, EventArgs.Empty)
                Exit Sub
            End If
            ValidarSEPA_XML(File.ReadAllText(Ficheiro))
        End Sub

        ''' <summary>Checks the SEPA XML text.</summary>
        Public Sub ValidarSEPA_XML(Xml As String)
            Dim resultado As String
            ' Any exception that escapes Valida turns the result into Nothing; malformed XML does
            ' not end up here because Valida catches XmlException itself and reports it as an
            ' error.
            Try
                resultado = String.Join(vbCrLf, Valida(Xml))
            Catch ex As Exception
                resultado = Nothing
            End Try
            RaiseEvent MostraResultados(resultado, EventArgs.Empty)
        End Sub

        ''' <summary>List of the errors found in the XML (empty when it is valid).</summary>
        Public Shared Function Valida(Xml As String) As List(Of String)
            Dim erros As New List(Of String)
            If String.IsNullOrWhiteSpace(Xml) Then
                erros.Add("O ficheiro SEPA está vazio.")
                Return erros
            End If
            Dim doc As New XmlDocument()
            Try
                doc.LoadXml(Xml)
            Catch ex As XmlException
                erros.Add("O ficheiro SEPA não é um XML válido: " & ex.Message)
                Return erros
            End Try
            ' Every XPath below uses the p prefix bound to the pain.008 namespace; unprefixed
            ' names would not match elements that sit in a default namespace.
            Dim ns As New XmlNamespaceManager(doc.NameTable)
            ns.AddNamespace("p", FaturacaoService.NamespacePain008)
            If doc.DocumentElement Is Nothing OrElse doc.DocumentElement.LocalName <> "Document" OrElse doc.DocumentElement.NamespaceURI <> FaturacaoService.NamespacePain008 Then
                erros.Add("O ficheiro não é uma mensagem pain.008.001.02 (Document/" & FaturacaoService.NamespacePain008 & ").")
                Return erros
            End If
            Dim grp = doc.SelectSingleNode("/p:Document/p:CstmrDrctDbtInitn/p:GrpHdr", ns)
            If grp Is Nothing Then
                erros.Add("Falta o cabeçalho do grupo (GrpHdr).")
                Return erros
            End If
            ' Texto turns a missing element into "", so ValidaId reports an absent MsgId as
            ' missing instead of failing.
            Dim msgId = Texto(grp, "p:MsgId", ns)
            ValidaId(erros, "MsgId", msgId, 35)
            Dim cre = Texto(grp, "p:CreDtTm", ns)
            Dim dtCre As Date
            ' The parse is exact, so a value with fractional seconds or a time-zone suffix fails
            ' even if it is otherwise well formed.
            If Not Date.TryParseExact(cre, "yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, dtCre) Then erros.Add("A data de criação (CreDtTm) é inválida: " & cre)
            If Texto(grp, "p:InitgPty/p:Nm", ns) = "" Then erros.Add("Falta o nome da entidade que inicia a cobrança (InitgPty/Nm).")

            ' The header totals are checked against every DrctDbtTxInf in the whole document. Each
            ' block below is checked only against its own children, so a transaction outside a
            ' PmtInf counts in the header but in no block.
            Dim txs = doc.SelectNodes("//p:DrctDbtTxInf", ns)
            ValidaTotais(erros, "Cabeçalho", Texto(grp, "p:NbOfTxs", ns), Texto(grp, "p:CtrlSum", ns), txs, ns)

            Dim blocos = doc.SelectNodes("/p:Document/p:CstmrDrctDbtInitn/p:PmtInf", ns)
            If blocos.Count = 0 Then erros.Add("Não existem blocos de pagamento (PmtInf).")
            For Each pmt As XmlNode In blocos
                Dim idBloco = Texto(pmt, "p:PmtInfId", ns)
                ValidaId(erros, "PmtInfId", idBloco, 35)
                If Texto(pmt, "p:PmtMtd", ns) <> "DD" Then erros.Add("Bloco " & idBloco & ": o método de pagamento (PmtMtd) tem de ser DD.")
                ValidaTotais(erros, "Bloco " & idBloco, Texto(pmt, "p:NbOfTxs", ns), Texto(pmt, "p:CtrlSum", ns), pmt.SelectNodes("p:DrctDbtTxInf", ns), ns)
                If Texto(pmt, "p:PmtTpInf/p:SvcLvl/p:Cd", ns) <> "SEPA" Then erros.Add("Bloco " & idBloco & ": o nível de serviço tem de ser SEPA.")
                Dim instr = Texto(pmt, "p:PmtTpInf/p:LclInstrm/p:Cd", ns)
                If instr <> "CORE" AndAlso instr <> "B2B" Then erros.Add("Bloco " & idBloco & ": o instrumento (LclInstrm) tem de ser CORE ou B2B.")
                Dim seq = Texto(pmt, "p:PmtTpInf/p:SeqTp", ns)
                ' The match is exact and case-sensitive, so "frst" is rejected.
                If Not {"FRST", "RCUR", "OOFF", "FNAL"}.Contains(seq) Then erros.Add("Bloco " & idBloco & ": o tipo de sequência (SeqTp) é inválido: " & seq)
                Dim dataCob = Texto(pmt, "p:ReqdColltnDt", ns)
                Dim dc As Date
                If Not Date.TryParseExact(dataCob, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, dc) Then
                    erros.Add("Bloco " & idBloco & ": a data de cobrança (ReqdColltnDt) é inválida: " & dataCob)
                End If
                ValidaNome(erros, "Bloco " & idBloco & ": nome do credor", Texto(pmt, "p:Cdtr/p:Nm", ns))
                Dim ibanCredor = Texto(pmt, "p:CdtrAcct/p:Id/p:IBAN", ns)
                If Not FaturacaoService.IBANValido(ibanCredor) Then erros.Add("Bloco " & idBloco & ": o IBAN do credor é inválido: " & ibanCredor)
                Dim bicCredor = Texto(pmt, "p:CdtrAgt/p:FinInstnId/p:BIC", ns)
                If Not FaturacaoService.BICValido(bicCredor) Then erros.Add("Bloco " & idBloco & ": o BIC do credor é inválido: " & bicCredor)
                Dim ci = Texto(pmt, "p:CdtrSchmeId/p:Id/p:PrvtId/p:Othr/p:Id", ns)
                ' For the creditor identifier, only presence and the 35-character limit are
                ' checked; its characters do not go through TextoSEPA.
                If ci = "" Then
                    erros.Add("Bloco " & idBloco & ": falta o identificador do credor SEPA.")
                ElseIf ci.Length > 35 Then
                    erros.Add("Bloco " & idBloco & ": o identificador do credor SEPA tem mais de 35 carateres.")
                End If
                For Each tx As XmlNode In pmt.SelectNodes("p:DrctDbtTxInf", ns)
                    Dim e2e = Texto(tx, "p:PmtId/p:EndToEndId", ns)
                    ' The EndToEndId labels every message for this transaction; when it is
                    ' missing, the label is just "Transação ".
                    Dim ref = "Transação " & e2e
                    ValidaId(erros, ref & ": EndToEndId", e2e, 35)
                    Dim amtNode = tx.SelectSingleNode("p:InstdAmt", ns)
                    Dim amt As Decimal
                    ' A missing element, unparsable text and a zero or negative value all give the
                    ' same message. NumberStyles.Number with the invariant culture reads "." as
                    ' the decimal point and "," as a group separator, so "1,250.00" becomes 1250.
                    If amtNode Is Nothing OrElse Not Decimal.TryParse(amtNode.InnerText, NumberStyles.Number, CultureInfo.InvariantCulture, amt) OrElse amt <= 0 Then
                        erros.Add(ref & ": o montante é inválido.")
                    ElseIf amt > 999999999.99D OrElse Decimal.Round(amt, 2) <> amt Then
                        erros.Add(ref & ": o montante tem de ter no máximo 2 casas decimais.")
                    End If
                    ' A missing Ccy attribute reads as "" and is reported like any other non-EUR
                    ' currency. The check runs even when the amount itself was invalid.
                    If amtNode IsNot Nothing AndAlso CType(amtNode, XmlElement).GetAttribute("Ccy") <> "EUR" Then erros.Add(ref & ": a moeda tem de ser EUR.")
                    Dim mnd = Texto(tx, "p:DrctDbtTx/p:MndtRltdInf/p:MndtId", ns)
                    ValidaId(erros, ref & ": mandato (MndtId)", mnd, 35)
                    Dim dtAss = Texto(tx, "p:DrctDbtTx/p:MndtRltdInf/p:DtOfSgntr", ns)
                    Dim da As Date
                    If Not Date.TryParseExact(dtAss, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, da) Then
                        erros.Add(ref & ": a data de assinatura do mandato é inválida: " & dtAss)
                    ElseIf da > Date.Today Then
                        erros.Add(ref & ": a data de assinatura do mandato é posterior a hoje.")
                    End If
                    Dim bic = Texto(tx, "p:DbtrAgt/p:FinInstnId/p:BIC", ns)
                    If Not FaturacaoService.BICValido(bic) Then erros.Add(ref & ": o BIC do devedor é inválido: " & bic)
                    ValidaNome(erros, ref & ": nome do devedor", Texto(tx, "p:Dbtr/p:Nm", ns))
                    Dim iban = Texto(tx, "p:DbtrAcct/p:Id/p:IBAN", ns)
                    If Not FaturacaoService.IBANValido(iban) Then erros.Add(ref & ": o IBAN do devedor é inválido: " & iban)
                    Dim ustrd = Texto(tx, "p:RmtInf/p:Ustrd", ns)
                    ' Ustrd is optional: when it is missing it reads as "" and passes.
                    If ustrd.Length > 140 Then erros.Add(ref & ": a descrição (Ustrd) tem mais de 140 carateres.")
                Next
            Next
            Return erros
        End Function

        ''' <summary>
        ''' Returns the trimmed inner text of the first node matching the relative path, or "" when
        ''' nothing matches. A whitespace-only value therefore counts as missing, and surrounding
        ''' spaces never count toward length limits.
        ''' </summary>
        Private Shared Function Texto(no As XmlNode, caminho As String, ns As XmlNamespaceManager) As String
            Dim n = no.SelectSingleNode(caminho, ns)
            Return If(n Is Nothing, "", n.InnerText.Trim())
        End Function

        ''' <summary>
        ''' The checks run in order and only the first failure is reported: empty, then longer than
        ''' max, then characters. A value passes only if FaturacaoService.TextoSEPA, given the same
        ''' limit, returns it unchanged.
        ''' </summary>
        Private Shared Sub ValidaId(erros As List(Of String), campo As String, valor As String, max As Integer)
            If valor = "" Then
                erros.Add(campo & " em falta.")
            ElseIf valor.Length > max Then
                erros.Add(campo & " tem mais de " & max & " carateres: " & valor)
            ElseIf FaturacaoService.TextoSEPA(valor, max) <> valor Then
                erros.Add(campo & " tem carateres não permitidos: " & valor)
            End If
        End Sub

        ''' <summary>
        ''' Follows the same order as ValidaId, with a fixed 70-character limit used for both
        ''' creditor and debtor names.
        ''' </summary>
        Private Shared Sub ValidaNome(erros As List(Of String), campo As String, valor As String)
            If valor = "" Then
                erros.Add(campo & " em falta.")
            ElseIf valor.Length > 70 Then
                erros.Add(campo & " tem mais de 70 carateres.")
            ElseIf FaturacaoService.TextoSEPA(valor, 70) <> valor Then
                erros.Add(campo & " tem carateres não permitidos: " & valor)
            End If
        End Sub

        ''' <summary>
        ''' The count and the control sum are checked independently, so a single call can add two
        ''' errors.
        ''' </summary>
        Private Shared Sub ValidaTotais(erros As List(Of String), onde As String, nbOfTxs As String, ctrlSum As String, txs As XmlNodeList, ns As XmlNamespaceManager)
            Dim n As Integer
            If Not Integer.TryParse(nbOfTxs, n) Then
                erros.Add(onde & ": o número de transações (NbOfTxs) é inválido.")
            ElseIf n <> txs.Count Then
                erros.Add(onde & ": o número de transações (NbOfTxs = " & n & ") não corresponde às transações do ficheiro (" & txs.Count & ").")
            End If
            ' Missing or unparsable amounts are left out of the sum; each of them is reported
            ' separately in the transaction loop.
            Dim soma As Decimal = 0
            For Each tx As XmlNode In txs
                Dim v As Decimal
                Dim amt = tx.SelectSingleNode("p:InstdAmt", ns)
                If amt IsNot Nothing AndAlso Decimal.TryParse(amt.InnerText, NumberStyles.Number, CultureInfo.InvariantCulture, v) Then soma += v
            Next
            Dim cs As Decimal
            If Not Decimal.TryParse(ctrlSum, NumberStyles.Number, CultureInfo.InvariantCulture, cs) Then
                erros.Add(onde & ": a soma de controlo (CtrlSum) é inválida.")
            ElseIf cs <> soma Then
                erros.Add(onde & ": a soma de controlo (CtrlSum = " & cs.ToString(CultureInfo.InvariantCulture) & ") não corresponde à soma dos montantes (" & soma.ToString(CultureInfo.InvariantCulture) & ").")
            End If
        End Sub

    End Class

End Namespace
