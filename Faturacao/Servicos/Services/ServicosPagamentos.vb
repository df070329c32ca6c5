' The product's back end (replaces the Faturacao library): Faturacao.Services, payments and outside services:
' DadosMB (a payment received, with the bank statement movement when it comes from one), PagamentosMBService (payments
' by Multibanco reference), NotasPagamentoService and SIGEservice (SIGE meals).
' (ExtratoBancarioService is the invoicing program's: ExternalServices.WebServiceFaturacao.Clientes.)
Imports System.Data
Imports System.Net
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Familias
Imports Faturacao.Servicos

Namespace Services

    ''' <summary>Payment received (Multibanco or bank movement) and the document it pays.</summary>
    Public Class DadosMB
        ''' <summary>
        ''' Referencia, IDDocumento and NIF start as empty strings rather than Nothing, and
        ''' DoDocumento and PagamentoDeLinha overwrite them from a row or from the caller.
        ''' </summary>
        Public Property Referencia As String = ""
        ''' <summary>
        ''' Valor is text, so the decimal amounts that DoDocumento and PagamentoDeLinha assign to it
        ''' are converted to a string on assignment.
        ''' </summary>
        Public Property Valor As String = ""
        Public Property Data As Date
        ''' <summary>
        ''' Both builders below put the same date in Data and in DataPagamento, which is typed
        ''' Object.
        ''' </summary>
        Public Property DataPagamento As Object
        Public Property Documento As Object
        Public Property IDDocumento As String = ""
        Public Property NIF As String = ""
        Public Property NomeCliente As Object
        Public Property Processo As Object
        ''' <summary>
        ''' Only PagamentoDeLinha sets it from a row, so it stays Nothing when DoDocumento finds no
        ''' document.
        ''' </summary>
        Public Property DocumentoPrimavera As Documento
        ''' <summary>
        ''' Neither builder in this class fills it; it holds the statement movement when the payment
        ''' comes from one.
        ''' </summary>
        Public Property Extrato As MovimentoExtrato

        ''' <summary>Payment of an invoicing program document (for whoever receives the payment: Multibanco,
        ''' bank statement): fills the document, the client and the document's text from ws_documentos.</summary>
        Friend Shared Function DoDocumento(idDoc As String, referencia As String, valor As Decimal, dataPagamento As Date) As DadosMB
            ' A null id is sent as an empty string, and only the first matching row of
            ' ws_documentos is used.
            Dim dt = BaseDados.Q(CnnPorDefeito(), "SELECT * FROM ws_documentos WHERE id_doc = @p0", If(idDoc, ""))
            Dim p As DadosMB
            If dt.Rows.Count > 0 Then
                ' Reuses the Multibanco row mapping; the reference, amount and dates it reads from
                ' this document-only row are overwritten just below by the arguments.
                p = PagamentosMBService.PagamentoDeLinha(dt.Rows(0))
            Else
                ' When the document is unknown, the payment keeps the requested id with empty
                ' document, NIF and client text, and has no DocumentoPrimavera.
                p = New DadosMB With {.IDDocumento = idDoc, .Documento = "", .NIF = "", .NomeCliente = ""}
            End If
            ' In both branches the caller's reference, amount and date replace whatever the row
            ' gave.
            p.Referencia = If(referencia, "")
            p.Valor = valor
            p.Data = dataPagamento
            p.DataPagamento = dataPagamento
            Return p
        End Function
    End Class

    ''' <summary>Movement of an imported bank statement.</summary>
    Public Class MovimentoExtrato
        Public Property DataLancamento As Date
        Public Property DataValor As Date?
        Public Property Descricao As String = ""
        Public Property Moeda As String = "EUR"
        Public Property Montante As Decimal
        Public Property MontanteRestante As Decimal
        Public Property SaldoCont As Decimal
        Public Property Notas As String = ""
        Public Property Tratado As Boolean
    End Class

    ''' <summary>Payments received by Multibanco reference not yet turned into a receipt.</summary>
    Public Class PagamentosMBService

        Private ReadOnly _acesso As Object
        ''' <summary>
        ''' Connection string for this service's query, while the shared builders use
        ''' CnnPorDefeito().
        ''' </summary>
        Private ReadOnly _cnn As String

        Public Sub New(acesso As Object, cnn As String)
            _acesso = acesso
            _cnn = cnn
        End Sub

        ''' <summary>
        ''' Payments to turn into receipts: references that are paid and not cancelled, whose
        ''' document is not annulled and still has a pending amount. They are paid between the two
        ''' dates inclusive, oldest payment first, one DadosMB per row.
        ''' </summary>
        Public Function GetListaPagamentosParaRecibo(DataInicio As Date, DataFim As Date) As List(Of DadosMB)
            Dim res As New List(Of DadosMB)
            ' Both ends are cut to whole days and data_pagamento is cast to date, so the range
            ' covers full days: DataInicio 1 March 15:00 with DataFim 31 March still includes a
            ' payment at 31 March 23:00.
            Dim dt = BaseDados.Q(_cnn, "SELECT m.*, d.tipo_doc, d.serie, d.numero, d.nif, d.nome_cliente, d.valor_pendente, d.total_documento, d.cod_entidade " &
                             "FROM ws_referencias_mb m JOIN ws_documentos d ON d.id_doc = m.id_doc " &
                             "WHERE m.paga AND NOT m.cancelada AND NOT d.anulado AND d.valor_pendente > 0 AND m.data_pagamento::date BETWEEN @p0 AND @p1 " &
                             "ORDER BY m.data_pagamento", DataInicio.Date, DataFim.Date)
            For Each r As DataRow In dt.Rows
                res.Add(PagamentoDeLinha(r))
            Next
            Return res
        End Function

        ''' <summary>
        ''' Maps a joined reference/document row to a payment; DoDocumento also calls it with rows
        ''' of ws_documentos alone.
        ''' </summary>
        Friend Shared Function PagamentoDeLinha(r As DataRow) As DadosMB
            Dim doc = FaturacaoService.DocumentoDeLinha(r)
            ' The id is set from the row after the document is built, so IDDocumento and
            ' DocumentoPrimavera.IDdoc carry the same value.
            doc.IDdoc = Val(r, "id_doc", "")
            Dim p As New DadosMB With {
                .Referencia = Val(r, "referencia", ""),
                .Valor = If(Val(r, "valor_pago", 0D) > 0, Val(r, "valor_pago", 0D), Val(r, "valor", 0D)),
                .Data = Val(r, "data_pagamento", Date.MinValue),
                .DataPagamento = Val(r, "data_pagamento", Date.MinValue),
                .Documento = Val(r, "tipo_doc", "") & " " & Val(r, "serie", "") & "/" & Val(r, "numero", 0),
                .IDDocumento = doc.IDdoc,
                .NIF = Val(r, "nif", ""),
                .NomeCliente = Val(r, "nome_cliente", ""),
                .DocumentoPrimavera = doc}
            Return p
        End Function

    End Class

    ''' <summary>Payment notes (sales documents marked as payment notes) and the documents they pay.</summary>
    Public Class NotasPagamentoService

        ''' <summary>
        ''' Builds one payment note per found document, each holding that document as its single
        ''' Documentos entry; ids not found are absent, and the order follows document date and
        ''' number, not the input.
        ''' </summary>
        Public Function GetDocumentosIds(LstIds As List(Of String)) As List(Of NotaPagamento)
            Dim res As New List(Of NotaPagamento)
            ' A null list counts as empty, blank ids are dropped and duplicates are collapsed, so
            ' each document appears once.
            Dim ids = If(LstIds, New List(Of String)).Where(Function(x) Not String.IsNullOrEmpty(x)).Distinct().ToArray()
            ' With no usable id the empty list is returned without querying.
            If ids.Length = 0 Then Return res
            ' For each document, the lateral join takes the most recent (highest id) reference
            ' that is not cancelled; because it is a LEFT join, documents with no such reference
            ' still come back, with null reference columns.
            Dim dt = BaseDados.Q(CnnPorDefeito(), "SELECT d.*, m.referencia AS ref_mb, m.entidade AS ent_mb, m.id AS id_ref FROM ws_documentos d " &
                                       "LEFT JOIN LATERAL (SELECT * FROM ws_referencias_mb x WHERE x.id_doc = d.id_doc AND NOT x.cancelada ORDER BY x.id DESC LIMIT 1) m ON true " &
                                       "WHERE d.id_doc = ANY(@p0) ORDER BY d.data_doc, d.numero", ids)
            For Each r As DataRow In dt.Rows
                Dim n = Novo(Of NotaPagamento)()
                Dim id = Val(r, "id_doc", "")
                Dim nomeDoc = Val(r, "tipo_doc", "") & " " & Val(r, "serie", "") & "/" & Val(r, "numero", 0)
                Atribui(n, "RefIDdoc", id)
                ' These reference columns come from the lateral join and are null for a document
                ' without a live reference.
                Atribui(n, "IDReferencia", Val(r, "id_ref", 0).ToString())
                Atribui(n, "Referencia", Val(r, "ref_mb", ""))
                Atribui(n, "Entidade", Val(r, "ent_mb", ""))
                Atribui(n, "CodigoCli", Val(r, "cod_entidade", ""))
                Atribui(n, "NomeCliente", Val(r, "nome_cliente", ""))
                ' Uses the billing NIF when it is filled, otherwise the document's NIF.
                Atribui(n, "NifFaturacao", If(Val(r, "nif_faturacao", "") = "", Val(r, "nif", ""), Val(r, "nif_faturacao", "")))
                Atribui(n, "RefTipoDoc", Val(r, "tipo_doc", ""))
                Atribui(n, "RefSerieDoc", Val(r, "serie", ""))
                Atribui(n, "RefNumDoc", Val(r, "numero", 0))
                Atribui(n, "NomeDoc", nomeDoc)
                Atribui(n, "DataNota", Val(r, "data_doc", Date.MinValue))
                Atribui(n, "CreatedOn", Val(r, "data_gravacao", Date.MinValue))
                ' The note asks for the pending amount, not the document total.
                Atribui(n, "ValorPagar", Val(r, "valor_pendente", 0D))
                ' Documentos is reached by reflection; if NotaPagamento has no such property, the
                ' note is returned without document entries.
                Dim pDocs = n.GetType().GetProperty("Documentos")
                If pDocs IsNot Nothing Then
                    ' A null list is created from the property's declared type and stored back
                    ' before use, so that type must be constructible and implement IList.
                    Dim lst = TryCast(pDocs.GetValue(n), IList)
                    If lst Is Nothing Then
                        lst = CType(NovoObjeto(pDocs.PropertyType), IList)
                        pDocs.SetValue(n, lst)
                    End If
                    ' The entry type is the list's first generic argument, so Documentos must be a
                    ' generic collection such as List(Of T).
                    Dim d = NovoObjeto(pDocs.PropertyType.GetGenericArguments()(0))
                    Atribui(d, "IdDoc", id)
                    Atribui(d, "TipoDoc", Val(r, "tipo_doc", ""))
                    ' Both type fields get the same tipo_doc value.
                    Atribui(d, "TipoDocExt", Val(r, "tipo_doc", ""))
                    Atribui(d, "Serie", Val(r, "serie", ""))
                    Atribui(d, "Numero", Val(r, "numero", 0))
                    Atribui(d, "NomeDocumento", nomeDoc)
                    Atribui(d, "Entidade", Val(r, "cod_entidade", ""))
                    Atribui(d, "NIFEntidade", Val(r, "nif", ""))
                    Atribui(d, "NomeEntidade", Val(r, "nome_cliente", ""))
                    ' The entry carries the same pending amount as ValorPagar, so the note covers
                    ' the whole pending value of its one document.
                    Atribui(d, "Valor", Val(r, "valor_pendente", 0D))
                    lst.Add(d)
                End If
                res.Add(n)
            Next
            Return res
        End Function

    End Class

    ''' <summary>SIGE meals service (address SIGE3Url of the access data).</summary>
    Public Class SIGEservice

        Private ReadOnly _url As String

        Public Sub New(url As String)
            ' A null address becomes empty, which both public methods treat as not configured.
            _url = If(url, "")
        End Sub

        ''' <summary>
        ''' Sends a GET for a path under the base address, with exactly one slash between them
        ''' whether or not the address ends in one; the body is read as UTF-8, and DownloadString
        ''' throws WebException on HTTP errors.
        ''' </summary>
        Private Function Pede(caminho As String) As String
            Using wc As New WebClient()
                wc.Encoding = Text.Encoding.UTF8
                wc.Headers(HttpRequestHeader.Accept) = "application/json"
                Return wc.DownloadString(_url.TrimEnd("/"c) & "/" & caminho)
            End Using
        End Function

        ''' <summary>SIGE groupings (meal types, levels, ...): id -> description.</summary>
        Public Function GetAgrupamentos(Agrupamento As Object) As Dictionary(Of Long, String)
            ' Without an address no request is made and the result is empty.
            If String.IsNullOrWhiteSpace(_url) Then Return New Dictionary(Of Long, String)
            ' A null grouping becomes an empty segment, and the value is escaped so it stays a
            ' single path segment.
            Dim json = Pede("api/agrupamentos/" & Uri.EscapeDataString(If(Agrupamento, "").ToString()))
            ' Request and JSON errors are not caught here and reach the caller, unlike in
            ' GetRefeicoesSIGE.
            Dim dic = ServiceStack.Text.JsonSerializer.DeserializeFromString(Of Dictionary(Of Long, String))(json)
            Return If(dic, New Dictionary(Of Long, String))
        End Function

        ''' <summary>Meals consumed in the month (given days) per student.</summary>
        Public Function GetRefeicoesSIGE(Ano As Integer, Mes As Integer, DiaInicio As Integer, DiaFim As Integer, DadosAcesso As Object) As APIResponse(Of List(Of RefeicoesConsumidas))
            ' Errors come back inside the response: BadRequest when there is no address, OK with
            ' the list on success, and on a WebException the HTTP status, or ServiceUnavailable
            ' when no response came.
            Dim resp = Novo(Of APIResponse(Of List(Of RefeicoesConsumidas)))()
            If String.IsNullOrWhiteSpace(_url) Then
                Atribui(resp, "Success", False)
                Atribui(resp, "StatusCode", HttpStatusCode.BadRequest)
                Atribui(resp, "Message", "O endereço do SIGE não está configurado")
                Return resp
            End If
            Try
                ' Month and day range go as query parameters: 2024, 3, 1 and 15 give
                ' ano=2024&mes=3&diaInicio=1&diaFim=15.
                Dim json = Pede(String.Format("api/refeicoes?ano={0}&mes={1}&diaInicio={2}&diaFim={3}", Ano, Mes, DiaInicio, DiaFim))
                ' Only WebException is caught, so a deserialization error still propagates to the
                ' caller.
                Dim lista = ServiceStack.Text.JsonSerializer.DeserializeFromString(Of List(Of RefeicoesConsumidas))(json)
                ' Nothing from the deserializer becomes an empty list, so a successful response
                ' always carries a list.
                Atribui(resp, "Dados", If(lista, New List(Of RefeicoesConsumidas)))
                Atribui(resp, "Success", True)
                Atribui(resp, "StatusCode", HttpStatusCode.OK)
                Atribui(resp, "Message", "")
            Catch ex As WebException
                Atribui(resp, "Success", False)
                Dim http = TryCast(ex.Response, HttpWebResponse)
                ' A failure that produced no HTTP response, such as a connection failure, has no
                ' status of its own, so ServiceUnavailable is reported.
                Atribui(resp, "StatusCode", If(http Is Nothing, HttpStatusCode.ServiceUnavailable, http.StatusCode))
                Atribui(resp, "Message", "Erro ao consultar as refeições no SIGE: " & ex.Message)
                ' The full exception text is kept for diagnosis, beside the short message.
                Atribui(resp, "Details", ex.ToString())
            End Try
            Return resp
        End Function

    End Class

End Namespace
