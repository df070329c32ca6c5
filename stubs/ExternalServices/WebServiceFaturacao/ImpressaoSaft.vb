' Replaces the external (certified) invoicing program: document printing, the SAF-T (PT) file and communication of series to the AT.
Imports Faturacao.ExternalServices.BdExterna
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Xml
Imports Faturacao.ExternalServices.Domain

Namespace ExternalServices.WebServiceFaturacao

    ''' <summary>PDF of a document of the external program.</summary>
    Friend NotInheritable Class ImpressaoDocumentos

        Private Sub New()
        End Sub

        ' Copy labels by the number the screens send: 1 = Original, 2 = Duplicado, 3 = Triplicado, 0 = 2ª via.
        Private Shared ReadOnly Vias As String() = {"2ª via", "Original", "Duplicado", "Triplicado", "Quadruplicado"}

        Friend Shared Function Documento(idDoc As String, a5 As Boolean, comLogotipo As Boolean, textoIBAN As String, idVia As Integer) As Byte()
            Dim doc = MotorFaturacao.Le(idDoc)
            If doc Is Nothing Then Return Nothing
            Dim dt = BdQ("SELECT * FROM ws_documentos WHERE id_doc = @id", Par("id", idDoc))
            Dim r = dt.Rows(0)
            Dim empresa = DadosEmpresa.Atual()
            Dim pdf As New PdfSimples(MotorFaturacao.Descricao(doc), a5)

            If comLogotipo Then pdf.Imagem(empresa.Logotipo, 90)
            pdf.Texto(empresa.Nome, pdf.Negrito)
            pdf.Texto(empresa.Morada)
            pdf.Texto(empresa.CodPostal & " " & empresa.Localidade)
            pdf.Texto("NIF " & empresa.Contribuinte)
            pdf.Espaco(10)

            Dim via = If(idVia >= 0 AndAlso idVia < Vias.Length, Vias(idVia), Vias(1))
            pdf.Texto(MotorFaturacao.DescricaoTipo(doc.TipoDocumento) & " " & MotorFaturacao.Descricao(doc), pdf.Titulo)
            pdf.Texto(via & If(CBool(doc.Anulado), " - ANULADO", ""))
            Dim codAT = BdQ("SELECT codigo_at FROM ws_series WHERE tipo_doc = @t AND serie = @s", Par("t", doc.TipoDocumento), Par("s", doc.Serie))
            If codAT.Rows.Count > 0 AndAlso LeS(codAT.Rows(0), "codigo_at") <> "" Then pdf.Texto("ATCUD: " & LeS(codAT.Rows(0), "codigo_at") & "-" & doc.Numero.ToString())
            pdf.Espaco()
            pdf.Texto("Data: " & doc.DataDoc.ToString("dd-MM-yyyy") & "    Vencimento: " & doc.DataVencimento.ToString("dd-MM-yyyy"))
            pdf.Texto("Cliente: " & doc.Cliente.CodEntidade & " - " & doc.Cliente.Nome)
            pdf.Texto("NIF: " & If(String.IsNullOrEmpty(doc.Cliente.NIFFaturacao), doc.Cliente.Nif, doc.Cliente.NIFFaturacao))
            If Not String.IsNullOrEmpty(doc.Cliente.Morada) Then pdf.Texto(doc.Cliente.Morada & " " & doc.Cliente.CodPostal & " " & doc.Cliente.Localidade)
            If Not String.IsNullOrEmpty(doc.ModoPag) Then pdf.Texto("Modo de pagamento: " & doc.ModoPag)
            pdf.Espaco()

            Dim larg = New Double() {5, 1.2, 1.6, 1.1, 1.1, 1.8}
            Dim dir = New Boolean() {False, True, True, True, True, True}
            pdf.LinhaTabela({"Descrição", "Qtd.", "Preço", "Desc. %", "IVA %", "Total"}, larg, pdf.Negrito, dir)
            pdf.Linha()
            For Each l As DataRow In BdQ("SELECT * FROM ws_linhas_documento WHERE id_doc = @id ORDER BY num_linha", Par("id", idDoc)).Rows
                If LeB(l, "linha_comentario") Then
                    pdf.Texto(LeS(l, "descricao"))
                Else
                    pdf.LinhaTabela({LeS(l, "descricao"), LeD(l, "quantidade").ToString("0.##"), NumTexto(LeD(l, "preco_unitario")), LeD(l, "desconto").ToString("0.##"),
                                     LeD(l, "taxa_iva").ToString("0.##"), NumTexto(LeD(l, "total_linha"))}, larg, Nothing, dir)
                End If
            Next
            pdf.Linha()

            ' VAT summary per rate
            For Each t As DataRow In BdQ("SELECT taxa_iva, sum(total_liquido - valor_desconto) AS base, sum(valor_iva) AS iva FROM ws_linhas_documento " &
                                       "WHERE id_doc = @id AND NOT linha_comentario GROUP BY taxa_iva ORDER BY taxa_iva", Par("id", idDoc)).Rows
                pdf.Texto("IVA " & LeD(t, "taxa_iva").ToString("0.##") & "%: incidência " & NumTexto(LeD(t, "base")) & ", imposto " & NumTexto(LeD(t, "iva")))
            Next
            pdf.Espaco()
            pdf.Texto("Total ilíquido: " & NumTexto(LeD(r, "total_mercadoria")))
            pdf.Texto("Descontos: " & NumTexto(LeD(r, "total_desconto")))
            pdf.Texto("Total IVA: " & NumTexto(LeD(r, "total_iva")))
            pdf.Texto("Total: " & NumTexto(LeD(r, "total_documento")) & " " & Config("Moeda", "EUR"), pdf.Negrito)
            If LeD(r, "valor_pendente") > 0 AndAlso LeD(r, "valor_pendente") <> LeD(r, "total_documento") Then pdf.Texto("Valor pendente: " & NumTexto(LeD(r, "valor_pendente")))

            ' Settled documents (receipts) or source documents (credit notes)
            Dim liq = BdQ("SELECT o.tipo_doc, o.serie, o.numero, l.valor_recebido FROM ws_liquidacoes l JOIN ws_documentos o ON o.id_doc = l.id_doc WHERE l.id_recibo = @id ORDER BY l.id_linha", Par("id", idDoc))
            If liq.Rows.Count > 0 Then
                pdf.Espaco()
                pdf.Texto("Documentos liquidados:", pdf.Negrito)
                For Each l As DataRow In liq.Rows
                    pdf.Texto(LeS(l, "tipo_doc") & " " & LeS(l, "serie") & "/" & LeI(l, "numero") & ": " & NumTexto(LeD(l, "valor_recebido")))
                Next
            End If
            If Not String.IsNullOrEmpty(textoIBAN) Then pdf.Espaco() : pdf.Texto(textoIBAN)
            If Not String.IsNullOrEmpty(doc.Obs) Then pdf.Espaco() : pdf.Texto(doc.Obs)
            pdf.Espaco()
            Dim hash = LeS(r, "hash")
            ' Where a certified program ends this footer with its AT certificate number, this stub
            ' prints the word substituto instead. A stored hash shorter than 28 characters prints
            ' no hash prefix at all.
            pdf.Texto(If(hash.Length >= 28, hash.Substring(0, 1) & hash.Substring(10, 1) & hash.Substring(20, 1) & hash.Substring(27, 1) & "-", "") &
                      "Processado por programa certificado (substituto)")
            Return pdf.ToBytes()
        End Function

    End Class

    ''' <summary>SAF-T (PT) file of a period's documents.</summary>
    Friend NotInheritable Class FicheiroSAFT

        Private Sub New()
        End Sub

        Private Const Ns As String = "urn:OECD:StandardAuditFile-Tax:PT_1.04_01"

        ''' <summary>
        ''' SAF-T XML with the company header, the clients, the products, the invoices (SalesInvoices) and, if asked, the receipts (Payments).
        ''' The documents included are marked as exported.
        ''' </summary>
        Friend Shared Function Cria(dataInicio As Date, dataFim As Date, tipo As Integer, recibos As Boolean, ByRef nomeFicheiro As String) As Byte()
            Dim empresa = DadosEmpresa.Atual()
            Dim inv = CultureInfo.InvariantCulture
            Dim docs = BdQ("SELECT d.*, " & ConsultasDocumentos.Venda & " AS venda, " & ConsultasDocumentos.Pagamento & " AS pagamento FROM ws_documentos d " &
                         "LEFT JOIN ws_tipos_doc t ON t.tipo_doc = d.tipo_doc WHERE d.data_doc BETWEEN @di AND @df ORDER BY d.tipo_doc, d.serie, d.numero",
                         Par("di", dataInicio.Date), Par("df", dataFim.Date))
            Dim vendas = docs.Rows.Cast(Of DataRow).Where(Function(r) LeB(r, "venda")).ToList()
            Dim pagamentos = docs.Rows.Cast(Of DataRow).Where(Function(r) MotorFaturacao.ELiquidacao(LeS(r, "tipo_doc")) OrElse LeB(r, "pagamento")).ToList()

            Dim ms As New MemoryStream()
            Dim cfg As New XmlWriterSettings With {.Encoding = New UTF8Encoding(False), .Indent = True}
            Using w = XmlWriter.Create(ms, cfg)
                w.WriteStartDocument()
                w.WriteStartElement("AuditFile", Ns)

                w.WriteStartElement("Header", Ns)
                w.WriteElementString("AuditFileVersion", Ns, "1.04_01")
                w.WriteElementString("CompanyID", Ns, empresa.Contribuinte)
                w.WriteElementString("TaxRegistrationNumber", Ns, empresa.Contribuinte)
                w.WriteElementString("TaxAccountingBasis", Ns, If(tipo = 1, "C", "F"))
                w.WriteElementString("CompanyName", Ns, empresa.Nome)
                w.WriteStartElement("CompanyAddress", Ns)
                w.WriteElementString("AddressDetail", Ns, empresa.Morada)
                w.WriteElementString("City", Ns, empresa.Localidade)
                w.WriteElementString("PostalCode", Ns, empresa.CodPostal)
                w.WriteElementString("Country", Ns, "PT")
                w.WriteEndElement()
                w.WriteElementString("FiscalYear", Ns, dataInicio.Year.ToString())
                w.WriteElementString("StartDate", Ns, dataInicio.ToString("yyyy-MM-dd"))
                w.WriteElementString("EndDate", Ns, dataFim.ToString("yyyy-MM-dd"))
                w.WriteElementString("CurrencyCode", Ns, "EUR")
                w.WriteElementString("DateCreated", Ns, Date.Today.ToString("yyyy-MM-dd"))
                w.WriteElementString("TaxEntity", Ns, "Global")
                w.WriteElementString("ProductCompanyTaxID", Ns, empresa.Contribuinte)
                ' A certified program writes its AT certificate number here, while this stub
                ' always writes 0, the value that SAF-T uses for software without certification.
                w.WriteElementString("SoftwareCertificateNumber", Ns, "0")
                w.WriteElementString("ProductID", Ns, "Faturacao/Substituto")
                w.WriteElementString("ProductVersion", Ns, "1.0")
                w.WriteEndElement()

                w.WriteStartElement("MasterFiles", Ns)
                For Each c In docs.Rows.Cast(Of DataRow).GroupBy(Function(r) LeS(r, "cod_entidade"))
                    Dim r = c.First()
                    w.WriteStartElement("Customer", Ns)
                    w.WriteElementString("CustomerID", Ns, c.Key)
                    w.WriteElementString("AccountID", Ns, "Desconhecido")
                    w.WriteElementString("CustomerTaxID", Ns, If(LeS(r, "nif") = "", "999999990", LeS(r, "nif")))
                    w.WriteElementString("CompanyName", Ns, LeS(r, "nome_cliente"))
                    w.WriteStartElement("BillingAddress", Ns)
                    w.WriteElementString("AddressDetail", Ns, If(LeS(r, "morada") = "", "Desconhecido", LeS(r, "morada")))
                    w.WriteElementString("City", Ns, If(LeS(r, "localidade") = "", "Desconhecido", LeS(r, "localidade")))
                    w.WriteElementString("PostalCode", Ns, If(LeS(r, "cod_postal") = "", "Desconhecido", LeS(r, "cod_postal")))
                    w.WriteElementString("Country", Ns, "PT")
                    w.WriteEndElement()
                    w.WriteElementString("SelfBillingIndicator", Ns, "0")
                    w.WriteEndElement()
                Next
                Dim ids = docs.Rows.Cast(Of DataRow).Select(Function(r) LeS(r, "id_doc")).ToArray()
                Dim linhas = BdQ("SELECT * FROM ws_linhas_documento WHERE id_doc = ANY(@ids) ORDER BY id_doc, num_linha", Par("ids", ids))
                For Each a In linhas.Rows.Cast(Of DataRow).Where(Function(l) Not LeB(l, "linha_comentario")).GroupBy(Function(l) If(LeS(l, "artigo") = "", "DIVERSOS", LeS(l, "artigo")))
                    w.WriteStartElement("Product", Ns)
                    w.WriteElementString("ProductType", Ns, "S")
                    w.WriteElementString("ProductCode", Ns, a.Key)
                    w.WriteElementString("ProductDescription", Ns, LeS(a.First(), "descricao"))
                    w.WriteElementString("ProductNumberCode", Ns, a.Key)
                    w.WriteEndElement()
                Next
                w.WriteStartElement("TaxTable", Ns)
                For Each taxa In linhas.Rows.Cast(Of DataRow).Where(Function(l) Not LeB(l, "linha_comentario")).Select(Function(l) LeD(l, "taxa_iva")).Distinct().OrderBy(Function(x) x)
                    w.WriteStartElement("TaxTableEntry", Ns)
                    w.WriteElementString("TaxType", Ns, "IVA")
                    w.WriteElementString("TaxCountryRegion", Ns, "PT")
                    w.WriteElementString("TaxCode", Ns, CodigoTaxa(taxa))
                    w.WriteElementString("Description", Ns, If(taxa = 0, "Isento", "Taxa " & taxa.ToString("0.##", inv) & "%"))
                    w.WriteElementString("TaxPercentage", Ns, taxa.ToString("0.##", inv))
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
                w.WriteEndElement()

                w.WriteStartElement("SourceDocuments", Ns)
                w.WriteStartElement("SalesInvoices", Ns)
                w.WriteElementString("NumberOfEntries", Ns, vendas.Count.ToString())
                w.WriteElementString("TotalDebit", Ns, NumTexto(vendas.Where(Function(r) LeS(r, "natureza").Trim() = "C" AndAlso Not LeB(r, "anulado")).Sum(Function(r) LeD(r, "total_documento") - LeD(r, "total_iva"))))
                w.WriteElementString("TotalCredit", Ns, NumTexto(vendas.Where(Function(r) LeS(r, "natureza").Trim() = "D" AndAlso Not LeB(r, "anulado")).Sum(Function(r) LeD(r, "total_documento") - LeD(r, "total_iva"))))
                For Each r In vendas
                    w.WriteStartElement("Invoice", Ns)
                    w.WriteElementString("InvoiceNo", Ns, LeS(r, "tipo_doc") & " " & LeS(r, "serie") & "/" & LeI(r, "numero"))
                    w.WriteElementString("ATCUD", Ns, Atcud(LeS(r, "tipo_doc"), LeS(r, "serie"), LeI(r, "numero")))
                    w.WriteStartElement("DocumentStatus", Ns)
                    w.WriteElementString("InvoiceStatus", Ns, If(LeB(r, "anulado"), "A", "N"))
                    w.WriteElementString("InvoiceStatusDate", Ns, LeDt(r, "data_atualizacao").ToString("yyyy-MM-ddTHH:mm:ss"))
                    w.WriteElementString("SourceID", Ns, If(LeS(r, "utilizador") = "", "Sistema", LeS(r, "utilizador")))
                    w.WriteElementString("SourceBilling", Ns, "P")
                    w.WriteEndElement()
                    w.WriteElementString("Hash", Ns, LeS(r, "hash"))
                    w.WriteElementString("HashControl", Ns, "1")
                    w.WriteElementString("InvoiceDate", Ns, LeDt(r, "data_doc").ToString("yyyy-MM-dd"))
                    w.WriteElementString("InvoiceType", Ns, TipoSaft(LeS(r, "tipo_doc")))
                    w.WriteStartElement("SpecialRegimes", Ns)
                    w.WriteElementString("SelfBillingIndicator", Ns, "0")
                    w.WriteElementString("CashVATSchemeIndicator", Ns, "0")
                    w.WriteElementString("ThirdPartiesBillingIndicator", Ns, "0")
                    w.WriteEndElement()
                    w.WriteElementString("SourceID", Ns, If(LeS(r, "utilizador") = "", "Sistema", LeS(r, "utilizador")))
                    w.WriteElementString("SystemEntryDate", Ns, LeDt(r, "data_gravacao").ToString("yyyy-MM-ddTHH:mm:ss"))
                    w.WriteElementString("CustomerID", Ns, LeS(r, "cod_entidade"))
                    Dim n = 1
                    For Each l In linhas.Rows.Cast(Of DataRow).Where(Function(x) LeS(x, "id_doc") = LeS(r, "id_doc") AndAlso Not LeB(x, "linha_comentario"))
                        w.WriteStartElement("Line", Ns)
                        w.WriteElementString("LineNumber", Ns, n.ToString())
                        w.WriteElementString("ProductCode", Ns, If(LeS(l, "artigo") = "", "DIVERSOS", LeS(l, "artigo")))
                        w.WriteElementString("ProductDescription", Ns, LeS(l, "descricao"))
                        w.WriteElementString("Quantity", Ns, LeD(l, "quantidade").ToString("0.####", inv))
                        w.WriteElementString("UnitOfMeasure", Ns, "UN")
                        w.WriteElementString("UnitPrice", Ns, LeD(l, "preco_unitario").ToString("0.####", inv))
                        w.WriteElementString("TaxPointDate", Ns, LeDt(r, "data_doc").ToString("yyyy-MM-dd"))
                        w.WriteElementString("Description", Ns, LeS(l, "descricao"))
                        w.WriteElementString(If(LeS(r, "natureza").Trim() = "C", "DebitAmount", "CreditAmount"), Ns, NumTexto(LeD(l, "total_liquido") - LeD(l, "valor_desconto")))
                        w.WriteStartElement("Tax", Ns)
                        w.WriteElementString("TaxType", Ns, "IVA")
                        w.WriteElementString("TaxCountryRegion", Ns, "PT")
                        w.WriteElementString("TaxCode", Ns, CodigoTaxa(LeD(l, "taxa_iva")))
                        w.WriteElementString("TaxPercentage", Ns, LeD(l, "taxa_iva").ToString("0.##", inv))
                        w.WriteEndElement()
                        If LeD(l, "taxa_iva") = 0 Then
                            w.WriteElementString("TaxExemptionReason", Ns, "Isento artigo 9.º do CIVA")
                            w.WriteElementString("TaxExemptionCode", Ns, "M07")
                        End If
                        w.WriteElementString("SettlementAmount", Ns, NumTexto(LeD(l, "valor_desconto")))
                        w.WriteEndElement()
                        n += 1
                    Next
                    w.WriteStartElement("DocumentTotals", Ns)
                    w.WriteElementString("TaxPayable", Ns, NumTexto(LeD(r, "total_iva")))
                    w.WriteElementString("NetTotal", Ns, NumTexto(LeD(r, "total_documento") - LeD(r, "total_iva")))
                    w.WriteElementString("GrossTotal", Ns, NumTexto(LeD(r, "total_documento")))
                    w.WriteEndElement()
                    w.WriteEndElement()
                Next
                w.WriteEndElement()

                If recibos Then
                    w.WriteStartElement("Payments", Ns)
                    w.WriteElementString("NumberOfEntries", Ns, pagamentos.Count.ToString())
                    w.WriteElementString("TotalDebit", Ns, "0.00")
                    ' A receipt reversed by an ES is declared as cancelled, as an annulled one.
                    w.WriteElementString("TotalCredit", Ns, NumTexto(pagamentos.Where(Function(r) Not LeB(r, "anulado") AndAlso Not LeB(r, "estornado")).Sum(Function(r) LeD(r, "total_documento"))))
                    For Each r In pagamentos
                        w.WriteStartElement("Payment", Ns)
                        w.WriteElementString("PaymentRefNo", Ns, LeS(r, "tipo_doc") & " " & LeS(r, "serie") & "/" & LeI(r, "numero"))
                        w.WriteElementString("ATCUD", Ns, Atcud(LeS(r, "tipo_doc"), LeS(r, "serie"), LeI(r, "numero")))
                        w.WriteElementString("TransactionDate", Ns, LeDt(r, "data_doc").ToString("yyyy-MM-dd"))
                        w.WriteElementString("PaymentType", Ns, "RG")
                        w.WriteStartElement("DocumentStatus", Ns)
                        w.WriteElementString("PaymentStatus", Ns, If(LeB(r, "anulado") OrElse LeB(r, "estornado"), "A", "N"))
                        w.WriteElementString("PaymentStatusDate", Ns, LeDt(r, "data_atualizacao").ToString("yyyy-MM-ddTHH:mm:ss"))
                        w.WriteElementString("SourceID", Ns, If(LeS(r, "utilizador") = "", "Sistema", LeS(r, "utilizador")))
                        w.WriteElementString("SourcePayment", Ns, "P")
                        w.WriteEndElement()
                        w.WriteStartElement("PaymentMethod", Ns)
                        ' The receipt's payment mode: cash, cheque, Multibanco, transfer or direct debit; any other mode is "other".
                        Dim mecanismo = New Dictionary(Of String, String) From {{"NUM", "NU"}, {"CHQ", "CH"}, {"MB", "MB"}, {"TRF", "TB"}, {"DD", "TB"}}
                        w.WriteElementString("PaymentMechanism", Ns, If(mecanismo.ContainsKey(LeS(r, "modo_pag")), mecanismo(LeS(r, "modo_pag")), "OU"))
                        w.WriteElementString("PaymentAmount", Ns, NumTexto(LeD(r, "total_documento")))
                        w.WriteElementString("PaymentDate", Ns, LeDt(r, "data_doc").ToString("yyyy-MM-dd"))
                        w.WriteEndElement()
                        w.WriteElementString("SourceID", Ns, If(LeS(r, "utilizador") = "", "Sistema", LeS(r, "utilizador")))
                        w.WriteElementString("SystemEntryDate", Ns, LeDt(r, "data_gravacao").ToString("yyyy-MM-ddTHH:mm:ss"))
                        w.WriteElementString("CustomerID", Ns, LeS(r, "cod_entidade"))
                        Dim n = 1
                        For Each l As DataRow In BdQ("SELECT l.valor_recebido, o.tipo_doc, o.serie, o.numero, o.data_doc FROM ws_liquidacoes l JOIN ws_documentos o ON o.id_doc = l.id_doc WHERE l.id_recibo = @id ORDER BY l.id_linha",
                                                   Par("id", LeS(r, "id_doc"))).Rows
                            w.WriteStartElement("Line", Ns)
                            w.WriteElementString("LineNumber", Ns, n.ToString())
                            w.WriteStartElement("SourceDocumentID", Ns)
                            w.WriteElementString("OriginatingON", Ns, LeS(l, "tipo_doc") & " " & LeS(l, "serie") & "/" & LeI(l, "numero"))
                            w.WriteElementString("InvoiceDate", Ns, LeDt(l, "data_doc").ToString("yyyy-MM-dd"))
                            w.WriteEndElement()
                            w.WriteElementString("CreditAmount", Ns, NumTexto(LeD(l, "valor_recebido")))
                            w.WriteEndElement()
                            n += 1
                        Next
                        w.WriteStartElement("DocumentTotals", Ns)
                        w.WriteElementString("TaxPayable", Ns, "0.00")
                        w.WriteElementString("NetTotal", Ns, NumTexto(LeD(r, "total_documento")))
                        w.WriteElementString("GrossTotal", Ns, NumTexto(LeD(r, "total_documento")))
                        w.WriteEndElement()
                        w.WriteEndElement()
                    Next
                    w.WriteEndElement()
                End If

                w.WriteEndElement()
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using

            Dim exportados = If(recibos, docs.Rows.Cast(Of DataRow), vendas.AsEnumerable()).Select(Function(r) LeS(r, "id_doc")).ToArray()
            If exportados.Length > 0 Then BdX("UPDATE ws_documentos SET exportado_saft = true WHERE id_doc = ANY(@ids)", Par("ids", exportados))
            nomeFicheiro = "SAFT_" & empresa.Contribuinte & "_" & dataInicio.ToString("yyyyMMdd") & "_" & dataFim.ToString("yyyyMMdd") & ".xml"
            Return ms.ToArray()
        End Function

        ''' <summary>Unique document code: the validation code of the series (communicated to the AT) and the number; "0" if the series was not communicated.</summary>
        Private Shared Function Atcud(tipo As String, serie As String, numero As Integer) As String
            Dim dt = BdQ("SELECT codigo_at FROM ws_series WHERE tipo_doc = @t AND serie = @s", Par("t", tipo), Par("s", serie))
            Dim codigo = If(dt.Rows.Count > 0, LeS(dt.Rows(0), "codigo_at"), "")
            Return If(codigo = "", "0", codigo & "-" & numero)
        End Function

        Private Shared Function TipoSaft(tipo As String) As String
            Select Case tipo.ToUpper()
                Case "FR", "FS", "NC", "ND" : Return tipo.ToUpper()
                Case Else : Return "FT"
            End Select
        End Function

        Private Shared Function CodigoTaxa(taxa As Decimal) As String
            If taxa = 0 Then Return "ISE"
            If taxa <= 6 Then Return "RED"
            If taxa <= 13 Then Return "INT"
            Return "NOR"
        End Function

    End Class

    ''' <summary>
    ''' Communication of series to the AT. The AT service is replaced: the answer is computed from the series sent
    ''' (validation code derived from type, series and NIF), and the address set in App.config is not called.
    ''' </summary>
    Friend NotInheritable Class ComunicacaoSeriesAT

        Private Sub New()
        End Sub

        Friend Shared Function Comunica(series As IEnumerable, utilizador As String, senha As String) As List(Of SeriesDocs)
            If String.IsNullOrEmpty(utilizador) Then utilizador = Config("ATSerieUtilizador")
            If String.IsNullOrEmpty(senha) Then senha = Config("ATSeriePassword")
            ' The credentials are only checked for presence and are never sent anywhere, unlike
            ' the real AT service, which authenticates them and can refuse the request.
            If String.IsNullOrEmpty(utilizador) OrElse String.IsNullOrEmpty(senha) Then Throw New ApplicationException("Faltam as credenciais de comunicação de séries à AT.")
            Dim nif = Config("NifEmpresa")
            Dim chaves As New List(Of String)
            For Each ds In If(series, New List(Of Object))
                Dim tipo = MotorFaturacao.Texto(Membro(ds, "TipoDoc"))
                Dim serie = MotorFaturacao.Texto(Membro(ds, "Serie"))
                chaves.Add(tipo & "|" & serie)
                Dim codigo = CodigoValidacao(tipo, serie, nif)
                ' Every series sent is stored with estado_com 1 and a success answer, so this stub
                ' never records a rejection, while the real AT service can answer with an error
                ' for a series.
                BdX("INSERT INTO ws_series (tipo_doc, serie, descricao, codigo_at, estado_com, resposta_at) VALUES (@t, @s, @s, @c, 1, @r) " &
                  "ON CONFLICT (tipo_doc, serie) DO UPDATE SET codigo_at = EXCLUDED.codigo_at, estado_com = 1, resposta_at = EXCLUDED.resposta_at",
                  Par("t", tipo), Par("s", serie), Par("c", codigo), Par("r", "Série comunicada com sucesso"))
            Next
            Return Lista(Nothing, Nothing).FindAll(Function(x) chaves.Contains(x.TipoDoc & "|" & x.Serie))
        End Function

        ''' <summary>
        ''' The AT assigns the real validation code, but here it is computed locally, so the same
        ''' NIF, type and series always give the same code. Each of the first four hash bytes gives
        ''' a capital letter, for example byte 200 gives 200 mod 26 = 18, which is S. Each of the
        ''' next four bytes gives a digit, for example byte 200 gives 200 mod 10 = 0. The result is
        ''' always four letters followed by four digits.
        ''' </summary>
        Friend Shared Function CodigoValidacao(tipo As String, serie As String, nif As String) As String
            Using sha = System.Security.Cryptography.SHA1.Create()
                Dim h = sha.ComputeHash(Encoding.UTF8.GetBytes(nif & "|" & tipo & "|" & serie))
                Dim sb As New StringBuilder()
                For i = 0 To 3
                    sb.Append(ChrW(AscW("A"c) + h(i) Mod 26))
                Next
                For i = 4 To 7
                    sb.Append((h(i) Mod 10).ToString())
                Next
                Return sb.ToString()
            End Using
        End Function

        Friend Shared Function Lista(dataInicio As Date?, dataFim As Date?) As List(Of SeriesDocs)
            Dim lst As New List(Of SeriesDocs)
            For Each r As DataRow In BdQ("SELECT * FROM ws_series ORDER BY tipo_doc, serie").Rows
                Dim s As New SeriesDocs()
                s.TipoDoc = LeS(r, "tipo_doc")
                s.Serie = LeS(r, "serie")
                s.DescricaoSerie = LeS(r, "descricao")
                s.CodigoAT = LeS(r, "codigo_at")
                s.EstadoCom = LeI(r, "estado_com")
                s.Inativa = LeB(r, "inativa")
                s.DataInicial = LeDt(r, "data_inicial")
                s.DataFinal = LeDt(r, "data_final")
                s.RespostaComAT = LeS(r, "resposta_at")
                lst.Add(s)
            Next
            Return lst
        End Function

    End Class

End Namespace
