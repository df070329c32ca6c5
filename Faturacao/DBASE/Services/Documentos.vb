' Data services of Faturacao.DBASE.Services.Documentos: the local record of documents issued for the agendas
' (sales, receipts, current-account pending documents, fines), bad debts and series settings, on PostgreSQL.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models.Admin
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao

Namespace DBASE.Services.Documentos

    ''' <summary>Queries that join the various stored documents.</summary>
    Public Class DocumentosGeralService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        ''' <summary>Whether the agenda has issued documents (invoiced lines or stored documents).</summary>
        Public Function AgendaTemDocumentos(idAgenda As Integer) As Boolean
            ' The agenda counts as having documents if any of three sources has a row: an agenda
            ' line linked to an invoice or credit-note id that is neither null nor empty, a sales
            ' document that is not cancelled, or a receipt that is not cancelled.
            Return Bd.Existe(CnnStr, "SELECT 1 FROM linhasagenda WHERE idagenda = @a AND (COALESCE(iddoc, '') <> '' OR COALESCE(iddocnc, '') <> '') " &
                             "UNION ALL SELECT 1 FROM documentosvenda WHERE idagenda = @a AND NOT anulado " &
                             "UNION ALL SELECT 1 FROM documentosliquidacao WHERE idagenda = @a AND NOT anulado", "a", idAgenda)
        End Function

        Public Function ExisteDocIncobravel(tipoDoc As String, serie As String, numero As String) As Boolean
            Return Bd.Existe(CnnStr, "SELECT 1 FROM docsincobraveis WHERE tipodoc = @t AND serie = @s AND numero = @n", "t", tipoDoc, "s", serie, "n", numero)
        End Function

        ''' <summary>Marks the document as a bad debt. Returns the saved record (Nothing if it was not saved).</summary>
        Public Function SaveDocumentoIncobravel(tipoDoc As String, serie As String, numero As String, utilizador As String) As DataRow
            ' ON CONFLICT DO NOTHING makes a repeat marking of the same document a no-op, so the
            ' SELECT that follows returns the row that was already there.
            Bd.X(CnnStr, "INSERT INTO docsincobraveis (tipodoc, serie, numero, utilizador) VALUES (@t, @s, @n, @u) ON CONFLICT DO NOTHING",
                 "t", tipoDoc, "s", serie, "n", numero, "u", If(utilizador, ""))
            ' The row is read back by type, series and number rather than taken from the INSERT,
            ' so the result is the same whether the row was just added or already existed.
            Dim t = Bd.Q(CnnStr, "SELECT * FROM docsincobraveis WHERE tipodoc = @t AND serie = @s AND numero = @n", "t", tipoDoc, "s", serie, "n", numero)
            Return If(t.Rows.Count > 0, t.Rows(0), Nothing)
        End Function

        Public Sub RemoveDocIncobravel(tipoDoc As String, serie As String, numero As String)
            Bd.X(CnnStr, "DELETE FROM docsincobraveis WHERE tipodoc = @t AND serie = @s AND numero = @n", "t", tipoDoc, "s", serie, "n", numero)
        End Sub

        ''' <summary>The agenda's current account: sales and pending documents as debits, receipts as credits, with the running balance.</summary>
        Public Function GetContaCorrenteAgenda(idAgenda As Integer, acesso As AcessoServico) As List(Of ContaCorrente)
            ' Sales documents, pending documents and receipts are collected into one list and then
            ' sorted by date. Each line carries its own debit or credit, its bad-debt flag and the
            ' amount still pending.
            Dim lista As New List(Of ContaCorrente)
            Dim incobraveis As New HashSet(Of String)
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT tipodoc || '|' || serie || '|' || numero FROM docsincobraveis").Rows
                incobraveis.Add(CStr(r(0)))
            Next
            ' Codes of the document types whose TipoIdent is credit note. A sales document of one
            ' of these types is booked as a credit, not a debit. With no access data the set stays
            ' empty, so every sales document is a debit.
            Dim tiposCredito As New HashSet(Of String)
            If acesso IsNot Nothing AndAlso acesso.TipoDocs IsNot Nothing Then
                For Each t In acesso.TipoDocs
                    If t.TipoIdent = TipoDoc.NotaCredito Then tiposCredito.Add(CStr(t.CodTipoDoc))
                Next
            End If
            ' Series set not to show in the current account.
            Dim seriesOcultas As New HashSet(Of String)
            For Each c In Bd.Ler(Of SerieConfig)(CnnStr, "serieconfig", "")
                If Not c.MostrarNaContaCorrente Then seriesOcultas.Add(If(c.TipoDoc, "").Trim() & "|" & If(c.Serie, "").Trim())
            Next
            ' Maps a document id to its pending value from ws_documentos. If two rows share an id,
            ' the later row read overwrites the earlier one.
            Dim pendentes As New Dictionary(Of String, Decimal)
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT id_doc, valor_pendente FROM ws_documentos WHERE ref_id_agenda = @a", "a", idAgenda).Rows
                pendentes(Bd.Texto(r, "id_doc")) = CDec(r("valor_pendente"))
            Next
            ' This closure adds one movement to the list. It skips hidden series and puts the
            ' absolute value in Debito or Credito, so a negative total never flips the side. A
            ' document with no date gets Date.MinValue.
            Dim acrescenta = Sub(idDoc As String, tipo As String, serie As String, numero As String, data As Date?, valor As Double, credito As Boolean, nif As String, nome As String, codEnt As String)
                                 If seriesOcultas.Contains(If(tipo, "").Trim() & "|" & If(serie, "").Trim()) Then Exit Sub
                                 Dim c As New ContaCorrente
                                 c.IdDoc = idDoc
                                 c.TipoDoc = tipo
                                 c.Serie = serie
                                 c.Numero = numero
                                 c.Documento = tipo & " " & serie & "/" & numero
                                 c.DataDoc = If(data, Date.MinValue)
                                 If credito Then c.Credito = CDec(Math.Abs(valor)) Else c.Debito = CDec(Math.Abs(valor))
                                 c.NifCliente = nif
                                 c.NomeCliente = nome
                                 c.CodEntidade = codEnt
                                 ' The movement's document. The general current account leaves these out of "Sem Agenda" by their id.
                                 c.IdentDoc = New InfoDocGerado With {.IDdoc = idDoc, .TipoDoc = tipo, .Serie = serie, .Numero = numero,
                                                                      .CodigoEntidade = codEnt, .NifEntidade = nif, .NomeCliente = nome}
                                 c.Incobravel = incobraveis.Contains(tipo & "|" & serie & "|" & numero)
                                 c.Pendente = If(pendentes.ContainsKey(If(idDoc, "")), pendentes(idDoc), 0D)
                                 lista.Add(c)
                             End Sub
            ' Cancelled sales documents are dropped here. Credit notes are recognised by type code
            ' through tiposCredito. For example, an invoice of 100 becomes Debito 100, and a
            ' credit note of -30 becomes Credito 30.
            For Each d In New DocumentosVendaService().GetDocumentosAgenda(idAgenda).Where(Function(x) Not x.Anulado)
                acrescenta(d.ExternalIDdoc, d.TipoDoc, d.Serie, d.Numero, d.DataDocumento, d.ValorTotal, tiposCredito.Contains(d.TipoDoc), d.NIFEntidade, d.NomeEntidade, d.CodEntidade)
            Next
            ' Pending current-account documents are always debits.
            For Each d In Bd.Ler(Of DocumentoPendenteCC)(CnnStr, "documentospendentescc", "idagenda = @a AND NOT anulado", "a", idAgenda)
                acrescenta(d.ExternalIDdoc, d.TipoDoc, d.Serie, d.Numero, d.DataDocumento, d.ValorTotal, False, d.NIFEntidade, d.NomeEntidade, d.CodEntidade)
            Next
            ' Receipts are always credits. Their external receipt id and NumDoc fill the IdDoc and
            ' Numero fields.
            For Each d In Bd.Ler(Of DocumentoDeLiquidacao)(CnnStr, "documentosliquidacao", "idagenda = @a AND NOT anulado", "a", idAgenda)
                acrescenta(d.ExternalIDRecibo, d.TipoDoc, d.Serie, d.NumDoc, d.DataDoc, d.Valor, True, d.NIF, d.NomeCliente, d.CodEntidade)
            Next
            ' Lines with no date carry Date.MinValue, so they sort to the top.
            lista = lista.OrderBy(Function(c) CDate(c.DataDoc)).ToList()
            ' Each line's own amount: the current-account group (GrupoContaCorrente) adds the lines up into the running balance.
            For Each c In lista
                ' For the invoice of 100 and the credit note of 30 above, Saldo is 100 and -30,
                ' and they add up to a balance of 70.
                c.Saldo = c.Debito - c.Credito
            Next
            Return lista
        End Function

        ''' <summary>Lines of the receipts that settled each document.</summary>
        Public Function GetDcIdDocsRecibos(idsDocs As List(Of String)) As Dictionary(Of String, List(Of LinhasLiquidacao))
            Dim dc As New Dictionary(Of String, List(Of LinhasLiquidacao))
            ' Collects every receipt that is not cancelled and settled at least one of the
            ' requested documents. The same receipt may also have settled documents that were not
            ' asked for.
            Dim idsRecibos = Bd.Q(CnnStr, "SELECT DISTINCT id_recibo FROM ws_liquidacoes WHERE id_doc = ANY(@ids) AND NOT anulada", "ids", idsDocs.ToArray()).
                Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
            ' When no receipt settled any requested document, the result is an empty dictionary
            ' and the settlement lines are never read.
            If idsRecibos.Count = 0 Then Return dc
            Dim pedidos As New HashSet(Of String)(idsDocs)
            ' Reads all lines of those receipts. Lines for documents outside the request are
            ' skipped, so each key holds only lines for its own document. A requested document
            ' that was never settled has no key.
            For Each l In ConsultasDocumentos.LinhasLiquidacao(idsRecibos)
                If Not pedidos.Contains(l.IdDoc) Then Continue For
                If Not dc.ContainsKey(l.IdDoc) Then dc.Add(l.IdDoc, New List(Of LinhasLiquidacao))
                dc(l.IdDoc).Add(l)
            Next
            Return dc
        End Function

        ''' <summary>NIF (or client code, if accepted) → name, for the clients of the agenda's documents.</summary>
        Public Function GetDcNIFNomesEmDocumentos(idAgenda As Integer, aceitaCodigoCliente As Boolean) As Dictionary(Of String, String)
            Dim dc As New Dictionary(Of String, String)
            ' No cancellation filter is applied, so clients of cancelled documents are included
            ' too.
            For Each d In New DocumentosVendaService().GetDocumentosAgenda(idAgenda)
                ' The client code is the key only when the NIF is empty and codes are accepted.
                ' For example, a document with NIF "" and code "C1" gives key "C1" if
                ' aceitaCodigoCliente is True, and is skipped otherwise.
                Dim chave = If(String.IsNullOrEmpty(d.NIFEntidade) AndAlso aceitaCodigoCliente, d.CodEntidade, d.NIFEntidade)
                If String.IsNullOrEmpty(chave) Then Continue For
                ' If several documents share a key, the name from the first one read is kept.
                If Not dc.ContainsKey(chave) Then dc.Add(chave, d.NomeEntidade)
            Next
            Return dc
        End Function

        Public Function GetDocumentoVendasModoPagDebitoDireto() As List(Of DocumentoDeVenda)
            ' Only documents that are not cancelled and whose stored payment mode is 'DD'.
            Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "modopag = 'DD' AND NOT anulado")
        End Function

        ''' <summary>"TIPO|SERIE" keys of the configured series whose e-mail sending is as given (False: series not sent).</summary>
        Public Function GetHashSerieConfig(permiteEnvioPorEmail As Boolean) As HashSet(Of String)
            Dim hs As New HashSet(Of String)
            For Each c In Bd.Ler(Of SerieConfig)(CnnStr, "serieconfig", "")
                ' Keys use the same trimmed "TIPO|SERIE" form as the hidden-series set in
                ' GetContaCorrenteAgenda. With False, the result holds the series that are not
                ' sent by e-mail.
                If c.PermiteEnvioPorEmail = permiteEnvioPorEmail Then hs.Add(If(c.TipoDoc, "").Trim() & "|" & If(c.Serie, "").Trim())
            Next
            Return hs
        End Function

        Public Function SaveSerieConfig(config As SerieConfig, utilizador As String) As SerieConfig
            ' A new setting takes the id of any stored row with the same type and series, so
            ' saving the same pair twice writes to that row instead of adding a second one.
            If config.ID = 0 Then
                Dim id = Bd.Escalar(CnnStr, "SELECT id FROM serieconfig WHERE tipodoc = @t AND serie = @s", "t", config.TipoDoc, "s", config.Serie)
                If id IsNot Nothing Then config.ID = CInt(id)
            End If
            Bd.Gravar(CnnStr, "serieconfig", config, "tipodoc", If(config.TipoDoc, ""), "serie", If(config.Serie, ""))
            Return config
        End Function

        ''' <summary>Agenda where the document (id, or type, series and number) was stored; 0 if none.</summary>
        Public Function GetIdAgendaDoDocumento(idDoc As String) As Integer
            ' The tables are tried in this order, and the first positive agenda id wins. A missing
            ' or zero result moves on to the next query.
            For Each consulta In {"SELECT idagenda FROM documentosvenda WHERE iddoc = @d",
                             "SELECT idagenda FROM documentosliquidacao WHERE iddoc = @d",
                             "SELECT idagenda FROM documentospendentescc WHERE iddoc = @d",
                             "SELECT idagenda FROM linhasagenda WHERE iddoc = @d OR iddocnc = @d",
                             "SELECT ref_id_agenda FROM ws_documentos WHERE id_doc = @d AND ref_id_agenda > 0"}
                ' LIMIT 1 is appended because an id can match several rows, for example several
                ' agenda lines.
                Dim v = Bd.Escalar(CnnStr, consulta & " LIMIT 1", "d", If(idDoc, ""))
                If v IsNot Nothing AndAlso CInt(v) > 0 Then Return CInt(v)
            Next
            Return 0
        End Function

        Public Function GetIdAgendaDoDocumento(tipoDoc As String, serie As String, numero As String) As Integer
            ' The number is compared as text against numero::text, because ws_documentos stores it
            ' with another type.
            Dim idDoc = Bd.Escalar(CnnStr, "SELECT id_doc FROM ws_documentos WHERE tipo_doc = @t AND serie = @s AND numero::text = @n", "t", tipoDoc, "s", serie, "n", numero)
            ' When ws_documentos knows the document, the answer comes only from the id lookup,
            ' which may be 0. The sales-document fallback below is then not tried.
            If idDoc IsNot Nothing Then Return GetIdAgendaDoDocumento(CStr(idDoc))
            ' This fallback is used only when the document is missing from ws_documentos.
            Dim v = Bd.Escalar(CnnStr, "SELECT idagenda FROM documentosvenda WHERE tipodoc = @t AND serie = @s AND numero = @n LIMIT 1", "t", tipoDoc, "s", serie, "n", numero)
            Return If(v Is Nothing, 0, CInt(v))
        End Function

        Public Function GetIdsAgendasDocumentosNoPeriodo(dataInicio As Date, dataFim As Date) As List(Of Integer)
            ' BETWEEN includes both end days, and .Date drops any time part. Cancelled documents
            ' are included, and agenda 0 (one-off sales) is left out.
            Return Bd.Q(CnnStr, "SELECT DISTINCT idagenda FROM documentosvenda WHERE datadoc BETWEEN @i AND @f AND idagenda > 0 ORDER BY idagenda",
                        "i", dataInicio.Date, "f", dataFim.Date).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToList()
        End Function
    End Class

    ''' <summary>Sales documents issued for the agendas.</summary>
    Public Class DocumentosVendaService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        Public Sub SaveDocumento(doc As DocumentoDeVenda, utilizador As String)
            ' A new document takes the id of the stored row with the same external id, so saving
            ' the same issued document again updates it and does not duplicate it.
            If doc.ID = 0 Then
                Dim id = Bd.Escalar(CnnStr, "SELECT id FROM documentosvenda WHERE iddoc = @d", "d", If(doc.ExternalIDdoc, ""))
                If id IsNot Nothing Then doc.ID = CInt(id)
            End If
            ' The creation time is set only once, so later saves keep the original value.
            If doc.CreatedOn = Date.MinValue Then doc.CreatedOn = Date.Now
            ' The date is written as a day without time, or as null when the document has none.
            ' Null text fields are written as "".
            Bd.Gravar(CnnStr, "documentosvenda", doc, "iddoc", If(doc.ExternalIDdoc, ""), "idagenda", doc.IdAgenda, "tipodoc", If(doc.TipoDoc, ""),
                      "serie", If(doc.Serie, ""), "numero", If(doc.Numero, ""), "datadoc", If(doc.DataDocumento.HasValue, CType(doc.DataDocumento.Value.Date, Object), Nothing),
                      "anulado", doc.Anulado, "modopag", If(doc.ModoPag, ""), "nif", If(doc.NIFEntidade, ""))
        End Sub

        Public Function ExisteDoc(idDoc As String) As Boolean
            Return Bd.Existe(CnnStr, "SELECT 1 FROM documentosvenda WHERE iddoc = @d", "d", If(idDoc, ""))
        End Function

        Public Function GetDocumento(idDoc As String) As DocumentoDeVenda
            Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "iddoc = @d", "d", If(idDoc, "")).FirstOrDefault()
        End Function

        Public Function GetDocumentosIds(ids As IEnumerable(Of String)) As List(Of DocumentoDeVenda)
            ' This overload matches external document ids. The Integer overload below matches row
            ' ids.
            Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "iddoc = ANY(@ids)", "ids", ids.ToArray())
        End Function

        Public Function GetDocumentosIds(ids As IEnumerable(Of Integer)) As List(Of DocumentoDeVenda)
            Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "id = ANY(@ids)", "ids", ids.ToArray())
        End Function

        ''' <summary>All stored documents of agendas (a one-off sale has none).</summary>
        Public Function GetDocumentosAgenda() As List(Of DocumentoDeVenda)
            Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "idagenda <> 0")
        End Function

        ''' <summary>The agenda's documents.</summary>
        Public Function GetDocumentosAgenda(idAgenda As Integer) As List(Of DocumentoDeVenda)
            Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "idagenda = @a", "a", idAgenda)
        End Function

        ''' <summary>The documents of the given agendas.</summary>
        Public Function GetDocumentosAgenda(idsAgendas As List(Of Integer)) As List(Of DocumentoDeVenda)
            ' A Nothing list becomes an empty array, so no document matches.
            Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "idagenda = ANY(@a)", "a", If(idsAgendas, New List(Of Integer)).ToArray())
        End Function

        ''' <summary>The agenda's documents of the given types.</summary>
        Public Function GetDocumentosAgenda(idAgenda As Integer, tiposDoc As List(Of String)) As List(Of DocumentoDeVenda)
            ' A Nothing type list also matches nothing. This differs from the period overload
            ' below, where an empty list means all types.
            Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "idagenda = @a AND tipodoc = ANY(@t)", "a", idAgenda, "t", If(tiposDoc, New List(Of String)).ToArray())
        End Function

        ''' <summary>Documents of the period of the given types (all types if the list is empty).</summary>
        Public Function GetDocumentosAgenda(dataInicio As Date, dataFim As Date, tiposDoc As List(Of String)) As List(Of DocumentoDeVenda)
            If tiposDoc Is Nothing OrElse tiposDoc.Count = 0 Then
                ' With no types given, every document dated in the period is returned, including
                ' cancelled ones and one-off sales.
                Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "datadoc BETWEEN @i AND @f", "i", dataInicio.Date, "f", dataFim.Date)
            End If
            Return Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "datadoc BETWEEN @i AND @f AND tipodoc = ANY(@t)", "i", dataInicio.Date, "f", dataFim.Date, "t", tiposDoc.ToArray())
        End Function

        ''' <summary>Documents of the period of the given agendas (and types, if given).</summary>
        Public Function GetDocumentosAgendaIdsAgenda(dataInicio As Date, dataFim As Date, idsAgendas As List(Of Integer), Optional tiposDoc As IEnumerable(Of Object) = Nothing) As List(Of DocumentoDeVenda)
            ' The agenda filter runs in SQL. The type filter runs afterwards in memory.
            Dim lista = Bd.Ler(Of DocumentoDeVenda)(CnnStr, "documentosvenda", "datadoc BETWEEN @i AND @f AND idagenda = ANY(@a)",
                                                    "i", dataInicio.Date, "f", dataFim.Date, "a", idsAgendas.ToArray())
            If tiposDoc IsNot Nothing Then
                ' Items can be type codes as strings, or objects whose CodTipoDoc is read
                ' late-bound. If the resulting set is empty, no type filter is applied.
                Dim tipos As New HashSet(Of String)(tiposDoc.Select(Function(t) If(TypeOf t Is String, CStr(t), CStr(t.CodTipoDoc))))
                If tipos.Count > 0 Then lista = lista.FindAll(Function(d) tipos.Contains(d.TipoDoc))
            End If
            Return lista
        End Function

        ''' <summary>
        ''' Cancels the document in the local record and frees the agenda lines it invoiced, so they can be invoiced again.
        ''' For a credit note, the lines lose their link to the note.
        ''' </summary>
        Public Function AnulaDocumento(idDoc As String, utilizador As String) As Boolean
            ' An empty id returns False before anything is changed.
            If String.IsNullOrEmpty(idDoc) Then Return False
            Dim doc = GetDocumento(idDoc)
            ' The lines below are freed even when no stored document matches the id, and the call
            ' still returns True.
            If doc IsNot Nothing Then
                doc.Anulado = True
                SaveDocumento(doc, utilizador)
            End If
            Dim agendas As New Global.Faturacao.DBASE.Services.Agendas.AgendaService()
            ' One line can point to the document from several links at once. Each link is cleared
            ' on its own, so only the fields that name this document are emptied.
            For Each l In Bd.Ler(Of Global.Faturacao.DBASE.Models.Agenda.LinhaAgenda)(CnnStr, "linhasagenda", "iddoc = @d OR iddocnc = @d OR iddocnd = @d", "d", idDoc)
                If l.IDdoc = idDoc Then
                    l.IDdoc = Nothing
                    l.DescricaoDocumento = Nothing
                    ' LinhaGuid is reset only when the invoice link is cleared. The credit-note
                    ' and debit-note links leave it alone.
                    l.LinhaGuid = ""
                End If
                If l.IdDocNC = idDoc Then
                    l.IdDocNC = Nothing
                    l.DescrNC = Nothing
                End If
                If l.IdDocND = idDoc Then
                    l.IdDocND = Nothing
                    l.DescrND = Nothing
                End If
                ' Every line that matched is saved through AgendaService, even if it had only one
                ' of its links cleared.
                agendas.SaveLinhaAgenda(l, utilizador)
            Next
            Return True
        End Function

        Public Sub AtualizaData(id As Integer, data As Object)
            ' The document is looked up by row id. If no row has that id, nothing is changed.
            Dim doc = Bd.LerUm(Of DocumentoDeVenda)(CnnStr, "documentosvenda", id)
            If doc Is Nothing Then Exit Sub
            ' A value that is not a date makes CDate throw before anything is saved.
            doc.DataDocumento = CDate(data)
            ' This goes through SaveDocumento, so the stored datadoc is again reduced to the day.
            SaveDocumento(doc, "")
        End Sub

#Region "Multas"

        Public Sub SaveDocumentoMulta(multa As DocumentoMulta, utilizador As String)
            Bd.Gravar(CnnStr, "documentosmulta", multa, "iddocorig", If(multa.IdDocOrig, ""), "iddocmulta", If(multa.IdDocMulta, ""))
        End Sub

        ''' <summary>Whether the document already gave rise to a fine that was not cancelled.</summary>
        Public Function ExisteDocMultaOrig(idDocOrig As String, idDocMulta As String) As Boolean
            ' An empty fine id matches any fine for the original document. A fine counts unless
            ' its ws_documentos row is cancelled, so a fine with no ws_documentos row still
            ' counts.
            Return Bd.Existe(CnnStr, "SELECT 1 FROM documentosmulta m WHERE m.iddocorig = @o AND (@m = '' OR m.iddocmulta = @m) " &
                             "AND NOT EXISTS (SELECT 1 FROM ws_documentos w WHERE w.id_doc = m.iddocmulta AND w.anulado)", "o", If(idDocOrig, ""), "m", If(idDocMulta, ""))
        End Function

        ''' <summary>Fine id → id of the document it came from.</summary>
        Public Function GetDictIdMulta_IdDocOrigem(idsMultas As List(Of String)) As Dictionary(Of String, String)
            Dim dc As New Dictionary(Of String, String)
            For Each m In Bd.Ler(Of DocumentoMulta)(CnnStr, "documentosmulta", "iddocmulta = ANY(@ids)", "ids", idsMultas.ToArray())
                ' When a fine id appears more than once, the last row read sets its original
                ' document.
                dc(m.IdDocMulta) = m.IdDocOrig
            Next
            Return dc
        End Function

#End Region

    End Class

    ''' <summary>Settlement documents (receipts) stored for the agendas.</summary>
    Public Class DocumentosLiquidacaoService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        Public Function SaveDocumento(doc As DocumentoDeLiquidacao, utilizador As String) As DocumentoDeLiquidacao
            ' A new receipt takes the id of the stored row with the same external receipt id.
            If doc.ID = 0 Then
                Dim id = Bd.Escalar(CnnStr, "SELECT id FROM documentosliquidacao WHERE iddoc = @d", "d", If(doc.ExternalIDRecibo, ""))
                If id IsNot Nothing Then doc.ID = CInt(id)
            End If
            ' The anulado column is written as false on every save. Cancellation without deleting
            ' goes through the direct UPDATE in AnulaDocumento.
            Bd.Gravar(CnnStr, "documentosliquidacao", doc, "iddoc", If(doc.ExternalIDRecibo, ""), "idagenda", doc.IdAgenda,
                      "datadoc", If(doc.DataDoc.HasValue, CType(doc.DataDoc.Value.Date, Object), Nothing), "anulado", False)
            Return doc
        End Function

        Public Sub SaveLinhaDocumento(linha As LinhaDocumentoDeLiquidacao, utilizador As String)
            Bd.Gravar(CnnStr, "linhasdocliquidacao", linha, "iddocliquidacao", linha.IdDocLiquidacao, "idrecibo", If(linha.IdRecibo, ""), "iddocorig", If(linha.IdDocOrig, ""))
        End Sub

        Public Function ExisteDoc(idRecibo As Object) As Boolean
            ' Any value is accepted. Nothing becomes "", and anything else is converted with CStr.
            Return Bd.Existe(CnnStr, "SELECT 1 FROM documentosliquidacao WHERE iddoc = @d", "d", CStr(If(idRecibo, "")))
        End Function

        ''' <summary>The stored receipt, or Nothing.</summary>
        Public Function GetDocumento(idRecibo As Object) As DocumentoDeLiquidacao
            Return Bd.Ler(Of DocumentoDeLiquidacao)(CnnStr, "documentosliquidacao", "iddoc = @d", "d", CStr(If(idRecibo, ""))).FirstOrDefault()
        End Function

        Public Function GetDocumentosAgenda(dataInicio As Date, dataFim As Date, idsAgendas As List(Of Integer)) As List(Of DocumentoDeLiquidacao)
            Return Bd.Ler(Of DocumentoDeLiquidacao)(CnnStr, "documentosliquidacao", "datadoc BETWEEN @i AND @f AND idagenda = ANY(@a)",
                                                     "i", dataInicio.Date, "f", dataFim.Date, "a", idsAgendas.ToArray())
        End Function

        ''' <summary>Cancels the receipt in the local record (or deletes it with its lines, if asked).</summary>
        Public Function AnulaDocumento(idRecibo As String, apagar As Boolean, utilizador As String) As Boolean
            Dim doc = GetDocumento(idRecibo)
            If doc Is Nothing Then Return False
            If apagar Then
                ' The lines are deleted before the receipt, because they refer to it by its row
                ' id.
                Bd.X(CnnStr, "DELETE FROM linhasdocliquidacao WHERE iddocliquidacao = @id", "id", doc.ID)
                Bd.Apagar(CnnStr, "documentosliquidacao", doc.ID)
            Else
                ' Without apagar, only the flag is set. The receipt lines stay in place.
                Bd.X(CnnStr, "UPDATE documentosliquidacao SET anulado = true WHERE id = @id", "id", doc.ID)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Stores the issued receipt (a document of the invoicing program) in the agenda, with one line per settled document
        ''' (read from the program's settlements). estorno marks the receipt as a reversal.
        ''' </summary>
        Public Function GravaReciboLinhas(recibo As Documento, idAgenda As Integer, estorno As Boolean, acesso As AcessoServico, utilizador As String) As ReciboLinhas
            ' When the receipt has no client, NIF, name and entity code are stored as empty
            ' strings.
            Dim nif As String = "", nome As String = "", codEnt As String = ""
            If recibo.Cliente IsNot Nothing Then
                nif = recibo.Cliente.Nif : nome = recibo.Cliente.Nome : codEnt = recibo.Cliente.CodEntidade
            End If
            ' The external document type falls back to the receipt's own type when it has none.
            Dim doc As New DocumentoDeLiquidacao(0, recibo.IDdoc, nome, codEnt, nif, recibo.DataDoc, recibo.TipoDoc, If(recibo.TipoDocExterno, recibo.TipoDoc),
                                                 recibo.Serie, recibo.Numero, recibo.TotalDocumento, recibo.ModoPag, recibo.Obs, Date.Now, Date.Now, idAgenda)
            doc.Estorno = estorno
            ' SaveDocumento reuses the stored row for the same receipt id, so storing the same
            ' receipt again targets that row.
            SaveDocumento(doc, utilizador)
            Dim res As New ReciboLinhas With {.Recibo = doc}
            ' Existing lines of this receipt are removed first, so re-storing it replaces its
            ' lines instead of adding copies.
            Bd.X(CnnStr, "DELETE FROM linhasdocliquidacao WHERE iddocliquidacao = @id", "id", doc.ID)
            ' Lines come from the invoicing program's settlement data for this one receipt. There
            ' is one line per document it settled, each linked by the local receipt row id.
            For Each l In ConsultasDocumentos.LinhasLiquidacao(New List(Of String) From {recibo.IDdoc})
                Dim linha As New LinhaDocumentoDeLiquidacao(0, l.IdLinha, l.IdRecibo, doc.ID, l.ValorRecebido, l.ValorPendente, l.TipoDocOrig, l.SerieOrig, l.NumDocOrig, l.IdDoc)
                SaveLinhaDocumento(linha, utilizador)
                res.Linhas.Add(linha)
            Next
            Return res
        End Function
    End Class

    ''' <summary>Current-account pending documents (debit notes, ...) stored for the agendas.</summary>
    Public Class DocumentosPendentesCCService
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

        Public Sub SaveDocumento(doc As DocumentoPendenteCC, utilizador As String)
            ' A new document takes the id of the stored row with the same external id.
            If doc.ID = 0 Then
                Dim id = Bd.Escalar(CnnStr, "SELECT id FROM documentospendentescc WHERE iddoc = @d", "d", If(doc.ExternalIDdoc, ""))
                If id IsNot Nothing Then doc.ID = CInt(id)
            End If
            ' Unlike receipts, this save writes the document's own Anulado value, so
            ' AnulaDocumento can cancel through it.
            Bd.Gravar(CnnStr, "documentospendentescc", doc, "iddoc", If(doc.ExternalIDdoc, ""), "idagenda", doc.IdAgenda,
                      "datadoc", If(doc.DataDocumento.HasValue, CType(doc.DataDocumento.Value.Date, Object), Nothing), "anulado", doc.Anulado)
        End Sub

        Public Function ExisteDoc(idDoc As Object) As Boolean
            ' Nothing becomes "", and any other value is converted with CStr.
            Return Bd.Existe(CnnStr, "SELECT 1 FROM documentospendentescc WHERE iddoc = @d", "d", CStr(If(idDoc, "")))
        End Function

        Public Function GetDocumentosAgenda(dataInicio As Date, dataFim As Date, idsAgendas As List(Of Integer)) As List(Of DocumentoPendenteCC)
            ' Both end days are included. Cancelled documents are returned too.
            Return Bd.Ler(Of DocumentoPendenteCC)(CnnStr, "documentospendentescc", "datadoc BETWEEN @i AND @f AND idagenda = ANY(@a)",
                                                   "i", dataInicio.Date, "f", dataFim.Date, "a", idsAgendas.ToArray())
        End Function

        ''' <summary>Cancels the document in the local record (or deletes it, if asked).</summary>
        Public Function AnulaDocumento(idDoc As String, apagar As Boolean, utilizador As String) As Boolean
            Dim doc = Bd.Ler(Of DocumentoPendenteCC)(CnnStr, "documentospendentescc", "iddoc = @d", "d", If(idDoc, "")).FirstOrDefault()
            If doc Is Nothing Then Return False
            If apagar Then
                Bd.Apagar(CnnStr, "documentospendentescc", doc.ID)
            Else
                doc.Anulado = True
                SaveDocumento(doc, utilizador)
            End If
            Return True
        End Function
    End Class

    ''' <summary>Log of actions on documents (fac_logs).</summary>
    Public Class FacLogService
        Private ReadOnly CnnStr As String

        Public Sub New(cnnStr As String)
            ' This service uses the connection string it is given, not BaseService.CnnStr as the
            ' other services do.
            Me.CnnStr = cnnStr
        End Sub

        Public Sub GravaLog(log As FacLog)
            ' The log type is always 'FacLog'. The user key is stored as text, and a null message
            ' is stored as "".
            Bd.X(CnnStr, "INSERT INTO fac_logs (tipo, detalhes, id_utilizador) VALUES ('FacLog', @d, @u)", "d", If(log.log, ""), "u", log.FKUtilizador.ToString())
        End Sub
    End Class

End Namespace
