' The product's back end (replaces the Faturacao library): Faturacao.Services.FaturacaoService, data of the maps.
' Current account per client, receipts by payment method, sales statistics data, notes of the
' current-account statement and plans of the students' extracurricular activities.
Imports System.Data
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.Servicos

Namespace Services

    ''' <summary>Receipt (receipt or invoice-receipt) for the map of receipts by payment method.</summary>
    Public Class RecebimentoModoPagamento
        Public Property IdDoc As String = ""
        Public Property DataDoc As Date
        Public Property Documento As String = ""
        Public Property ModoPag As String = ""
        ''' <summary>
        ''' Filled with the client's NIF, or with the entity code when the document has no NIF.
        ''' </summary>
        Public Property Nif As String = ""
        Public Property NomeCliente As String = ""
        Public Property IdUtilizador As String = ""
        Public Property Total As Decimal
    End Class

    ''' <summary>Document line for the sales statistics.</summary>
    Public Class LinhaEstatistica
        Public Property IdDoc As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property Entidade As String = ""
        Public Property Familia As String = ""
        Public Property Referencia As String = ""
        Public Property Descricao As String = ""
        ''' <summary>
        ''' Month (1–12) of the document date.
        ''' </summary>
        Public Property Mes As Integer
        ''' <summary>
        ''' The amount fields below are signed: they are negative for documents whose nature is "C".
        ''' </summary>
        Public Property Quantidade As Decimal
        Public Property Desconto As Decimal
        Public Property ValorIva As Decimal
        Public Property TotalLinha As Decimal
    End Class

    Partial Public Class FaturacaoService

        ''' <summary>Structured current account per client (all of them, if the NIF is empty) between the dates.</summary>
        Public Function GetContaCorrenteGeral(CnnStr As String, Nif As String, DataInicio As Date, DataFim As Date,
                                              IncluiDetalheLinhas As Boolean, SoContaCorrente As Boolean) As List(Of MilaLia.Reporting.ContaCorrenteEstruturada)
            ' Only the day part of each date is used.
            Dim filtro As New FiltroDocumentos With {.DataInicio = DataInicio.Date, .DataFim = DataFim.Date}
            ' An empty NIF applies no entity filter, so every client is returned.
            If Not String.IsNullOrWhiteSpace(Nif) Then filtro.LstEntidades = New List(Of String) From {Nif}
            If SoContaCorrente Then
                ' With the types of documents that pay others (invoice-receipts), which the statement shows as credits.
                filtro.LstTiposDoc = (From r As DataRow In BaseDados.Q(CnnStr, "SELECT tipo_doc FROM ws_tipos_doc WHERE conta_corrente OR tipo_doc IN " &
                    "(SELECT r.tipo_doc FROM ws_liquidacoes l JOIN ws_documentos r ON r.id_doc = l.id_recibo WHERE l.id_doc <> l.id_recibo)").Rows Select Val(r, "tipo_doc", "")).ToList()
            End If
            Dim lista = ConsultasDocumentos.ContaCorrente(filtro)
            ' Two passes are made over the list. The first collects every document id, so that
            ' lines and notes are each fetched in one call. The second attaches them.
            If IncluiDetalheLinhas Then
                ' Lines of each document (ListaPen) and the statement's notes.
                Dim ids As New List(Of String)
                For Each cc In lista
                    For Each l In CType(Le(cc, "LinhasDetalhe", New List(Of Object)), IEnumerable)
                        Dim id = LeTexto(l, "IdDoc")
                        If id <> "" Then ids.Add(id)
                    Next
                Next
                Dim linhas = GetDcIdDocLinhasDocumento(Nothing, ids)
                Dim obs As New Dictionary(Of String, String)
                If ids.Count > 0 Then
                    ' All ids are sent as one array parameter, which makes this a single query. If
                    ' an id appears twice, the later row wins.
                    For Each r As DataRow In BaseDados.Q(CnnStr, "SELECT id_doc, observacao FROM observacoes_extrato WHERE id_doc = ANY(@p0)", ids.ToArray()).Rows
                        obs(Val(r, "id_doc", "")) = Val(r, "observacao", "")
                    Next
                End If
                For Each cc In lista
                    For Each l In CType(Le(cc, "LinhasDetalhe", New List(Of Object)), IEnumerable)
                        Dim id = LeTexto(l, "IdDoc")
                        ' ListaPen is found by name through reflection. A line type without it
                        ' receives no document lines but can still get its note.
                        Dim pen = l.GetType().GetProperty("ListaPen")
                        Dim doDoc As List(Of LinhaPendentes) = Nothing
                        If pen IsNot Nothing AndAlso linhas.TryGetValue(id, doDoc) Then
                            Dim lst = TryCast(pen.GetValue(l), IList)
                            ' A missing list is created with the property's own type before items
                            ' are added.
                            If lst Is Nothing Then
                                lst = CType(NovoObjeto(pen.PropertyType), IList)
                                pen.SetValue(l, lst)
                            End If
                            Dim tipoItem = pen.PropertyType.GetGenericArguments()(0)
                            For Each lp In doDoc
                                ' Items of the list's element type are added as they are. Any
                                ' other item is copied into a new element through its Descricao
                                ' and Referencia, with the line's IdDoc.
                                If tipoItem.IsInstanceOfType(lp) Then
                                    lst.Add(lp)
                                Else
                                    Dim item = NovoObjeto(tipoItem)
                                    Atribui(item, "Descricao", LeTexto(lp, "Descricao"))
                                    Atribui(item, "Referencia", LeTexto(lp, "Referencia"))
                                    Atribui(item, "IdDoc", id)
                                    lst.Add(item)
                                End If
                            Next
                        End If
                        Dim o As String = Nothing
                        ' A saved note always wins. Otherwise, if the document has lines and the
                        ' line has no note yet, the lines' descriptions are joined one per line.
                        ' For example, "A" and "B" become "A" and "B" on two lines.
                        If obs.TryGetValue(id, o) Then
                            Atribui(l, "Obs", o)
                        ElseIf doDoc IsNot Nothing AndAlso LeTexto(l, "Obs") = "" Then
                            Atribui(l, "Obs", String.Join(Environment.NewLine, doDoc.Select(Function(x) LeTexto(x, "Descricao"))))
                        End If
                    Next
                Next
            End If
            Return lista
        End Function

        ''' <summary>Saves the notes of the given current-account statement lines (the Obs field of each line).</summary>
        Public Sub AtualizaObservacoesExtratoContaCorrente(DadosAcesso As Object, ApagarVazias As Boolean, Linhas As IEnumerable)
            ' Nothing to save when no lines are passed.
            If Linhas Is Nothing Then Exit Sub
            For Each l In Linhas
                Dim detalhes = TryCast(Le(l, "LinhasDetalhe"), IEnumerable)
                ' When a line has LinhasDetalhe, each detail line is saved. Otherwise the line
                ' itself is saved.
                Dim alvo As IEnumerable = If(detalhes, New Object() {l})
                For Each d In alvo
                    Dim id = LeTexto(d, "IdDoc")
                    If id = "" Then Continue For
                    Dim obs = LeTexto(d, "Obs")
                    ' An empty note deletes the stored one only when ApagarVazias is set.
                    ' Otherwise the stored note is left as it is.
                    If obs = "" AndAlso ApagarVazias Then
                        BaseDados.X(CnnPorDefeito(), "DELETE FROM observacoes_extrato WHERE id_doc = @p0", id)
                    ElseIf obs <> "" Then
                        ' This is an upsert keyed on id_doc. A repeat save replaces the text and
                        ' updates alterado_em.
                        BaseDados.X(CnnPorDefeito(), "INSERT INTO observacoes_extrato (id_doc, observacao) VALUES (@p0, @p1) ON CONFLICT (id_doc) DO UPDATE SET observacao = EXCLUDED.observacao, alterado_em = now()", id, obs)
                    End If
                Next
            Next
        End Sub

        ''' <summary>Receipts (settlement documents and those paid on the spot) between the dates, of the given user ("0" = all).
        ''' Summarised: one record per receipt; otherwise also the settled document on each line. ModoPag is the method's description
        ''' (the one the options screen lists and the map groups by).</summary>
        Public Function GetMapaRecebimentosModoPagamento(CnnStr As String, DataInicio As Date, DataFim As Date, IdUtilizador As String,
                                                         Resumido As Boolean) As List(Of RecebimentoModoPagamento)
            Dim res As New List(Of RecebimentoModoPagamento)
            ' Receipts are non-cancelled documents whose type is marked as settlement, or of type
            ' FR or FS. liquidados lists the non-cancelled documents each one settles, and
            ' desc_modo falls back to the method code when there is no description.
            Dim dt = BaseDados.Q(CnnStr, "SELECT d.*, (SELECT string_agg(o.tipo_doc || ' ' || o.serie || '/' || o.numero, ', ') FROM ws_liquidacoes l JOIN ws_documentos o ON o.id_doc = l.id_doc " &
                               "WHERE l.id_recibo = d.id_doc AND NOT l.anulada) AS liquidados, COALESCE(m.descricao, d.modo_pag) AS desc_modo FROM ws_documentos d JOIN ws_tipos_doc t ON t.tipo_doc = d.tipo_doc " &
                               "LEFT JOIN ws_modos_pagamento m ON m.cod_mov = d.modo_pag " &
                               "WHERE NOT d.anulado AND (t.liquidacao OR d.tipo_doc IN ('FR', 'FS')) AND d.data_doc BETWEEN @p0 AND @p1 ORDER BY d.modo_pag, d.data_doc, d.numero",
                       DataInicio.Date, DataFim.Date)
            For Each r As DataRow In dt.Rows
                Dim utilizador = Val(r, "utilizador", "")
                ' The user filter is applied here in code. An empty id or "0" keeps every user.
                If Not String.IsNullOrEmpty(IdUtilizador) AndAlso IdUtilizador <> "0" AndAlso utilizador <> IdUtilizador Then Continue For
                ' The result has the form "type series/number", for example "RE A/15". The
                ' detailed form adds the settled documents, as in "RE A/15 (FT A/3, FT A/4)".
                Dim documento = Val(r, "tipo_doc", "") & " " & Val(r, "serie", "") & "/" & Val(r, "numero", 0)
                Dim liquidados = Val(r, "liquidados", "")
                If Not Resumido AndAlso liquidados <> "" Then documento &= " (" & liquidados & ")"
                res.Add(New RecebimentoModoPagamento With {
                    .IdDoc = Val(r, "id_doc", ""), .DataDoc = Val(r, "data_doc", Date.MinValue), .Documento = documento,
                    .ModoPag = Val(r, "desc_modo", ""), .Nif = If(Val(r, "nif", "") = "", Val(r, "cod_entidade", ""), Val(r, "nif", "")),
                    .NomeCliente = Val(r, "nome_cliente", ""), .IdUtilizador = utilizador, .Total = Val(r, "total_documento", 0D)})
            Next
            Return res
        End Function

        ''' <summary>Lines of the documents of the given types between the dates, for the sales statistics
        ''' (credit notes count as negative amounts).</summary>
        Public Function GetDadosParaEstatisticas(DataInicio As Date, DataFim As Date, TipoMapa As Object, IncluirAnulados As Boolean,
                                                 TiposDoc As List(Of String)) As List(Of LinhaEstatistica)
            Dim res As New List(Of LinhaEstatistica)
            ' A Nothing list becomes an empty array, which the cardinality test turns into "all
            ' types".
            Dim tipos = If(TiposDoc, New List(Of String)).ToArray()
            ' @p2 includes cancelled documents when set. Comment lines are always left out.
            Dim dt = BaseDados.Q(CnnPorDefeito(), "SELECT l.*, d.tipo_doc, d.serie, d.cod_entidade, d.data_doc, d.natureza, COALESCE(a.familia, '') AS familia " &
                                       "FROM ws_linhas_documento l JOIN ws_documentos d ON d.id_doc = l.id_doc LEFT JOIN ws_artigos a ON a.artigo = l.artigo " &
                                       "WHERE d.data_doc BETWEEN @p0 AND @p1 AND (@p2 OR NOT d.anulado) AND (cardinality(@p3::text[]) = 0 OR d.tipo_doc = ANY(@p3)) " &
                                       "AND NOT l.linha_comentario ORDER BY d.data_doc, d.numero, l.num_linha",
                       DataInicio.Date, DataFim.Date, IncluirAnulados, tipos)
            For Each r As DataRow In dt.Rows
                ' Nature "C" flips the sign, so a credit line totalling 50 is stored as -50. A
                ' missing nature is treated as "D" (positive).
                Dim sinal = If(Val(r, "natureza", "D").Trim() = "C", -1D, 1D)
                res.Add(New LinhaEstatistica With {
                    .IdDoc = Val(r, "id_doc", ""), .TipoDoc = Val(r, "tipo_doc", ""), .Serie = Val(r, "serie", ""), .Entidade = Val(r, "cod_entidade", ""),
                    .Familia = Val(r, "familia", ""), .Referencia = Val(r, "artigo", ""), .Descricao = Val(r, "descricao", ""),
                    .Mes = Val(r, "data_doc", Date.MinValue).Month, .Quantidade = sinal * Val(r, "quantidade", 0D),
                    .Desconto = sinal * Val(r, "valor_desconto", 0D), .ValorIva = sinal * Val(r, "valor_iva", 0D), .TotalLinha = sinal * Val(r, "total_linha", 0D)})
            Next
            Return res
        End Function

        ''' <summary>Students' extracurricular activities with the payment plan linked to each activity in the school year.</summary>
        Public Function GetPlanosAtividadesAluno(Atividades As IEnumerable, AnoLetivo As Integer) As List(Of Global.Faturacao.DTOs.AtividadeExtraAlunosPlano)
            Dim res As New List(Of Global.Faturacao.DTOs.AtividadeExtraAlunosPlano)
            If Atividades Is Nothing Then Return res
            ' The plans are looked up once for the school year and reused for every activity.
            Dim planos = PlanosDasAtividades(AnoLetivo)
            ' One entry per activity, with the students enrolled in it.
            Dim porAtividade As New Dictionary(Of Integer, Global.Faturacao.DTOs.AtividadeExtraAlunosPlano)
            For Each a In Atividades
                Dim idAtividade = CInt(LeDecimal(a, "IdAtividade"))
                ' The id is read from IdAtividade, falling back to FkAtividade. Items without
                ' either id are grouped under 0.
                If idAtividade = 0 Then idAtividade = CInt(LeDecimal(a, "FkAtividade"))
                Dim item As Global.Faturacao.DTOs.AtividadeExtraAlunosPlano = Nothing
                ' The first item of each activity creates the entry. It copies every readable
                ' property by name and adds the plan id when one exists.
                If Not porAtividade.TryGetValue(idAtividade, item) Then
                    item = New Global.Faturacao.DTOs.AtividadeExtraAlunosPlano()
                    For Each p In a.GetType().GetProperties()
                        If p.CanRead Then Atribui(item, p.Name, p.GetValue(a))
                    Next
                    Dim idPlano As Integer = 0
                    If planos.TryGetValue(idAtividade, idPlano) Then
                        ' The same plan id is written to both FkPlano and IdPlano.
                        Atribui(item, "FkPlano", idPlano)
                        Atribui(item, "IdPlano", idPlano)
                    End If
                    porAtividade(idAtividade) = item
                    res.Add(item)
                End If
                Dim inscricao = TryCast(a, Global.Faturacao.DTOs.AtividadesExtraAluno)
                ' Only AtividadesExtraAluno items are added as students. Other items just create
                ' the activity entry.
                If inscricao IsNot Nothing Then item.Alunos.Add(inscricao)
            Next
            Return res
        End Function

        ''' <summary>Plan linked to each activity (from the data's extracurricular activities service, if there is one).</summary>
        Private Shared Function PlanosDasAtividades(anoLetivo As Integer) As Dictionary(Of Integer, Integer)
            Dim dic As New Dictionary(Of Integer, Integer)
            ' The service is searched for by name in this assembly. When it is absent, no plans
            ' are linked.
            Dim tipo = GetType(FaturacaoService).Assembly.GetTypes().FirstOrDefault(Function(t) t.Name = "AtividadesExtraService")
            If tipo Is Nothing Then Return dic
            ' Any exception stops the lookup silently. The entries collected up to that point are
            ' kept.
            Try
                ' A constructor taking a string receives the default connection string. Otherwise
                ' the parameterless constructor is used.
                Dim svc = If(tipo.GetConstructor({GetType(String)}) IsNot Nothing, Activator.CreateInstance(tipo, CnnPorDefeito()), Activator.CreateInstance(tipo))
                Dim m = tipo.GetMethods().FirstOrDefault(Function(x) x.Name = "GetAtividadesAssociadasPlano")
                If m Is Nothing Then Return dic
                ' Integer parameters receive the school year, and every other parameter receives
                ' Nothing.
                Dim args = m.GetParameters().Select(Function(p) If(p.ParameterType Is GetType(Integer), CObj(anoLetivo), Nothing)).ToArray()
                For Each ap In TryCast(m.Invoke(svc, args), IEnumerable)
                    Dim idAt = CInt(LeDecimal(ap, "FkAtividade"))
                    Dim idPl = CInt(LeDecimal(ap, "FkPlano"))
                    ' Pairs with a zero id are ignored. A later pair for the same activity
                    ' replaces the earlier one.
                    If idAt > 0 AndAlso idPl > 0 Then dic(idAt) = idPl
                Next
            Catch
            End Try
            Return dic
        End Function

    End Class

End Namespace
