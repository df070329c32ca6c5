' Replaces the external (certified) invoicing program: the engine that issues, numbers, annuls and settles documents.
Imports Faturacao.ExternalServices.BdExterna
Imports Faturacao.ExternalServices.Domain

Namespace ExternalServices.WebServiceFaturacao

    ''' <summary>
    ''' Rules of the external invoicing program over the ws_* tables: numbering per type and series, totals and
    ''' VAT from the lines, pending amounts, settlement by receipt and by credit note, annulment.
    ''' </summary>
    Friend NotInheritable Class MotorFaturacao

        Private Sub New()
        End Sub

#Region "Tipos de documento"

        ''' <summary>Side of the document type in the current account: "D" debit (invoices, debit notes) or "C" credit (receipts, credit notes).</summary>
        Friend Shared Function Natureza(tipoDoc As String) As String
            Dim dt = BdQ("SELECT natureza FROM ws_tipos_doc WHERE tipo_doc = @t", Par("t", If(tipoDoc, "")))
            If dt.Rows.Count = 0 Then Return NaturezaPorCodigo(tipoDoc)
            Return LeS(dt.Rows(0), "natureza").Trim()
        End Function

        Private Shared Function NaturezaPorCodigo(tipoDoc As String) As String
            Dim t = If(tipoDoc, "").ToUpper()
            If t.StartsWith("NC") OrElse t.StartsWith("RE") OrElse t.StartsWith("RA") OrElse t.StartsWith("RC") Then Return "C"
            Return "D"
        End Function

        ''' <summary>True for types that settle other documents (receipts).</summary>
        Friend Shared Function ELiquidacao(tipoDoc As String) As Boolean
            Dim dt = BdQ("SELECT liquidacao FROM ws_tipos_doc WHERE tipo_doc = @t", Par("t", If(tipoDoc, "")))
            If dt.Rows.Count = 0 Then
                Dim t = If(tipoDoc, "").ToUpper()
                Return t.StartsWith("RE") OrElse t.StartsWith("RC") OrElse t.StartsWith("RA")
            End If
            Return LeB(dt.Rows(0), "liquidacao")
        End Function

        ''' <summary>Types paid on the spot (invoice-receipt, cash sale), which are never pending.</summary>
        Friend Shared Function EPagoNoAto(tipoDoc As String) As Boolean
            Dim t = If(tipoDoc, "").ToUpper()
            Return t = "FR" OrElse t = "VD" OrElse t = "PF"
        End Function

        ''' <summary>False for types that stay out of the current account (pro formas, internal requisitions, invoice-receipts).</summary>
        Friend Shared Function EmContaCorrente(tipoDoc As String) As Boolean
            Dim dt = BdQ("SELECT conta_corrente FROM ws_tipos_doc WHERE tipo_doc = @t", Par("t", If(tipoDoc, "")))
            If dt.Rows.Count = 0 Then Return True
            Return LeB(dt.Rows(0), "conta_corrente")
        End Function

        Friend Shared Function DescricaoTipo(tipoDoc As String) As String
            Dim dt = BdQ("SELECT descricao FROM ws_tipos_doc WHERE tipo_doc = @t", Par("t", If(tipoDoc, "")))
            If dt.Rows.Count = 0 Then Return tipoDoc
            Return LeS(dt.Rows(0), "descricao")
        End Function

        Friend Shared Sub GaranteTipo(tipoDoc As String)
            BdX("INSERT INTO ws_tipos_doc (tipo_doc, descricao, natureza, liquidacao) VALUES (@t, @t, @n, @l) ON CONFLICT (tipo_doc) DO NOTHING",
              Par("t", tipoDoc), Par("n", NaturezaPorCodigo(tipoDoc)), Par("l", ELiquidacao(tipoDoc)))
        End Sub

#End Region

#Region "Numeração"

        ''' <summary>
        ''' Next number of the type and series: the last issued plus one. Refuses a date before that of the series' last document.
        ''' </summary>
        Friend Shared Function ProximoNumero(tipoDoc As String, serie As String, dataDoc As Date, ByRef msg As String) As Integer
            Dim atual = BdQ("SELECT ultimo_numero, data_ultimo, inativa FROM ws_series WHERE tipo_doc = @t AND serie = @s", Par("t", tipoDoc), Par("s", serie))
            If atual.Rows.Count > 0 Then
                If LeB(atual.Rows(0), "inativa") Then
                    msg = "A série " & serie & " do tipo " & tipoDoc & " está inativa."
                    Return 0
                End If
                If Not atual.Rows(0).IsNull("data_ultimo") AndAlso LeDt(atual.Rows(0), "data_ultimo").Date > dataDoc.Date Then
                    msg = "A data do documento (" & dataDoc.ToString("dd-MM-yyyy") & ") é anterior à do último documento da série " & tipoDoc & " " & serie & " (" & LeDt(atual.Rows(0), "data_ultimo").ToString("dd-MM-yyyy") & ")."
                    Return 0
                End If
            End If
            Dim dt = BdQ("INSERT INTO ws_series (tipo_doc, serie, descricao, ultimo_numero, data_ultimo) VALUES (@t, @s, @s, 1, @d) " &
                       "ON CONFLICT (tipo_doc, serie) DO UPDATE SET ultimo_numero = ws_series.ultimo_numero + 1, " &
                       "data_ultimo = GREATEST(ws_series.data_ultimo, EXCLUDED.data_ultimo) RETURNING ultimo_numero",
                       Par("t", tipoDoc), Par("s", serie), Par("d", dataDoc.Date))
            Return LeI(dt.Rows(0), "ultimo_numero")
        End Function

#End Region

#Region "Clientes"

        ''' <summary>Makes sure the document's client exists in the external program and returns its code.</summary>
        Friend Shared Function GaranteCliente(cli As DadosCliente) As String
            If cli Is Nothing Then Return ""
            Dim cod As String = If(cli.CodEntidade, "").ToString().Trim()
            If cod = "" AndAlso Not String.IsNullOrEmpty(cli.Nif) Then
                Dim dt = BdQ("SELECT cod_entidade FROM ws_clientes WHERE nif = @n AND NOT removido ORDER BY cod_entidade LIMIT 1", Par("n", cli.Nif))
                If dt.Rows.Count > 0 Then cod = LeS(dt.Rows(0), "cod_entidade")
            End If
            If cod = "" Then cod = If(String.IsNullOrEmpty(cli.Nif), "C" & NovoCodigoCliente(), cli.Nif)
            Dim existe = BdQ("SELECT 1 FROM ws_clientes WHERE cod_entidade = @c", Par("c", cod)).Rows.Count > 0
            If Not existe Then ServicoClientes.Grava(cli, cod, "")
            Return cod
        End Function

        Private Shared Function NovoCodigoCliente() As String
            Dim dt = BdQ("SELECT count(*) + 1 AS n FROM ws_clientes")
            Return LeI(dt.Rows(0), "n").ToString("00000")
        End Function

#End Region

#Region "Emissão"

        ''' <summary>Values of a line computed from quantity, price, discount and VAT rate.</summary>
        Friend Class LinhaCalculada
            Public Artigo As String = ""
            Public Descricao As String = ""
            Public Quantidade As Decimal
            Public Preco As Decimal
            Public Desconto As Decimal
            Public CodIva As String = ""
            Public TaxaIva As Decimal
            Public Liquido As Decimal
            Public ValorDesconto As Decimal
            Public ValorIva As Decimal
            Public Total As Decimal
            Public Comentario As Boolean
            Public IdDocOrigem As String = ""
            Public RefLinhaAgenda As Integer
        End Class

        Friend Shared Function CalculaLinha(l As LinhasDocumento) As LinhaCalculada
            Dim c As New LinhaCalculada
            c.Artigo = If(IsNothing(l.Referencia), "", l.Referencia.ToString())
            c.Descricao = If(l.Descricao, "")
            ' PrSD, where given, is the unit price (Valor then being the line's value); otherwise Valor is the price.
            c.Preco = CDec(If(l.PrSD <> 0, l.PrSD, l.Valor))
            c.Quantidade = CDec(l.Quantidade)
            If c.Quantidade = 0 AndAlso c.Preco <> 0 Then c.Quantidade = 1
            c.Desconto = CDec(l.Desconto)
            c.TaxaIva = CDec(l.Iva)
            If c.TaxaIva = 0 AndAlso Not IsNothing(l.TaxaIva) AndAlso IsNumeric(l.TaxaIva) AndAlso CDec(l.TaxaIva) > 0 Then
                c.TaxaIva = If(CDec(l.TaxaIva) < 1, CDec(l.TaxaIva) * 100, CDec(l.TaxaIva))
            End If
            c.CodIva = If(IsNothing(l.CodigoIva), "", l.CodigoIva.ToString())
            c.Comentario = l.LinhaComentario AndAlso c.Preco = 0
            c.IdDocOrigem = If(l.IDDoc, "")
            Try
                If Not IsNothing(l.RefLinhaAgenda) Then c.RefLinhaAgenda = CInt(Membro(l.RefLinhaAgenda, "ID"))
            Catch
                c.RefLinhaAgenda = 0
            End Try
            If c.Comentario Then Return c
            ' A price with VAT included: the line's total is that price (less discount) and the unit price is taken net of VAT.
            Dim bruto = Arred(Arred(c.Quantidade * c.Preco) * (1D - c.Desconto / 100D))
            If l.IvaIncluido Then c.Preco = Math.Round(c.Preco * 100D / (100D + c.TaxaIva), 4)
            c.Liquido = Arred(c.Quantidade * c.Preco)
            c.ValorDesconto = Arred(c.Liquido * c.Desconto / 100D)
            c.ValorIva = If(l.IvaIncluido, bruto - c.Liquido + c.ValorDesconto, Arred((c.Liquido - c.ValorDesconto) * c.TaxaIva / 100D))
            c.Total = c.Liquido - c.ValorDesconto + c.ValorIva
            Return c
        End Function

        ''' <summary>
        ''' Issues a document from its lines: next number of the type and series, totals and VAT, pending amount.
        ''' A credit note reduces the pending amount of the source documents named in the lines (IDDoc).
        ''' </summary>
        Friend Shared Function Emite(doc As Documento, utilizador As String, ByRef msg As String, Optional cae As String = Nothing) As Documento
            msg = ""
            If doc Is Nothing Then msg = "Documento sem dados." : Return Nothing
            Dim tipo As String = If(doc.TipoDocumento, "").Trim()
            Dim serie As String = If(doc.Serie Is Nothing, "", doc.Serie.ToString()).Trim()
            If tipo = "" Then msg = "O tipo de documento não está definido." : Return Nothing
            If serie = "" Then msg = "A série do documento não está definida." : Return Nothing
            If doc.Cliente Is Nothing Then msg = "O documento não tem cliente." : Return Nothing
            If doc.LinhasDoc Is Nothing OrElse doc.LinhasDoc.Count = 0 Then msg = "O documento não tem linhas." : Return Nothing

            GaranteTipo(tipo)
            Dim linhas = doc.LinhasDoc.Select(Function(l) CalculaLinha(l)).ToList()
            Dim dataDoc As Date = If(doc.DataDoc = Date.MinValue, Date.Today, doc.DataDoc.Date)

            Dim codCli = GaranteCliente(doc.Cliente)
            Dim numero = ProximoNumero(tipo, serie, dataDoc, msg)
            If numero = 0 Then Return Nothing

            Dim totMerc = linhas.Sum(Function(x) x.Liquido)
            Dim totDesc = linhas.Sum(Function(x) x.ValorDesconto)
            Dim totIva = linhas.Sum(Function(x) x.ValorIva)
            Dim total = linhas.Sum(Function(x) x.Total)
            Dim nat = Natureza(tipo)
            Dim pendente As Decimal = If(EPagoNoAto(tipo) OrElse nat = "C" OrElse Not EmContaCorrente(tipo), 0D, total)
            Dim dataVenc As Date = If(doc.DataVencimento = Date.MinValue, dataDoc, doc.DataVencimento.Date)
            Dim id As String = Guid.NewGuid().ToString()
            Dim cli = doc.Cliente

            BdX("INSERT INTO ws_documentos (id_doc, tipo_doc, serie, numero, data_doc, data_vencimento, cod_entidade, nif, nome_cliente, morada, cod_postal, localidade, " &
              "nif_faturacao, email, modo_pag, cond_pag, cae, conta_banc, id_banco, obs, total_mercadoria, total_desconto, total_iva, total_documento, valor_pendente, natureza, " &
              "nota_pagamento, ref_id_agenda, ref_id_responsavel, doc_guid, cdu_ano, cdu_turma, utilizador, hash) VALUES " &
              "(@id, @tipo, @serie, @numero, @data, @venc, @cod, @nif, @nome, @morada, @cp, @loc, @niff, @email, @modo, @cond, @cae, @conta, @banco, @obs, " &
              "@merc, @desc, @iva, @total, @pend, @nat, @np, @agenda, @resp, @guid, @ano, @turma, @util, @hash)",
              Par("id", id), Par("tipo", tipo), Par("serie", serie), Par("numero", numero), Par("data", dataDoc), Par("venc", dataVenc),
              Par("cod", codCli), Par("nif", If(cli.Nif, "")), Par("nome", If(cli.Nome, "")), Par("morada", If(cli.Morada, "")), Par("cp", If(cli.CodPostal, "")),
              Par("loc", If(cli.Localidade, "")), Par("niff", If(cli.NIFFaturacao, "")), Par("email", If(cli.Email, "")),
              Par("modo", Texto(doc.ModoPag)), Par("cond", Texto(doc.CondicoesPag)), Par("cae", If(String.IsNullOrEmpty(cae), Texto(doc.CAE), cae)),
              Par("conta", Texto(doc.ContaBanc)), Par("banco", Texto(doc.IdBanco)), Par("obs", Texto(doc.Obs)),
              Par("merc", totMerc), Par("desc", totDesc), Par("iva", totIva), Par("total", total), Par("pend", pendente), Par("nat", nat),
              Par("np", CBool(doc.NotaPagamento)), Par("agenda", Inteiro(doc.RefIdAgenda)), Par("resp", Inteiro(doc.RefIdResponsavel)),
              Par("guid", Texto(doc.DocGuid)), Par("ano", Texto(doc.CDU_ANO)), Par("turma", Texto(doc.CDU_TURMA)), Par("util", If(utilizador, "")),
              Par("hash", Assinatura(tipo, serie, numero, dataDoc, total)))

            Dim n As Integer = 1
            For Each l In linhas
                BdX("INSERT INTO ws_linhas_documento (id_doc, num_linha, artigo, descricao, quantidade, preco_unitario, desconto, cod_iva, taxa_iva, total_liquido, " &
                  "valor_desconto, valor_iva, total_linha, linha_comentario, id_doc_origem, ref_linha_agenda) VALUES " &
                  "(@id, @n, @art, @descr, @qt, @preco, @desc, @codiva, @taxa, @liq, @vdesc, @viva, @total, @com, @orig, @ag)",
                  Par("id", id), Par("n", n), Par("art", l.Artigo), Par("descr", l.Descricao), Par("qt", l.Quantidade), Par("preco", l.Preco), Par("desc", l.Desconto),
                  Par("codiva", l.CodIva), Par("taxa", l.TaxaIva), Par("liq", l.Liquido), Par("vdesc", l.ValorDesconto), Par("viva", l.ValorIva), Par("total", l.Total),
                  Par("com", l.Comentario), Par("orig", l.IdDocOrigem), Par("ag", l.RefLinhaAgenda))
                n += 1
            Next

            ' Credit note or receipt: reduces the pending amount of the source documents named in the lines
            If nat = "C" Then
                For Each grupo In linhas.Where(Function(x) x.IdDocOrigem <> "" AndAlso Not x.Comentario).GroupBy(Function(x) x.IdDocOrigem)
                    Liquida(id, grupo.Key, grupo.Sum(Function(x) x.Total))
                Next
            End If
            ' Invoice-receipt (paid on the spot): it settles itself, and the receipt that settles it is the document itself
            If EPagoNoAto(tipo) AndAlso tipo.ToUpper() <> "PF" AndAlso total > 0 Then
                BdX("INSERT INTO ws_liquidacoes (id_recibo, id_doc, valor_recebido, valor_pendente) VALUES (@r, @r, @v, @v)", Par("r", id), Par("v", total))
            End If

            Return Le(id)
        End Function

        ''' <summary>Takes an amount off a document's pending amount and records the settlement.</summary>
        Friend Shared Function Liquida(idLiquidacao As String, idDoc As String, valor As Decimal) As Decimal
            Dim dt = BdQ("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @id AND NOT anulado", Par("id", idDoc))
            If dt.Rows.Count = 0 Then Return 0
            Dim pend = LeD(dt.Rows(0), "valor_pendente")
            Dim abate = Math.Min(pend, Arred(valor))
            If abate <= 0 Then Return 0
            BdX("UPDATE ws_documentos SET valor_pendente = valor_pendente - @v, data_atualizacao = now() WHERE id_doc = @id", Par("v", abate), Par("id", idDoc))
            BdX("INSERT INTO ws_liquidacoes (id_recibo, id_doc, valor_recebido, valor_pendente) VALUES (@r, @d, @v, @p)",
              Par("r", idLiquidacao), Par("d", idDoc), Par("v", abate), Par("p", pend))
            Return abate
        End Function

        ''' <summary>
        ''' Creates a receipt that settles the given documents (the amount to pay on each comes in its TotalDocumento).
        ''' </summary>
        Friend Shared Function CriaRecibo(docs As List(Of Documento), modoPag As String, serie As String, tipoDoc As String, ByRef msg As String,
                                          contaBanc As String, dataDoc As Date, utilizador As String, obs As String, numCheque As String,
                                          bancoCheque As String, idBanco As String) As Documento
            msg = ""
            If docs Is Nothing OrElse docs.Count = 0 Then msg = "Não foram indicados documentos a liquidar." : Return Nothing
            If String.IsNullOrEmpty(tipoDoc) Then msg = "O tipo de documento do recibo não está definido." : Return Nothing
            If String.IsNullOrEmpty(serie) Then msg = "A série do recibo não está definida." : Return Nothing

            ' Checks the documents and their pending amounts
            Dim aLiquidar As New List(Of KeyValuePair(Of String, Decimal))
            Dim primeiro As Documento = Nothing
            For Each d In docs
                Dim orig = Le(d.IDdoc)
                If orig Is Nothing Then msg = "O documento " & d.DescricaoDoc & " não existe." : Return Nothing
                If CBool(orig.Anulado) Then msg = "O documento " & Descricao(orig) & " está anulado." : Return Nothing
                Dim valor As Decimal = Arred(CDec(d.TotalDocumento))
                ' A pending credit comes with a negative amount: it is settled by its absolute value and lowers the receipt's total.
                If valor = 0 Then Continue For
                If Math.Abs(valor) > CDec(orig.ValorPendente) Then
                    msg = "O valor a liquidar do documento " & Descricao(orig) & " (" & NumTexto(valor) & ") é superior ao pendente (" & NumTexto(CDec(orig.ValorPendente)) & ")."
                    Return Nothing
                End If
                aLiquidar.Add(New KeyValuePair(Of String, Decimal)(orig.IDdoc, valor))
                If primeiro Is Nothing Then primeiro = orig
            Next
            If primeiro Is Nothing Then msg = "Não há valores a liquidar." : Return Nothing

            Dim excesso As Decimal = Arred(docs.Max(Function(x) CDec(x.ValorExcesso)))
            If excesso < 0 Then excesso = 0
            Dim total = aLiquidar.Sum(Function(x) x.Value) + excesso
            ' A receipt needs a total of zero or more; a CTSIMP credit note (not a settlement type) pays the client back with less.
            If total < 0 AndAlso ELiquidacao(tipoDoc) Then msg = "O total do recibo não pode ser inferior a zero." : Return Nothing
            Dim dData As Date = If(dataDoc = Date.MinValue, Date.Today, dataDoc.Date)

            GaranteTipo(tipoDoc)
            Dim numero = ProximoNumero(tipoDoc, serie, dData, msg)
            If numero = 0 Then Return Nothing
            Dim id As String = Guid.NewGuid().ToString()
            Dim cli = primeiro.Cliente
            ' An invoice-receipt of payment notes takes its type's side (debit): it is their sale. One that pays other documents is a
            ' payment, a credit as receipts, treasury movements and credit notes are.
            Dim nat = If(EPagoNoAto(tipoDoc) AndAlso aLiquidar.All(Function(x) CBool(Le(x.Key).NotaPagamento)), Natureza(tipoDoc), "C")
            BdX("INSERT INTO ws_documentos (id_doc, tipo_doc, serie, numero, data_doc, data_vencimento, cod_entidade, nif, nome_cliente, morada, cod_postal, localidade, " &
              "nif_faturacao, email, modo_pag, conta_banc, id_banco, num_cheque, banco_cheque, obs, total_mercadoria, total_documento, valor_pendente, natureza, " &
              "ref_id_agenda, utilizador, hash) VALUES (@id, @tipo, @serie, @numero, @data, @data, @cod, @nif, @nome, @morada, @cp, @loc, @niff, @email, @modo, @conta, " &
              "@banco, @cheque, @bcheque, @obs, @total, @total, 0, @nat, @agenda, @util, @hash)",
              Par("id", id), Par("tipo", tipoDoc), Par("serie", serie), Par("numero", numero), Par("data", dData), Par("cod", If(cli.CodEntidade, "")),
              Par("nif", If(cli.Nif, "")), Par("nome", If(cli.Nome, "")), Par("morada", If(cli.Morada, "")), Par("cp", If(cli.CodPostal, "")),
              Par("loc", If(cli.Localidade, "")), Par("niff", If(cli.NIFFaturacao, "")), Par("email", If(cli.Email, "")), Par("modo", If(modoPag, "")),
              Par("conta", If(contaBanc, "")), Par("banco", If(idBanco, "")), Par("cheque", If(numCheque, "")), Par("bcheque", If(bancoCheque, "")),
              Par("obs", If(obs, "")), Par("total", total), Par("nat", nat), Par("agenda", Inteiro(docs(0).RefIdAgenda)), Par("util", If(utilizador, "")),
              Par("hash", Assinatura(tipoDoc, serie, numero, dData, total)))

            Dim n = 1
            For Each liqPar In aLiquidar
                Dim orig = Le(liqPar.Key)
                ' An invoice-receipt is the fiscal document of a payment note it settles whole: it takes that note's lines.
                If nat = "D" AndAlso CDec(orig.ValorPendente) = CDec(orig.TotalDocumento) AndAlso liqPar.Value = CDec(orig.TotalDocumento) Then
                    BdX("INSERT INTO ws_linhas_documento (id_doc, num_linha, artigo, descricao, quantidade, preco_unitario, desconto, cod_iva, taxa_iva, total_liquido, valor_desconto, " &
                      "valor_iva, total_linha, linha_comentario, id_doc_origem, id_linha_origem) SELECT @id, @n - 1 + row_number() OVER (ORDER BY num_linha), artigo, descricao, quantidade, " &
                      "preco_unitario, desconto, cod_iva, taxa_iva, total_liquido, valor_desconto, valor_iva, total_linha, linha_comentario, id_doc, id_linha FROM ws_linhas_documento WHERE id_doc = @orig",
                      Par("id", id), Par("n", n), Par("orig", liqPar.Key))
                    n += orig.LinhasDoc.Count - 1
                Else
                    BdX("INSERT INTO ws_linhas_documento (id_doc, num_linha, descricao, quantidade, preco_unitario, total_liquido, total_linha, id_doc_origem) " &
                      "VALUES (@id, @n, @descr, 1, @v, @v, @v, @orig)",
                      Par("id", id), Par("n", n), Par("descr", "Liquidação de " & Descricao(orig)), Par("v", liqPar.Value), Par("orig", liqPar.Key))
                End If
                Liquida(id, liqPar.Key, Math.Abs(liqPar.Value))
                n += 1
            Next
            If excesso > 0 Then
                BdX("INSERT INTO ws_linhas_documento (id_doc, num_linha, descricao, quantidade, preco_unitario, total_liquido, total_linha) VALUES (@id, @n, @descr, 1, @v, @v, @v)",
                  Par("id", id), Par("n", n), Par("descr", "Adiantamento"), Par("v", excesso))
            End If
            ' The invoice-receipt's goods, discount and VAT totals follow its lines.
            If nat = "D" Then BdX("UPDATE ws_documentos SET total_mercadoria = s.m, total_desconto = s.d, total_iva = s.i FROM (SELECT sum(total_liquido) AS m, sum(valor_desconto) AS d, " &
              "sum(valor_iva) AS i FROM ws_linhas_documento WHERE id_doc = @id) s WHERE id_doc = @id", Par("id", id))
            Return Le(id)
        End Function

        ''' <summary>Annuls a document. A document with active settlements cannot be annulled before its receipt is annulled.</summary>
        Friend Shared Function Anula(idDoc As String, ByRef msg As String) As Boolean
            msg = ""
            Dim doc = Le(idDoc)
            If doc Is Nothing Then msg = "O documento não existe." : Return False
            If CBool(doc.Anulado) Then msg = "O documento " & Descricao(doc) & " já está anulado." : Return False
            Dim liq = BdQ("SELECT l.id_recibo FROM ws_liquidacoes l JOIN ws_documentos r ON r.id_doc = l.id_recibo WHERE l.id_doc = @id AND l.id_recibo <> l.id_doc AND NOT l.anulada AND NOT r.anulado",
                        Par("id", idDoc))
            If liq.Rows.Count > 0 Then
                msg = "O documento " & Descricao(doc) & " tem liquidações. Anule primeiro os recibos ou notas de crédito que o liquidam."
                Return False
            End If
            ' Restores the pending amounts of the documents this one settled (receipt or credit note)
            Dim liquidados = BdQ("SELECT id_linha, id_doc, valor_recebido FROM ws_liquidacoes WHERE id_recibo = @id AND NOT anulada", Par("id", idDoc))
            For Each r As DataRow In liquidados.Rows
                BdX("UPDATE ws_documentos SET valor_pendente = valor_pendente + @v, data_atualizacao = now() WHERE id_doc = @d",
                  Par("v", LeD(r, "valor_recebido")), Par("d", LeS(r, "id_doc")))
                BdX("UPDATE ws_liquidacoes SET anulada = true WHERE id_linha = @l", Par("l", LeI(r, "id_linha")))
            Next
            BdX("UPDATE ws_documentos SET anulado = true, data_anulacao = now(), valor_pendente = 0, data_atualizacao = now() WHERE id_doc = @id", Par("id", idDoc))
            Return True
        End Function

#End Region

#Region "Leitura"

        Friend Const SelectDoc As String = "SELECT d.* FROM ws_documentos d "

        Friend Shared Function Le(idDoc As String) As Documento
            If String.IsNullOrEmpty(idDoc) Then Return Nothing
            Dim dt = BdQ(SelectDoc & "WHERE d.id_doc = @id", Par("id", idDoc))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim doc = ParaDocumento(dt.Rows(0))
            doc.LinhasDoc = LeLinhas(idDoc)
            Return doc
        End Function

        Friend Shared Function LePorNumero(tipo As String, serie As String, numero As Integer) As Documento
            Dim dt = BdQ("SELECT id_doc FROM ws_documentos WHERE tipo_doc = @t AND serie = @s AND numero = @n", Par("t", tipo), Par("s", serie), Par("n", numero))
            If dt.Rows.Count = 0 Then Return Nothing
            Return Le(LeS(dt.Rows(0), "id_doc"))
        End Function

        Friend Shared Function ParaDocumento(r As DataRow) As Documento
            Dim doc As New Documento()
            doc.IDdoc = LeS(r, "id_doc")
            doc.TipoDocumento = LeS(r, "tipo_doc")
            doc.TipoDocExterno = LeS(r, "tipo_doc")
            doc.TipoDoc = LeS(r, "tipo_doc")
            doc.Serie = LeS(r, "serie")
            doc.Numero = LeI(r, "numero")
            doc.DataDoc = LeDt(r, "data_doc")
            doc.DataVencimento = LeDt(r, "data_vencimento")
            doc.DataGravacao = LeDt(r, "data_gravacao")
            doc.DataAtualizacao = LeDt(r, "data_atualizacao")
            doc.AnoEconomico = LeDt(r, "data_doc").Year.ToString()
            doc.Exercicio = LeDt(r, "data_doc").Year.ToString()
            Dim cli As New DadosCliente()
            cli.CodEntidade = LeS(r, "cod_entidade")
            cli.Nif = LeS(r, "nif")
            cli.Nome = LeS(r, "nome_cliente")
            cli.Morada = LeS(r, "morada")
            cli.CodPostal = LeS(r, "cod_postal")
            cli.Localidade = LeS(r, "localidade")
            cli.NIFFaturacao = LeS(r, "nif_faturacao")
            cli.Email = LeS(r, "email")
            doc.Cliente = cli
            doc.ModoPag = LeS(r, "modo_pag")
            doc.CondicoesPag = LeS(r, "cond_pag")
            doc.CAE = LeS(r, "cae")
            doc.ContaBanc = LeS(r, "conta_banc")
            doc.IdBanco = LeS(r, "id_banco")
            doc.Obs = LeS(r, "obs")
            doc.TotalDocumento = CDbl(LeD(r, "total_documento"))
            doc.ValorPendente = CDbl(LeD(r, "valor_pendente"))
            doc.Anulado = LeB(r, "anulado")
            doc.NotaPagamento = LeB(r, "nota_pagamento")
            doc.RefIdAgenda = LeI(r, "ref_id_agenda")
            doc.DocGuid = LeS(r, "doc_guid")
            doc.CDU_ANO = LeS(r, "cdu_ano")
            doc.CDU_TURMA = LeS(r, "cdu_turma")
            doc.DescricaoDoc = LeS(r, "tipo_doc") & " " & LeS(r, "serie") & "/" & LeI(r, "numero").ToString()
            Return doc
        End Function

        Friend Shared Function LeLinhas(idDoc As String) As List(Of LinhasDocumento)
            Dim lst As New List(Of LinhasDocumento)
            Dim dt = BdQ("SELECT * FROM ws_linhas_documento WHERE id_doc = @id ORDER BY num_linha", Par("id", idDoc))
            For Each r As DataRow In dt.Rows
                Dim l As New LinhasDocumento()
                l.Referencia = LeS(r, "artigo")
                l.Descricao = LeS(r, "descricao")
                l.Quantidade = LeD(r, "quantidade")
                l.Valor = LeD(r, "preco_unitario")
                l.Desconto = CDbl(LeD(r, "desconto"))
                l.Iva = CDbl(LeD(r, "taxa_iva"))
                l.TaxaIva = LeD(r, "taxa_iva") / 100D
                l.CodigoIva = LeS(r, "cod_iva")
                l.LinhaComentario = LeB(r, "linha_comentario")
                l.IDDoc = If(LeS(r, "id_doc_origem") = "", idDoc, LeS(r, "id_doc_origem"))
                lst.Add(l)
            Next
            Return lst
        End Function

        Friend Shared Function Descricao(doc As Documento) As String
            If doc Is Nothing Then Return ""
            Return doc.TipoDocumento & " " & doc.Serie & "/" & doc.Numero.ToString()
        End Function

#End Region

#Region "Auxiliares"

        Friend Shared Function Texto(v As Object) As String
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            Return v.ToString()
        End Function

        Friend Shared Function Inteiro(v As Object) As Integer
            If v Is Nothing OrElse v Is DBNull.Value OrElse Not IsNumeric(v) Then Return 0
            Return CInt(v)
        End Function

        ''' <summary>Plain document signature (chained by type, series, number, date and total), as the certified program keeps it.</summary>
        Friend Shared Function Assinatura(tipo As String, serie As String, numero As Integer, data As Date, total As Decimal) As String
            Using sha = System.Security.Cryptography.SHA1.Create()
                Dim txt = data.ToString("yyyy-MM-dd") & ";" & tipo & " " & serie & "/" & numero & ";" & NumTexto(total)
                Return Convert.ToBase64String(sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(txt)))
            End Using
        End Function

#End Region

    End Class

End Namespace
