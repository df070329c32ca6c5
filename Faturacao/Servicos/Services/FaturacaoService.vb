' The product's back end (replaces the Faturacao library): Faturacao.Services.FaturacaoService.
' Invoicing rules of the agendas: documents to issue from the agenda lines (grouped by guardian
' or one per line), credit notes of lines with a planned credit note, grouping by client/type/series,
' default series, lines and history of the invoicing program's documents, current account, maps and statistics.
' The issuing itself is done by the invoicing program (WebServiceFaturacao.*); the documents here are the
' documents to issue. The SEPA collections part is in FaturacaoService.Sepa.vb.
Imports System.Data
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.ExternalServices.Multibanco
Imports Faturacao.ExternalServices.Multibanco.IFThenpayAPIservice
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.Logs.Models
Imports Faturacao.Servicos

Namespace Services

    ''' <summary>Document filter passed to the invoicing program's queries.</summary>
    Friend Class FiltroDocumentos
        ''' <summary>
        ''' The one shown use of this filter sets only LstIdsDoc; the entity, type and date members
        ''' are then left as Nothing.
        ''' </summary>
        Public Property LstIdsDoc As List(Of String)
        Public Property LstEntidades As List(Of String)
        Public Property LstTiposDoc As List(Of String)
        Public Property DataInicio As Date?
        Public Property DataFim As Date?
    End Class

    Partial Public Class FaturacaoService

#Region "Programa de faturação da escola"

        ''' <summary>
        ''' Reads the school's invoicing program from ws_config on the default connection at each
        ''' call, with no caching. The value is trimmed and upper-cased, so a stored value that
        ''' differs only in case or surrounding spaces still matches. A missing row or any error
        ''' gives "", which matches no program name, so each Usa* check below then returns False.
        ''' </summary>
        Private Shared Function ProgramaFaturacao() As String
            Try
                Dim v = BaseDados.Escalar(CnnPorDefeito(), "SELECT valor FROM ws_config WHERE chave = @p0", "ProgramaFaturacao")
                Return If(v Is Nothing, "", v.ToString().Trim().ToUpper())
            Catch
                Return ""
            End Try
        End Function

        ''' <summary>The school invoices with Inovar + SIGE (setting ProgramaFaturacao = INOVAR_SIGE).</summary>
        Public Shared Function UsaInovarSIGE(nifEscola As String) As Boolean
            ' Compares against the normalized setting. The answer depends only on the single
            ' ws_config value and not on the school passed in.
            Return ProgramaFaturacao() = "INOVAR_SIGE"
        End Function

        ''' <summary>The school invoices with Inovar + SAGE (setting ProgramaFaturacao = INOVAR_SAGE).</summary>
        Public Shared Function UsaInovar_SAGE(nifEscola As String) As Boolean
            Return ProgramaFaturacao() = "INOVAR_SAGE"
        End Function

        ''' <summary>The school invoices with Dalrabex (setting ProgramaFaturacao = DALRABEX).</summary>
        Public Shared Function UsaDalraBex(nifEscola As String) As Boolean
            Return ProgramaFaturacao() = "DALRABEX"
        End Function

        ''' <summary>NIFs of the Angolan schools that invoice with SIGE (setting NifsSIGEAngola, comma-separated).</summary>
        Public Shared ReadOnly Property hClientesSIGE_Angola As HashSet(Of String)
            Get
                ' A new set is built on each Get, so a change to the setting shows on the next
                ' read and callers can change the returned set freely. Duplicate entries collapse
                ' into one.
                Dim h As New HashSet(Of String)
                Try
                    Dim v = BaseDados.Escalar(CnnPorDefeito(), "SELECT valor FROM ws_config WHERE chave = @p0", "NifsSIGEAngola")
                    If v IsNot Nothing Then
                        ' Entries may be separated by commas or semicolons, and empty entries are
                        ' dropped before trimming. For example "A; B,,C" gives A, B and C.
                        For Each n In v.ToString().Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                            h.Add(n.Trim())
                        Next
                    End If
                Catch
                End Try
                Return h
            End Get
        End Property

#End Region

#Region "Documentos a emitir a partir das agendas"

        ''' <summary>Client of a line's document: the line's guardian (unless invoicing in the student's name), else the student.</summary>
        Private Shared Function ClienteDaLinha(linha As LinhaAgenda, clienteAluno As DadosCliente, dcResponsaveis As IDictionary,
                                               usaNumProcCodCliente As Boolean, ByRef resp As Object) As DadosCliente
            ' Cleared first so that a caller reusing its variable across lines never keeps the
            ' previous line's guardian.
            resp = Nothing
            ' A guardian is used only when the line names one (id > 0) and that id is a key of the
            ' dictionary. Otherwise the student is the client.
            If dcResponsaveis IsNot Nothing AndAlso linha.IdResponsavel > 0 AndAlso dcResponsaveis.Contains(linha.IdResponsavel) Then
                resp = dcResponsaveis(linha.IdResponsavel)
            End If
            ' When the guardian asks to invoice in the student's name, the shared student client
            ' object is returned, but resp still holds the guardian. Callers therefore still
            ' record the guardian's id and NIF on the document.
            If resp Is Nothing OrElse CBool(Le(resp, "FaturarEmNomeAluno", False)) Then Return clienteAluno
            Dim c = Novo(Of DadosCliente)()
            c.Nif = LeTexto(resp, "Nif")
            ' The guardian name falls back to the generic Nome field when NomeResponsavel is
            ' empty.
            Dim nome = LeTexto(resp, "NomeResponsavel")
            If nome = "" Then nome = LeTexto(resp, "Nome")
            c.Nome = nome
            c.Morada = LeTexto(resp, "Morada")
            c.CodPostal = LeTexto(resp, "CodPostal")
            c.Localidade = LeTexto(resp, "Localidade")
            c.Country = LeTexto(resp, "Country")
            c.Email = LeTexto(resp, "Email")
            c.Telefone = LeTexto(resp, "Telefone")
            c.Moeda = LeTexto(resp, "Moeda")
            c.NIFFaturacao = LeTexto(resp, "NIFfaturacao")
            c.Parentesco = LeTexto(resp, "Parentesco")
            c.CodEntidade = LeTexto(resp, "CodEntidade")
            ' Copies the student's id and process number so that a document issued to a guardian
            ' stays tied to the student.
            If clienteAluno IsNot Nothing Then
                c.IdAluno = clienteAluno.IdAluno
                c.NumProcesso = clienteAluno.NumProcesso
                ' When the process number serves as client code and the guardian has no entity
                ' code, the student's code is used instead.
                If usaNumProcCodCliente AndAlso String.IsNullOrEmpty(c.CodEntidade) Then c.CodEntidade = clienteAluno.CodEntidade
            End If
            Return c
        End Function

        ''' <summary>Document line from the agenda line: the line total equals the agenda amount
        ''' (with discount and VAT), with the unit price before discount and VAT included.</summary>
        Friend Shared Function LinhaDocumento(linha As LinhaAgenda, dcProdutos As IDictionary, isAngola As Boolean) As LinhasDocumento
            ' A zero or negative quantity counts as 1, which keeps the division below from
            ' failing.
            Dim qtd As Double = If(linha.Quantidade > 0, linha.Quantidade, 1)
            Dim desconto As Double = linha.Desconto
            ' A discount of 100% or more, or below zero, is treated as none. This keeps the
            ' divisor 1 - desconto/100 positive.
            If desconto >= 100 OrElse desconto < 0 Then desconto = 0
            Dim taxa As Double = linha.Iva
            Dim prod As Object = Nothing
            If dcProdutos IsNot Nothing AndAlso linha.IdArtigo > 0 AndAlso dcProdutos.Contains(linha.IdArtigo) Then prod = dcProdutos(linha.IdArtigo)
            ' A line VAT rate of 0 is read as unset and replaced by the product's rate when the
            ' article is known.
            If taxa = 0 AndAlso prod IsNot Nothing Then taxa = CDbl(LeDecimal(prod, "Iva"))
            ' Goes back from the line amount to the gross unit price. For example, Valor 90,
            ' quantity 2 and 10% discount give 90 / 2 / 0.9 = 50. That price still includes VAT,
            ' because the agenda amount does.
            Dim unitario As Double = linha.Valor / qtd / (1 - desconto / 100)
            Dim l = Novo(Of LinhasDocumento)()
            l.Descricao = If(String.IsNullOrEmpty(linha.DescricaoDocumento), linha.Descricao, linha.DescricaoDocumento)
            Dim referencia As Object = linha.Referencia
            ' An empty reference on the agenda line is taken from the product, when there is one.
            If (referencia Is Nothing OrElse referencia.ToString() = "") AndAlso prod IsNot Nothing Then referencia = LeTexto(prod, "Referencia")
            l.Referencia = referencia
            Atribui(l, "Quantidade", qtd)
            ' Valor is the line's value as issued (what JDadosFaturar sums); PrSD is the unit price it is issued at,
            ' VAT included as the agenda's, so that VAT is what is left of the line's value.
            Atribui(l, "Valor", linha.Valor)
            Atribui(l, "PrSD", Math.Round(unitario, 4))
            l.IvaIncluido = True
            l.Desconto = desconto
            Atribui(l, "Iva", taxa)
            l.TaxaIva = taxa
            ' The VAT code comes only from the product. The exemption reason is added only when
            ' the rate is still 0 after the fallback above.
            If prod IsNot Nothing Then l.CodigoIva = LeTexto(prod, "CodIva")
            If taxa = 0 AndAlso prod IsNot Nothing Then Atribui(l, "MotivoIsencao", LeTexto(prod, "MotivoIsencao"))
            ' Keeps the link to the source agenda line. AtribuirGuidsDocumentosLinhaAgenda later
            ' follows it to stamp the line with the document's GUID.
            l.RefLinhaAgenda = linha
            Return l
        End Function

        ''' <summary>
        ''' Builds an empty document header. Lines, total and description are added afterwards by
        ''' AcrescentaLinha, or directly by the credit-note code.
        ''' </summary>
        Private Shared Function NovoDocumento(cliente As DadosCliente, tipoDoc As String, dataDoc As Date, dataVenc As Date, idAgenda As Integer,
                                              ano As Integer, resp As Object) As Documento
            Dim d = Novo(Of Documento)()
            d.Cliente = cliente
            d.TipoDocumento = tipoDoc
            d.TipoDoc = tipoDoc
            d.DataDoc = dataDoc
            ' The due date is never earlier than the document date. For example, a due date a week
            ' before the document date becomes the document date.
            d.DataVencimento = If(dataVenc < dataDoc, dataDoc, dataVenc)
            d.RefIdAgenda = idAgenda
            ' A year of 0 or less leaves CDU_ANO empty.
            d.CDU_ANO = If(ano > 0, ano.ToString(), "")
            ' Each new document gets its own GUID. AtribuirGuidsDocumentosLinhaAgenda keeps it
            ' rather than replacing it.
            d.DocGuid = Guid.NewGuid().ToString()
            d.Serie = ""
            d.ModoPag = ""
            d.Obs = ""
            d.Anulado = False
            ' With a guardian, the guardian's Id and NIF go on the document. Without one, the
            ' client's NIF is used, or "" when there is no client.
            If resp IsNot Nothing Then
                d.RefIdResponsavel = CInt(LeDecimal(resp, "Id"))
                d.NifResponsavel = LeTexto(resp, "Nif")
            Else
                d.NifResponsavel = If(cliente Is Nothing, "", cliente.Nif)
            End If
            ' LinhasDoc starts as a new object of the property's declared type. AcrescentaLinha
            ' and the credit-note code then cast it to IList and add to it, so it must not stay
            ' Nothing.
            Atribui(d, "LinhasDoc", NovoObjeto(d.GetType().GetProperty("LinhasDoc").PropertyType))
            Return d
        End Function

        Private Shared Sub AcrescentaLinha(doc As Documento, linha As LinhaAgenda, dcProdutos As IDictionary, isAngola As Boolean)
            ' Expects LinhasDoc to have been set up by NovoDocumento.
            Dim lista = CType(Le(doc, "LinhasDoc"), IList)
            lista.Add(LinhaDocumento(linha, dcProdutos, isAngola))
            ' The total is the sum of the agenda amounts, rounded to 2 decimals at each addition.
            ' For example, 45.50 + 30 gives 75.50.
            doc.TotalDocumento = Math.Round(doc.TotalDocumento + linha.Valor, 2)
            ' The first line's description becomes the document's description. Later ones are
            ' appended with "; ", for example "Fees; Canteen".
            If doc.DescricaoDoc = "" OrElse doc.DescricaoDoc Is Nothing Then
                doc.DescricaoDoc = linha.Descricao
            Else
                doc.DescricaoDoc &= "; " & linha.Descricao
            End If
            ' The due date is the lines' latest expected invoicing date.
            If linha.DataFaturacaoEsperada > doc.DataVencimento Then doc.DataVencimento = linha.DataFaturacaoEsperada
        End Sub

        ''' <summary>Agenda lines not yet invoiced that have an amount.</summary>
        Private Shared Function LinhasAFaturar(lista As List(Of LinhaAgenda)) As List(Of LinhaAgenda)
            ' A null list counts as empty. Lines kept are those that are non-null, have no issued
            ' document id yet and whose plan was not removed.
            Return If(lista, New List(Of LinhaAgenda)).Where(Function(l) l IsNot Nothing AndAlso String.IsNullOrEmpty(l.IDdoc) AndAlso Not l.PlanoRemovido).ToList()
        End Function

        ''' <summary>One document per client (guardian or student) with all of that client's agenda lines.</summary>
        Public Function GeraListaDocumentosAgendaAgrupado(IdAgenda As Integer, Ano As Integer, Cliente As DadosCliente, TipoDoc As String,
                                                          DataDoc As Date, DataVencimento As Date, DcProdutos As IDictionary, DcResponsaveis As IDictionary,
                                                          LstLinhasAgenda As List(Of LinhaAgenda), UsaNumProcCodCliente As Boolean, CnnStr As String,
                                                          IsAngola As Boolean) As List(Of Documento)
            ' Keyed by client NIF and guardian id, so each distinct pair gets one document and
            ' lines are added to it in list order.
            Dim docs As New Dictionary(Of String, Documento)
            For Each linha In LinhasAFaturar(LstLinhasAgenda)
                Dim resp As Object = Nothing
                Dim cli = ClienteDaLinha(linha, Cliente, DcResponsaveis, UsaNumProcCodCliente, resp)
                ' The key is the client's NIF, "|", and the guardian's Id, or "0" when there is
                ' none; for example "X|7" or "Y|0". Because resp is set even when invoicing in the
                ' student's name, two guardians of the same student give two documents for the
                ' same client.
                Dim chave = If(cli Is Nothing, "", cli.Nif) & "|" & If(resp Is Nothing, "0", LeTexto(resp, "Id"))
                Dim doc As Documento = Nothing
                ' The first line of a key creates the document with the header dates given. Later
                ' lines of that key are only appended.
                If Not docs.TryGetValue(chave, doc) Then
                    doc = NovoDocumento(cli, TipoDoc, DataDoc, DataVencimento, IdAgenda, Ano, resp)
                    docs.Add(chave, doc)
                End If
                AcrescentaLinha(doc, linha, DcProdutos, IsAngola)
            Next
            Return docs.Values.ToList()
        End Function

        ''' <summary>One document per agenda line.</summary>
        Public Function GeraListaDocumentosAgendaIndividual(IdAgenda As Integer, Ano As Integer, Cliente As DadosCliente, TipoDoc As String,
                                                            DataDoc As Date, DataVencimento As Date, DcProdutos As IDictionary, DcResponsaveis As IDictionary,
                                                            LstLinhasAgenda As List(Of LinhaAgenda), UsaNumProcCodCliente As Boolean, CnnStr As String,
                                                            IsAngola As Boolean) As List(Of Documento)
            ' Same client choice as the grouped version, but each line gets its own document with
            ' its own GUID and total.
            Dim docs As New List(Of Documento)
            For Each linha In LinhasAFaturar(LstLinhasAgenda)
                Dim resp As Object = Nothing
                Dim cli = ClienteDaLinha(linha, Cliente, DcResponsaveis, UsaNumProcCodCliente, resp)
                Dim doc = NovoDocumento(cli, TipoDoc, DataDoc, DataVencimento, IdAgenda, Ano, resp)
                AcrescentaLinha(doc, linha, DcProdutos, IsAngola)
                docs.Add(doc)
            Next
            Return docs
        End Function

        ''' <summary>Merges the documents of the same client, document type and series into one (lines and totals added).</summary>
        Public Function AgrupaDocumentosPorClienteTipoSerie(Documentos As List(Of Documento)) As List(Of Documento)
            Dim res As New List(Of Documento)
            If Documentos Is Nothing Then Return res
            ' Group key is NIF|entity code|document type|series. A missing client contributes
            ' empty parts, so documents without a client and with the same type and series merge.
            For Each grupo In Documentos.GroupBy(Function(d) String.Join("|", If(d.Cliente Is Nothing, "", d.Cliente.Nif), If(d.Cliente Is Nothing, "", d.Cliente.CodEntidade), d.TipoDocumento, d.Serie))
                Dim primeiro = grupo.First()
                ' A document alone in its group is passed through unchanged.
                If grupo.Count() = 1 Then
                    res.Add(primeiro)
                    Continue For
                End If
                ' Merges into the group's first document in place, so that object from the input
                ' list is changed. The header of the first document (client, guardian, agenda,
                ' GUID) is kept, and those of the others are dropped.
                Dim linhas = CType(Le(primeiro, "LinhasDoc"), IList)
                ' Lines keep their RefLinhaAgenda. Run this before
                ' AtribuirGuidsDocumentosLinhaAgenda; otherwise the merged lines keep the GUIDs of
                ' the documents dropped here.
                For Each outro In grupo.Skip(1)
                    For Each l In CType(Le(outro, "LinhasDoc"), IList)
                        linhas.Add(l)
                    Next
                    ' Totals are summed and rounded to 2 decimals. The latest due date wins, and
                    ' non-empty descriptions are joined with "; ".
                    primeiro.TotalDocumento = Math.Round(primeiro.TotalDocumento + outro.TotalDocumento, 2)
                    If outro.DataVencimento > primeiro.DataVencimento Then primeiro.DataVencimento = outro.DataVencimento
                    If Not String.IsNullOrEmpty(outro.DescricaoDoc) Then primeiro.DescricaoDoc = If(String.IsNullOrEmpty(primeiro.DescricaoDoc), "", primeiro.DescricaoDoc & "; ") & outro.DescricaoDoc
                Next
                res.Add(primeiro)
            Next
            Return res
        End Function

        ''' <summary>Credit notes of the invoiced lines with a planned credit note up to the given date
        ''' (the line's credit note amount, deducted from the line's document).</summary>
        Public Function GeraListaNotasDeCredito(DataNotaCredito As Date, LstAgendas As List(Of Agenda), CnnStr As String,
                                                IsMocambique As Boolean, TipoDocNC As String) As List(Of Documento)
            Dim res As New List(Of Documento)
            ' No agendas means no credit notes and no database access.
            If LstAgendas Is Nothing OrElse LstAgendas.Count = 0 Then Return res
            Dim ids = LstAgendas.Select(Function(a) a.ID).Distinct().ToList()
            ' The agenda service is created from its type name and called late-bound. If it cannot
            ' be created, or its result is not a dictionary, the method returns an empty list.
            Dim svc As Object = CriaServico("Faturacao.DBASE.Services.Agendas.AgendaService")
            If svc Is Nothing Then Return res
            Dim dcLinhas = TryCast(svc.GetDicIdAgendaLinhasAgenda(ids), IDictionary)
            If dcLinhas Is Nothing Then Return res
            ' Source documents: client and series for the credit note.
            Dim todas = (From k In dcLinhas.Keys, l In CType(dcLinhas(k), IEnumerable).Cast(Of LinhaAgenda)() Select l).ToList()
            Dim idsOrigem = todas.Where(Function(l) Not String.IsNullOrEmpty(l.IDdoc)).Select(Function(l) l.IDdoc).Distinct().ToArray()
            Dim origem As New Dictionary(Of String, DataRow)
            If idsOrigem.Length > 0 Then
                ' Only source documents that are not cancelled are loaded. A line whose document
                ' is cancelled or missing is therefore skipped further down.
                For Each r As DataRow In BaseDados.Q(CnnStr, "SELECT * FROM ws_documentos WHERE id_doc = ANY(@p0) AND NOT anulado", idsOrigem).Rows
                    origem(Val(r, "id_doc", "")) = r
                Next
            End If
            For Each agenda In LstAgendas
                If Not dcLinhas.Contains(agenda.ID) Then Continue For
                For Each linha In CType(dcLinhas(agenda.ID), IEnumerable).Cast(Of LinhaAgenda)()
                    ' A line yields a credit note only when all of these hold: it is flagged for
                    ' one with a positive amount, no credit note was issued yet, its source
                    ' document was loaded, and its planned date is on or before the given date.
                    ' Only the date parts are compared, so a line planned for that same day
                    ' counts.
                    If Not linha.NC OrElse linha.ValorNC <= 0 Then Continue For
                    If Not String.IsNullOrEmpty(linha.IdDocNC) Then Continue For
                    If String.IsNullOrEmpty(linha.IDdoc) OrElse Not origem.ContainsKey(linha.IDdoc) Then Continue For
                    If linha.DataPrevNC.Date > DataNotaCredito.Date Then Continue For
                    Dim r = origem(linha.IDdoc)
                    ' The client comes from the source document row, not from the agenda, so the
                    ' credit note goes to whoever was invoiced.
                    Dim cli = ClienteDeLinha(r)
                    cli.IdAluno = agenda.IdAluno
                    ' No guardian object is passed. The credit-note date is both the document date
                    ' and the due date, and the year is the agenda's school year.
                    Dim doc = NovoDocumento(cli, TipoDocNC, DataNotaCredito, DataNotaCredito, agenda.ID, CInt(agenda.AnoLetivo), Nothing)
                    ' Overrides the header values with the source client's NIF and the line's
                    ' guardian id.
                    doc.NifResponsavel = cli.Nif
                    doc.RefIdResponsavel = linha.IdResponsavel
                    ' Records the source document's id, type and series so the credit note can
                    ' refer to the invoice it reduces.
                    Atribui(doc, "RefDocOrig", linha.IDdoc)
                    Atribui(doc, "RefTipoDocOrig", Val(r, "tipo_doc", ""))
                    Atribui(doc, "RefSerieDocOrig", Val(r, "serie", ""))
                    Dim l = Novo(Of LinhasDocumento)()
                    ' Without its own credit-note description, the line reads "Nota de crédito - "
                    ' followed by the agenda line's description.
                    l.Descricao = If(String.IsNullOrEmpty(linha.DescrNC), "Nota de crédito - " & linha.Descricao, linha.DescrNC)
                    l.Referencia = linha.Referencia
                    Atribui(l, "Quantidade", 1)
                    ' Uses only the line's VAT rate. Unlike LinhaDocumento, there is no fallback
                    ' to the product's rate.
                    Dim taxa As Double = linha.Iva
                    ' As for the documents, Valor is the amount issued (what JDadosFaturar sums) and PrSD the price before VAT.
                    Atribui(l, "Valor", linha.ValorNC)
                    ' For example, ValorNC 123 at 23% gives 123 / 1.23 = 100.
                    Atribui(l, "PrSD", Math.Round(linha.ValorNC / (1 + taxa / 100), 4))
                    Atribui(l, "Iva", taxa)
                    l.TaxaIva = taxa
                    ' The credit-note line points to the source document.
                    l.IDDoc = linha.IDdoc
                    l.RefLinhaAgenda = linha
                    CType(Le(doc, "LinhasDoc"), IList).Add(l)
                    ' The total is set, not added, because each credit note carries exactly one
                    ' line. Two flagged lines on the same invoice give two credit notes.
                    doc.TotalDocumento = Math.Round(CDbl(linha.ValorNC), 2)
                    doc.DescricaoDoc = l.Descricao
                    res.Add(doc)
                Next
            Next
            Return res
        End Function

        ''' <summary>Gives each document to issue its GUID (DocGuid) and marks the document's agenda lines with that GUID
        ''' (LinhaGuid), so that once issued the document links to its lines.</summary>
        Public Sub AtribuirGuidsDocumentosLinhaAgenda(Documentos As List(Of Documento), DadosAcesso As Object)
            ' A null list does nothing, and null documents are skipped.
            For Each doc In If(Documentos, New List(Of Documento))
                If doc Is Nothing Then Continue For
                ' Only a document without a GUID gets a new one, so GUIDs set by NovoDocumento are
                ' kept.
                If String.IsNullOrEmpty(doc.DocGuid) Then doc.DocGuid = Guid.NewGuid().ToString()
                Dim linhas = TryCast(Le(doc, "LinhasDoc"), IEnumerable)
                If linhas Is Nothing Then Continue For
                For Each l In linhas
                    ' Only agenda lines not yet issued are stamped. Credit-note lines always point
                    ' to already invoiced agenda lines, so they never change LinhaGuid.
                    Dim ref = TryCast(Le(l, "RefLinhaAgenda"), LinhaAgenda)
                    If ref IsNot Nothing AndAlso String.IsNullOrEmpty(ref.IDdoc) Then ref.LinhaGuid = doc.DocGuid
                Next
            Next
        End Sub

        ''' <summary>Default series of the document type: the active series valid today (the current year's first).</summary>
        Public Function GetSeriePorDefeito(DadosAcesso As Object, TipoDoc As String) As String
            ' Picks among the active series of the type whose validity range contains today. The
            ' ORDER BY puts a series named exactly after the current year first, then the others
            ' alphabetically; for example, with "A" and the year-named series both valid, the year
            ' one wins. A null type is sent as "". With no match the result is "".
            Dim v = BaseDados.Escalar(CnnPorDefeito(),
                            "SELECT serie FROM ws_series WHERE tipo_doc = @p0 AND NOT inativa AND current_date BETWEEN data_inicial AND data_final " &
                            "ORDER BY (serie = @p1) DESC, serie LIMIT 1", If(TipoDoc, ""), Date.Today.Year.ToString())
            Return If(v Is Nothing, "", v.ToString())
        End Function

#End Region

#Region "Documentos do programa de faturação"

        ''' <summary>
        ''' Maps a row from SqlLinhas to a pending line. Both TotalLinha and ValorTotal take
        ''' total_linha, and the number is turned into text.
        ''' </summary>
        Private Shared Function LinhaPendente(r As DataRow) As LinhaPendentes
            Dim l = Novo(Of LinhaPendentes)()
            Atribui(l, "IdDoc", Val(r, "id_doc", ""))
            Atribui(l, "Descricao", Val(r, "descricao", ""))
            Atribui(l, "Referencia", Val(r, "artigo", ""))
            Atribui(l, "TipoDoc", Val(r, "tipo_doc", ""))
            Atribui(l, "Serie", Val(r, "serie", ""))
            Atribui(l, "NumDoc", Val(r, "numero", 0).ToString())
            Atribui(l, "Entidade", Val(r, "cod_entidade", ""))
            Atribui(l, "NIF", Val(r, "nif", ""))
            Atribui(l, "TaxaIva", Val(r, "taxa_iva", 0D))
            Atribui(l, "ValorIva", Val(r, "valor_iva", 0D))
            Atribui(l, "TotalLinha", Val(r, "total_linha", 0D))
            Atribui(l, "ValorTotal", Val(r, "total_linha", 0D))
            Atribui(l, "Quantidade", Val(r, "quantidade", 0D))
            Atribui(l, "PrecoUnitario", Val(r, "preco_unitario", 0D))
            Atribui(l, "Desconto", Val(r, "desconto", 0D))
            Return l
        End Function

        ''' <summary>
        ''' Groups rows by document id. Within each document, lines keep the row order, so the
        ''' callers' ORDER BY l.num_linha gives lines in their line order.
        ''' </summary>
        Private Shared Function AgrupaLinhas(dt As DataTable) As Dictionary(Of String, List(Of LinhaPendentes))
            Dim dic As New Dictionary(Of String, List(Of LinhaPendentes))
            For Each r As DataRow In dt.Rows
                Dim id = Val(r, "id_doc", "")
                If Not dic.ContainsKey(id) Then dic(id) = New List(Of LinhaPendentes)
                dic(id).Add(LinhaPendente(r))
            Next
            Return dic
        End Function

        ''' <summary>
        ''' Every line row carries its document's type, series, number, entity and NIF. The text
        ''' ends in a space so callers can append a JOIN or WHERE directly.
        ''' </summary>
        Private Const SqlLinhas As String = "SELECT l.*, d.tipo_doc, d.serie, d.numero, d.cod_entidade, d.nif FROM ws_linhas_documento l " &
                                            "JOIN ws_documentos d ON d.id_doc = l.id_doc "

        ''' <summary>Pending current-account documents (those of documentospendentescc, such as imported pendings): their lines are the pending lines.</summary>
        Private Const PendenteCC As String = "(d.valor_pendente > 0 AND NOT d.anulado AND d.id_doc IN (SELECT iddoc FROM documentospendentescc WHERE NOT anulado))"

        ''' <summary>
        ''' Lines of the documents dated between the two dates, by document id, but for the pending current-account ones
        ''' (GetDcIdDocLinhasPendendentes) and for payments (an invoice-receipt that pays other documents sells nothing).
        ''' </summary>
        Public Function GetDcIdDocLinhasDocumento(DataInicio As Date, DataFim As Date, CnnStr As String) As Dictionary(Of String, List(Of LinhaPendentes))
            ' Both dates are reduced to their date part, and BETWEEN includes both ends. The left
            ' join on ws_tipos_doc exposes the alias t to the appended payment condition. Pending
            ' current-account documents are excluded here because GetDcIdDocLinhasPendendentes
            ' returns them regardless of date.
            Return AgrupaLinhas(BaseDados.Q(CnnStr, SqlLinhas & "LEFT JOIN ws_tipos_doc t ON t.tipo_doc = d.tipo_doc WHERE d.data_doc BETWEEN @p0 AND @p1 AND NOT " & PendenteCC &
                                            " AND NOT " & ConsultasDocumentos.Pagamento & " ORDER BY l.id_doc, l.num_linha", DataInicio.Date, DataFim.Date))
        End Function

        ''' <summary>Lines of the given documents, by document id.</summary>
        Public Function GetDcIdDocLinhasDocumento(DadosAcesso As Object, LstIdsDoc As List(Of String)) As Dictionary(Of String, List(Of LinhaPendentes))
            ' Empty and duplicate ids are dropped. With none left, an empty dictionary is returned
            ' without a query. This overload uses the default connection.
            Dim ids = If(LstIdsDoc, New List(Of String)).Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct().ToArray()
            If ids.Length = 0 Then Return New Dictionary(Of String, List(Of LinhaPendentes))
            Return AgrupaLinhas(BaseDados.Q(CnnPorDefeito(), SqlLinhas & "WHERE d.id_doc = ANY(@p0) ORDER BY l.id_doc, l.num_linha", ids))
        End Function

        ''' <summary>Lines of the pending current-account documents, of any date, by document id.</summary>
        Public Function GetDcIdDocLinhasPendendentes(CnnStr As String) As Dictionary(Of String, List(Of LinhaPendentes))
            ' No date limit: every document matching PendenteCC is returned.
            Return AgrupaLinhas(BaseDados.Q(CnnStr, SqlLinhas & "WHERE " & PendenteCC & " ORDER BY l.id_doc, l.num_linha"))
        End Function

        ''' <summary>Description of the lines (one per text line) of each pending document of the client (NIF or code).</summary>
        Public Function GetDcIdDocDescricaoLinhasPendendentes(CnnStr As String, Nif As String) As Dictionary(Of String, String)
            Dim dic As New Dictionary(Of String, String)
            ' The one parameter is matched against both NIF and entity code. Any document with an
            ' open balance that is not cancelled counts, whether or not it is in
            ' documentospendentescc. A null client is sent as "", which matches documents whose
            ' NIF or code is empty.
            For Each par In AgrupaLinhas(BaseDados.Q(CnnStr, SqlLinhas & "WHERE d.valor_pendente > 0 AND NOT d.anulado AND (d.nif = @p0 OR d.cod_entidade = @p0) " &
                                                   "ORDER BY l.id_doc, l.num_linha", If(Nif, "")))
                ' The descriptions of a document's lines are joined in line order, one per text
                ' line.
                dic(par.Key) = String.Join(Environment.NewLine, par.Value.Select(Function(l) LeTexto(l, "Descricao")))
            Next
            Return dic
        End Function

        ''' <summary>Settlements (receipt lines) of each settled document, by document id.</summary>
        Public Function GetDcIdDocLinhasLiquidacao(CnnStr As String) As Dictionary(Of String, List(Of LinhasLiquidacao))
            Dim dic As New Dictionary(Of String, List(Of LinhasLiquidacao))
            ' Reads every settlement that is not cancelled and belongs to a receipt that is not
            ' cancelled, with no date or client filter. Rows are sorted by settled document and
            ' then receipt date, so each list runs oldest receipt first.
            Dim dt = BaseDados.Q(CnnStr, "SELECT l.*, r.tipo_doc AS tipo_recibo, r.serie AS serie_recibo, r.numero AS numero_recibo, r.data_doc AS data_recibo, r.modo_pag " &
                               "FROM ws_liquidacoes l JOIN ws_documentos r ON r.id_doc = l.id_recibo WHERE NOT l.anulada AND NOT r.anulado ORDER BY l.id_doc, r.data_doc")
            For Each r As DataRow In dt.Rows
                Dim id = Val(r, "id_doc", "")
                Dim l = Novo(Of LinhasLiquidacao)()
                Atribui(l, "IdLinha", Val(r, "id_linha", 0))
                Atribui(l, "IdRecibo", Val(r, "id_recibo", ""))
                Atribui(l, "IdDoc", id)
                Atribui(l, "ValorRecebido", Val(r, "valor_recebido", 0D))
                Atribui(l, "ValorPendente", Val(r, "valor_pendente", 0D))
                Atribui(l, "DataRecibo", Val(r, "data_recibo", Date.MinValue))
                ' Both DataRecibo and DataDoc hold the receipt's date.
                Atribui(l, "DataDoc", Val(r, "data_recibo", Date.MinValue))
                Atribui(l, "TipoDoc", Val(r, "tipo_recibo", ""))
                Atribui(l, "Serie", Val(r, "serie_recibo", ""))
                Atribui(l, "NumDoc", Val(r, "numero_recibo", 0).ToString())
                Atribui(l, "ModoPag", Val(r, "modo_pag", ""))
                If Not dic.ContainsKey(id) Then dic(id) = New List(Of LinhasLiquidacao)
                dic(id).Add(l)
            Next
            Return dic
        End Function

        ''' <summary>History of the filter's documents, by document id.</summary>
        Public Function GetDicIdDocDocumentosHistorico(CnnStr As String, Filtro As Object) As Dictionary(Of String, DocumentosHistorico)
            Dim dic As New Dictionary(Of String, DocumentosHistorico)
            ' Documents with an empty id are skipped. A repeated id keeps the last one returned.
            For Each d In ConsultasDocumentos.Historico(Filtro)
                Dim id = LeTexto(d, "Iddoc")
                If id <> "" Then dic(id) = d
            Next
            Return dic
        End Function

        ''' <summary>The invoicing program's documents of the school year that are linked to no agenda line.</summary>
        Public Function GetDocsPrimaveraNaoPresentesAgenda(CnnStr As String, AnoLetivo As Integer, NIFEscola As String) As List(Of DocumentosHistorico)
            ' The school year runs from the first day of month 9 of AnoLetivo to the day before
            ' the same day one year later. A year of 1900 or less means the current school year.
            ' For example, called in month 3, it starts in month 9 of the previous calendar year.
            Dim inicio = New Date(If(AnoLetivo > 1900, AnoLetivo, Date.Today.Year), 9, 1)
            If AnoLetivo <= 1900 Then inicio = inicio.AddYears(If(Date.Today.Month >= 9, 0, -1))
            Dim fim = inicio.AddYears(1).AddDays(-1)
            Dim ids As New List(Of String)
            ' Keeps debit-nature documents that are not cancelled and whose type is not a
            ' settlement. The document must also be linked to an agenda in none of four ways: the
            ' document's agenda id, its lines, documentosvenda, or an agenda line's invoice or
            ' credit-note id.
            For Each r As DataRow In BaseDados.Q(CnnStr, "SELECT d.id_doc FROM ws_documentos d JOIN ws_tipos_doc t ON t.tipo_doc = d.tipo_doc " &
                                               "WHERE d.data_doc BETWEEN @p0 AND @p1 AND NOT d.anulado AND t.natureza = 'D' AND NOT t.liquidacao AND d.ref_id_agenda = 0 " &
                                               "AND NOT EXISTS (SELECT 1 FROM ws_linhas_documento l WHERE l.id_doc = d.id_doc AND l.ref_linha_agenda > 0) " &
                                               "AND NOT EXISTS (SELECT 1 FROM documentosvenda v WHERE v.iddoc = d.id_doc AND v.idagenda > 0) " &
                                               "AND NOT EXISTS (SELECT 1 FROM linhasagenda la WHERE la.iddoc = d.id_doc OR la.iddocnc = d.id_doc)", inicio, fim).Rows
                ids.Add(Val(r, "id_doc", ""))
            Next
            If ids.Count = 0 Then Return New List(Of DocumentosHistorico)
            ' The history is then loaded for just those ids.
            Return ConsultasDocumentos.Historico(New FiltroDocumentos With {.LstIdsDoc = ids})
        End Function

        ''' <summary>Sales documents whose total is not the sum of their lines (invalid documents).</summary>
        Public Function GetDocumentosVendaInvalidos(CnnStr As String) As List(Of Documento)
            Dim res As New List(Of Documento)
            ' Debit documents that are not cancelled, whose total differs exactly from the sum of
            ' their line totals. A document with no lines counts as summing to 0, so a non-zero
            ' total without lines is listed.
            Dim dt = BaseDados.Q(CnnStr, "SELECT d.* FROM ws_documentos d WHERE d.natureza = 'D' AND NOT d.anulado AND " &
                               "d.total_documento <> COALESCE((SELECT sum(l.total_linha) FROM ws_linhas_documento l WHERE l.id_doc = d.id_doc), 0) " &
                               "ORDER BY d.data_doc, d.tipo_doc, d.serie, d.numero")
            For Each r As DataRow In dt.Rows
                res.Add(DocumentoDeLinha(r))
            Next
            Return res
        End Function

        ''' <summary>Fixes the given documents: total from the lines, and pending = total - settled.</summary>
        Public Sub AtualizaDocumentosVendaInvalidos(CnnStr As String, LstIds As List(Of String))
            ' Empty and duplicate ids are dropped. With none left, nothing is written.
            Dim ids = If(LstIds, New List(Of String)).Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct().ToArray()
            If ids.Length = 0 Then Exit Sub
            ' Rebuilds the four totals from the lines. This must run before the next statement,
            ' which computes the pending amount from the updated total_documento.
            BaseDados.X(CnnStr, "UPDATE ws_documentos d SET " &
                      "total_mercadoria = COALESCE((SELECT sum(l.total_liquido) FROM ws_linhas_documento l WHERE l.id_doc = d.id_doc), 0), " &
                      "total_desconto = COALESCE((SELECT sum(l.valor_desconto) FROM ws_linhas_documento l WHERE l.id_doc = d.id_doc), 0), " &
                      "total_iva = COALESCE((SELECT sum(l.valor_iva) FROM ws_linhas_documento l WHERE l.id_doc = d.id_doc), 0), " &
                      "total_documento = COALESCE((SELECT sum(l.total_linha) FROM ws_linhas_documento l WHERE l.id_doc = d.id_doc), 0), " &
                      "data_atualizacao = now() WHERE d.id_doc = ANY(@p0)", ids)
            ' Pending is the total minus settlements that are not cancelled, floored at 0; for
            ' example, total 100 with 30 and 80 received gives 0. It is updated only for
            ' current-account types that are not settlements. When the type row is missing, the
            ' subselects yield NULL and the document is left unchanged.
            BaseDados.X(CnnStr, "UPDATE ws_documentos d SET valor_pendente = GREATEST(d.total_documento - COALESCE((SELECT sum(q.valor_recebido) FROM ws_liquidacoes q " &
                      "WHERE q.id_doc = d.id_doc AND NOT q.anulada), 0), 0) WHERE d.id_doc = ANY(@p0) AND NOT (SELECT t.liquidacao FROM ws_tipos_doc t WHERE t.tipo_doc = d.tipo_doc) " &
                      "AND (SELECT t.conta_corrente FROM ws_tipos_doc t WHERE t.tipo_doc = d.tipo_doc)", ids)
        End Sub

        ''' <summary>The client of a ws_documentos row.</summary>
        Private Shared Function ClienteDeLinha(r As DataRow) As DadosCliente
            ' Only the identity and address columns of the row are copied. Phone, currency and
            ' country stay unset.
            Dim cli = Novo(Of DadosCliente)()
            cli.Nif = Val(r, "nif", "")
            cli.Nome = Val(r, "nome_cliente", "")
            cli.CodEntidade = Val(r, "cod_entidade", "")
            cli.Morada = Val(r, "morada", "")
            cli.CodPostal = Val(r, "cod_postal", "")
            cli.Localidade = Val(r, "localidade", "")
            cli.NIFFaturacao = Val(r, "nif_faturacao", "")
            cli.Email = Val(r, "email", "")
            Return cli
        End Function

        ''' <summary>
        ''' Rebuilds a document header from a ws_documentos row, with no lines.
        ''' </summary>
        Friend Shared Function DocumentoDeLinha(r As DataRow) As Documento
            Dim cli = ClienteDeLinha(r)
            Dim d = Novo(Of Documento)()
            d.Cliente = cli
            d.IDdoc = Val(r, "id_doc", "")
            d.TipoDocumento = Val(r, "tipo_doc", "")
            d.TipoDoc = d.TipoDocumento
            d.TipoDocExterno = d.TipoDocumento
            d.Serie = Val(r, "serie", "")
            d.Numero = Val(r, "numero", 0)
            d.DataDoc = Val(r, "data_doc", Date.MinValue)
            ' A missing due date falls back to the document date.
            d.DataVencimento = Val(r, "data_vencimento", d.DataDoc)
            d.TotalDocumento = CDbl(Val(r, "total_documento", 0D))
            d.ValorPendente = CDbl(Val(r, "valor_pendente", 0D))
            d.ModoPag = Val(r, "modo_pag", "")
            d.Obs = Val(r, "obs", "")
            d.Anulado = Val(r, "anulado", False)
            d.CAE = Val(r, "cae", "")
            d.NifResponsavel = cli.Nif
            d.RefIdAgenda = Val(r, "ref_id_agenda", 0)
            d.RefIdResponsavel = Val(r, "ref_id_responsavel", 0)
            d.DocGuid = Val(r, "doc_guid", "")
            d.NotaPagamento = Val(r, "nota_pagamento", False)
            ' The description is type, space, series, "/" and number, for example "FT A/12".
            d.DescricaoDoc = d.TipoDocumento & " " & d.Serie & "/" & Val(r, "numero", 0)
            Return d
        End Function

        ''' <summary>Of the given documents, those that are fines (fine documents recorded in documentosmulta).</summary>
        Public Function GetIdsDocumentosMultas(DadosAcesso As Object, LstIdsDoc As List(Of String)) As HashSet(Of String)
            ' Returns the subset of the given ids that appear as iddocmulta. Empty input gives an
            ' empty set without a query.
            Dim res As New HashSet(Of String)
            Dim ids = If(LstIdsDoc, New List(Of String)).Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct().ToArray()
            If ids.Length = 0 Then Return res
            For Each r As DataRow In BaseDados.Q(CnnPorDefeito(), "SELECT DISTINCT iddocmulta FROM documentosmulta WHERE iddocmulta = ANY(@p0)", ids).Rows
                res.Add(Val(r, "iddocmulta", ""))
            Next
            Return res
        End Function

#End Region

#Region "E-mails"

        ''' <summary>Logged e-mail sends by document id: number of sends and errors.</summary>
        Public Function GetDicIdDocDetalhesEnvioEmail() As Dictionary(Of String, DetalhesEnvioDocEmail)
            ' Goes through every logged send. Each document listed in a send adds one to its
            ' NumEnvios, and duplicate ids within one send count twice.
            Dim dic As New Dictionary(Of String, DetalhesEnvioDocEmail)
            For Each envio In New Logs.LogsService().ReadAllEnvioDeEmail
                If envio.Documentos Is Nothing Then Continue For
                For Each doc In envio.Documentos
                    If doc Is Nothing OrElse String.IsNullOrEmpty(doc.IDDoc) Then Continue For
                    Dim det As DetalhesEnvioDocEmail = Nothing
                    If Not dic.TryGetValue(doc.IDDoc, det) Then
                        det = Novo(Of DetalhesEnvioDocEmail)()
                        ' The Erros list is created only when the property is writable. Otherwise
                        ' Le returns no list below and the errors of that document are not
                        ' recorded.
                        Dim pErros = det.GetType().GetProperty("Erros")
                        If pErros IsNot Nothing AndAlso pErros.CanWrite Then pErros.SetValue(det, NovoObjeto(pErros.PropertyType))
                        dic.Add(doc.IDDoc, det)
                    End If
                    det.NumEnvios += 1
                    Dim erro = If(envio.Erro, "")
                    ' A send counts as failed when it has an error text or its state starts with
                    ' "Não", ignoring case.
                    If erro <> "" OrElse (envio.Estado IsNot Nothing AndAlso envio.Estado.StartsWith("Não", StringComparison.OrdinalIgnoreCase)) Then
                        Dim lst = TryCast(Le(det, "Erros"), IList)
                        ' Each failure is recorded as "day-month-year hour:minute recipient:
                        ' error". When only the state flagged the failure, the error text is
                        ' empty.
                        If lst IsNot Nothing Then lst.Add(envio.Data.ToString("dd-MM-yyyy HH:mm") & " " & envio.EmailPara & ": " & erro)
                    End If
                Next
            Next
            Return dic
        End Function

        ''' <summary>Ids of the documents already sent successfully (in any of the given sends).</summary>
        Public Function GetIdDocEnviadosComSucessoEmail(Envios As List(Of EnvioDeEmail)) As HashSet(Of String)
            Dim res As New HashSet(Of String)
            For Each e In If(Envios, New List(Of EnvioDeEmail))
                If e Is Nothing OrElse e.Documentos Is Nothing Then Continue For
                ' A send counts only when its state is "Enviado", ignoring case, and it has no
                ' error text. A document sent successfully in any of the sends is included.
                If Not String.Equals(e.Estado, "Enviado", StringComparison.OrdinalIgnoreCase) OrElse Not String.IsNullOrEmpty(e.Erro) Then Continue For
                For Each d In e.Documentos
                    If d IsNot Nothing AndAlso Not String.IsNullOrEmpty(d.IDDoc) Then res.Add(d.IDDoc)
                Next
            Next
            Return res
        End Function

#End Region

#Region "Pré-inscrições"

        ''' <summary>Marks the pre-enrolment of the Multibanco reference as paid and returns the document linked to the reference.</summary>
        Public Function AtualizaPreInscricaoPaga(CnnStr As String, Referencia As String) As APIAlunosResponse(Of Documento)
            Dim resp = Novo(Of APIAlunosResponse(Of Documento))()
            ' Takes the most recent reference row that is not cancelled. A null reference is sent
            ' as "".
            Dim r = BaseDados.Q(CnnStr, "SELECT id_doc FROM ws_referencias_mb WHERE referencia = @p0 AND NOT cancelada ORDER BY id DESC LIMIT 1", If(Referencia, ""))
            ' An unknown reference returns Success False with a message and writes nothing.
            If r.Rows.Count = 0 Then
                Atribui(resp, "Success", False)
                Atribui(resp, "Message", "Referência " & Referencia & " não encontrada")
                Return resp
            End If
            Dim idDoc = Val(r.Rows(0), "id_doc", "")
            ' Every row with that reference that is not cancelled is marked paid. COALESCE keeps
            ' the first payment time when it is marked again.
            BaseDados.X(CnnStr, "UPDATE ws_referencias_mb SET paga = true, data_pagamento = COALESCE(data_pagamento, now()) WHERE referencia = @p0 AND NOT cancelada", Referencia)
            ' One row per reference: repeating the call updates its document and payment time
            ' instead of adding a row.
            BaseDados.X(CnnStr, "INSERT INTO pre_inscricoes_pagas (referencia, id_doc) VALUES (@p0, @p1) ON CONFLICT (referencia) DO UPDATE SET id_doc = EXCLUDED.id_doc, pago_em = now()",
              Referencia, idDoc)
            Dim docs = BaseDados.Q(CnnStr, "SELECT * FROM ws_documentos WHERE id_doc = @p0", idDoc)
            Atribui(resp, "Success", True)
            Atribui(resp, "Message", "Pré-inscrição paga")
            ' Success is True even when the linked document row no longer exists. In that case
            ' Value is simply not set.
            If docs.Rows.Count > 0 Then Atribui(resp, "Value", DocumentoDeLinha(docs.Rows(0)))
            Return resp
        End Function

#End Region

    End Class

End Namespace
