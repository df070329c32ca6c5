' Data services of Faturacao.API.V1: the school's access data, products, payment plans,
' financial guardians, payment agendas and document notes, on PostgreSQL.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports Faturacao.DBASE
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models.Planos
Imports Faturacao.DBASE.Models.Agenda

Namespace API

    Namespace BE

        ''' <summary>SEPA creditor data as the financial data screen edits it (with the creditor identifier).</summary>
        Public Class DadosCredor
            Inherits Global.Faturacao.ExternalServices.Domain.DadosCredor
            ''' <summary>
            ''' Not part of the base creditor type. DadosDoCredor.Save keeps it only when it is
            ''' handed this derived type, so saving a plain base instance stores IdCredor as
            ''' Nothing.
            ''' </summary>
            Public Property IdCredor As String
        End Class

    End Namespace

    Namespace V1

        ''' <summary>The school's access record (record 1): document types, series, e-mail, ...</summary>
        Public Class AcessoAoServico
            ''' <summary>
            ''' Connection string passed to every database call of this class. Other service classes
            ''' here keep their own and hand it on when they build one another, as
            ''' AtualizarPrecosComBaseNoProduto does.
            ''' </summary>
            Private ReadOnly CnnStr As String

            Public Sub New(cnnStr As String)
                Me.CnnStr = cnnStr
            End Sub

            ''' <summary>Returns the requested access record, or Nothing if it was never saved.</summary>
            Public Function [Get](id As Integer) As AcessoServico
                Return Bd.LerUm(Of AcessoServico)(CnnStr, "acessoservico", id)
            End Function

            Public Sub Save(acesso As AcessoServico)
                If acesso Is Nothing Then Exit Sub
                ' An Id of zero or less is saved as record 1, the record every caller in this
                ' document reads with Get(1). A new access object therefore lands on that record
                ' rather than adding another one.
                If acesso.Id <= 0 Then acesso.Id = 1
                Bd.Gravar(CnnStr, "acessoservico", acesso)
            End Sub

            ''' <summary>Series of the invoicing program. With years given, only those valid in one of them.</summary>
            Public Function GetListaSeries(Optional anoInicio As Integer = 0, Optional anoFim As Integer = 0) As List(Of SeriesDocs)
                Dim sql = "SELECT tipo_doc, serie, descricao, codigo_at, estado_com, resposta_at, inativa, data_inicial, data_final FROM ws_series"
                Dim dt As DataTable
                ' With a range, a series is kept when its validity overlaps it: it starts in or
                ' before the last year and ends in or after the first. An anoFim of 0, or any
                ' value below anoInicio, makes the range the single year anoInicio. A series
                ' running from the year before into that year is then kept, and one that ends the
                ' year before is not.
                If anoInicio > 0 Then
                    If anoFim < anoInicio Then anoFim = anoInicio
                    dt = Bd.Q(CnnStr, sql & " WHERE EXTRACT(YEAR FROM data_inicial) <= @fim AND EXTRACT(YEAR FROM data_final) >= @ini ORDER BY tipo_doc, serie",
                              "ini", anoInicio, "fim", anoFim)
                Else
                    dt = Bd.Q(CnnStr, sql & " ORDER BY tipo_doc, serie")
                End If
                Dim lista As New List(Of SeriesDocs)
                For Each r As DataRow In dt.Rows
                    Dim s As New SeriesDocs
                    s.TipoDoc = Bd.Texto(r, "tipo_doc")
                    s.Serie = Bd.Texto(r, "serie")
                    s.DescricaoSerie = Bd.Texto(r, "descricao")
                    s.CodigoAT = Bd.Texto(r, "codigo_at")
                    s.EstadoCom = Bd.Inteiro(r, "estado_com")
                    s.RespostaComAT = Bd.Texto(r, "resposta_at")
                    ' A NULL in inativa, data_inicial or data_final makes these direct conversions
                    ' throw, since DBNull cannot become a Boolean or a Date.
                    s.Inativa = CBool(r("inativa"))
                    s.DataInicial = CDate(r("data_inicial"))
                    s.DataFinal = CDate(r("data_final"))
                    lista.Add(s)
                Next
                Return lista
            End Function

            ''' <summary>Series of the configured receipt and receipt-reversal document types.</summary>
            Public Function GetListaSeriesRecibos() As List(Of SeriesDocs)
                ' Receipt series are picked through the access record's document types. Each type
                ' marked Recibo or Anular adds its CodTipoDoc as text, which is then matched
                ' against the series' tipo_doc text. With no access record or no types the set
                ' stays empty and the result is an empty list.
                Dim acesso = Me.Get(1)
                Dim tiposRecibo As New HashSet(Of String)
                If acesso IsNot Nothing AndAlso acesso.TipoDocs IsNot Nothing Then
                    For Each t In acesso.TipoDocs
                        If t.TipoIdent = TipoDoc.Recibo OrElse t.TipoIdent = TipoDoc.Anular Then tiposRecibo.Add(CStr(t.CodTipoDoc))
                    Next
                End If
                ' All series are read without a year filter, so inactive and expired receipt
                ' series are included.
                Return GetListaSeries().FindAll(Function(x) tiposRecibo.Contains(x.TipoDoc))
            End Function

            Public Function GetModulosFaturacao() As Dictionary(Of ModuloFaturacao, String)
                Dim dc As New Dictionary(Of ModuloFaturacao, String)
                ' Enum names become display text with underscores turned into spaces, so a member
                ' named A_B shows as "A B". When two names share one value, ContainsKey keeps the
                ' first name GetNames returns and stops Add from throwing on the duplicate key.
                For Each nome In [Enum].GetNames(GetType(ModuloFaturacao))
                    Dim v = DirectCast([Enum].Parse(GetType(ModuloFaturacao), nome), ModuloFaturacao)
                    If Not dc.ContainsKey(v) Then dc.Add(v, nome.Replace("_", " "))
                Next
                Return dc
            End Function

            Public Function GetTiposDocsFaturacao() As Dictionary(Of TipoDoc, String)
                Dim dc As New Dictionary(Of TipoDoc, String)
                ' Same mapping as GetModulosFaturacao, applied to TipoDoc.
                For Each nome In [Enum].GetNames(GetType(TipoDoc))
                    Dim v = DirectCast([Enum].Parse(GetType(TipoDoc), nome), TipoDoc)
                    If Not dc.ContainsKey(v) Then dc.Add(v, nome.Replace("_", " "))
                Next
                Return dc
            End Function
        End Class

        ''' <summary>The school's products.</summary>
        Public Class ArtigosServicos
            Private ReadOnly CnnStr As String

            Public Sub New(cnnStr As String)
                Me.CnnStr = cnnStr
            End Sub

            ''' <summary>Products. Cancelled ones only when asked for.</summary>
            Public Function [Get](Optional incluirAnulados As Boolean = False) As List(Of Artigos)
                If incluirAnulados Then Return Bd.Ler(Of Artigos)(CnnStr, "artigos", "")
                Return Bd.Ler(Of Artigos)(CnnStr, "artigos", "NOT anulado")
            End Function

            Public Function GetDcArtigos(Optional incluirAnulados As Boolean = False) As Dictionary(Of Integer, Artigos)
                ' ToDictionary throws an ArgumentException if two products share an Id.
                Return Me.Get(incluirAnulados).ToDictionary(Function(x) x.Id)
            End Function

            ''' <summary>Products by reference.</summary>
            Public Function GetDcArtigosReferencia(Optional incluirAnulados As Boolean = False) As Dictionary(Of String, Artigos)
                ' Unlike GetDcArtigos, duplicates do not throw: the first product read for a
                ' reference wins, and a Nothing reference is keyed as "". Keys compare
                ' case-sensitively here, while ExisteArtigoReferencia compares upper-cased, so
                ' "ab" and "AB" are separate keys.
                Dim dc As New Dictionary(Of String, Artigos)
                For Each a In Me.Get(incluirAnulados)
                    Dim k = If(a.Referencia, "")
                    If Not dc.ContainsKey(k) Then dc.Add(k, a)
                Next
                Return dc
            End Function

            ''' <summary>Whether another product (different Id) has the same reference.</summary>
            Public Function ExisteArtigoReferencia(id As Integer, referencia As String) As Boolean
                ' The match ignores case and trims the given reference, with Nothing counting as
                ' "". The product's own row is skipped through id, and cancelled products are
                ' ignored, so a cancelled product's reference can be reused.
                Return Bd.Existe(CnnStr, "SELECT 1 FROM artigos WHERE UPPER(referencia) = UPPER(@ref) AND id <> @id AND NOT anulado",
                                 "ref", If(referencia, "").Trim(), "id", id)
            End Function

            ''' <summary>A product used in payment plan lines cannot be deleted.</summary>
            Public Function PodeApagar(id As Integer) As Boolean
                ' Only plan lines are checked, through idproduto in linhasplano. Delete does not
                ' call this, so callers check it first.
                Return Not Bd.Existe(CnnStr, "SELECT 1 FROM linhasplano WHERE idproduto = @id", "id", id)
            End Function

            Public Sub Save(artigo As Artigos)
                ' The referencia and anulado values are passed along with the record, a Nothing
                ' reference as "". These are the columns the queries above filter and compare on.
                Bd.Gravar(CnnStr, "artigos", artigo, "referencia", If(artigo.Referencia, ""), "anulado", artigo.Anulado)
            End Sub

            Public Sub Delete(artigo As Artigos)
                If artigo Is Nothing Then Exit Sub
                ' Only the Id is used; a Nothing product is ignored.
                Bd.Apagar(CnnStr, "artigos", artigo.Id)
            End Sub

            Public Sub ClearTable()
                ' Removes every product row, cancelled ones included, with no check against plan
                ' lines.
                Bd.X(CnnStr, "DELETE FROM artigos")
            End Sub
        End Class

        ''' <summary>Local copy of the external invoicing program's products.</summary>
        Public Class ArtigosExternosServicos
            Private ReadOnly CnnStr As String

            Public Sub New(cnnStr As String)
                Me.CnnStr = cnnStr
            End Sub

            Public Sub ClearTable()
                ' Removes every row of artigosexternos; nothing else in this class writes to that
                ' table.
                Bd.X(CnnStr, "DELETE FROM artigosexternos")
            End Sub
        End Class

        ''' <summary>Payment plans and their lines.</summary>
        Public Class PlanosDePagamento
            Private ReadOnly CnnStr As String

            Public Sub New(cnnStr As String)
                Me.CnnStr = cnnStr
            End Sub

            ''' <summary>
            ''' Loads the lines of all given plans with one query over their ids, where = ANY of an
            ''' array matches any element. Every plan first gets a fresh empty list, so a plan with
            ''' no stored lines ends with an empty list, not Nothing. Lines come back in ascending
            ''' id order. An empty input returns at once without querying, and duplicate plan ids
            ''' would make ToDictionary throw.
            ''' </summary>
            Private Function Completa(lista As List(Of PlanoPagamento)) As List(Of PlanoPagamento)
                If lista.Count = 0 Then Return lista
                Dim ids = lista.Select(Function(p) p.Id).ToArray()
                Dim dt = Bd.Q(CnnStr, "SELECT id, idplano, dados FROM linhasplano WHERE idplano = ANY(@ids) ORDER BY id", "ids", ids)
                Dim dc = lista.ToDictionary(Function(p) p.Id)
                For Each p In lista
                    p.LinhasPlano = New List(Of LinhasPlano)
                Next
                For Each r As DataRow In dt.Rows
                    ' The line object is built from the row's dados text, and its ID is then taken
                    ' from the id column. The stored column, not the JSON copy, therefore decides
                    ' the line's ID.
                    Dim l = Bd.DeJson(Of LinhasPlano)(Bd.Texto(r, "dados"))
                    l.ID = CInt(r("id"))
                    dc(CInt(r("idplano"))).LinhasPlano.Add(l)
                Next
                Return lista
            End Function

            ''' <summary>A plan with its lines, or Nothing.</summary>
            Public Function [Get](id As Integer) As PlanoPagamento
                ' FirstOrDefault gives Nothing when no plan has the id.
                Return Completa(Bd.Ler(Of PlanoPagamento)(CnnStr, "planospagamento", "id = @id", "id", id)).FirstOrDefault()
            End Function

            Public Function GetAnoLetivo(anoLetivo As Integer) As List(Of PlanoPagamento)
                Return Completa(Bd.Ler(Of PlanoPagamento)(CnnStr, "planospagamento", "anoletivo = @ano", "ano", anoLetivo))
            End Function

            Public Function GetPorIds(ids As IEnumerable(Of Integer)) As List(Of PlanoPagamento)
                ' An empty sequence matches no plan, and Completa then returns the empty list at
                ' once.
                Return Completa(Bd.Ler(Of PlanoPagamento)(CnnStr, "planospagamento", "id = ANY(@ids)", "ids", ids.ToArray()))
            End Function

            ''' <summary>Plans with a line to invoice between the two dates.</summary>
            Public Function GetPeriodo(dataInicio As Date, dataFim As Date) As List(Of PlanoPagamento)
                ' BETWEEN includes both ends, and both bounds are cut to the date part, so a line
                ' dated dataFim counts. DISTINCT gives each plan once even when it has several
                ' lines in the period. The plans then come back with all their lines, not only
                ' those in the period.
                Dim ids = Bd.Q(CnnStr, "SELECT DISTINCT idplano FROM linhasplano WHERE datafaturacao BETWEEN @ini AND @fim",
                               "ini", dataInicio.Date, "fim", dataFim.Date).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToList()
                Return GetPorIds(ids)
            End Function

            Public Function GetDictIdPlanoDescricao(anoLetivo As Integer) As Dictionary(Of Integer, String)
                ' Only the plan records are read, without Completa, so no lines are loaded. Two
                ' plans with the same Id would make ToDictionary throw.
                Return Bd.Ler(Of PlanoPagamento)(CnnStr, "planospagamento", "anoletivo = @ano", "ano", anoLetivo).ToDictionary(Function(p) p.Id, Function(p) p.Nome)
            End Function

            ''' <summary>Students whose agendas for the year have lines of each plan.</summary>
            Public Function GetDcIdsAlunosAssociados(anoLetivo As Integer) As Dictionary(Of Integer, List(Of AlunoPlanoPagamento))
                ' Returns one row per plan and student, taken over all that student's agendas of
                ' the year; lines with idplano 0 or less are skipped. BOOL_AND is true only when
                ' every such line has an iddoc, and COALESCE counts NULL as empty. A student with
                ' three lines of a plan, two of them with an iddoc, gets PlanoNaAgendaSoComFatura
                ' False.
                Dim dt = Bd.Q(CnnStr, "SELECT l.idplano, a.idaluno, BOOL_AND(COALESCE(l.iddoc, '') <> '') AS sofatura " &
                              "FROM linhasagenda l INNER JOIN agendas a ON a.id = l.idagenda " &
                              "WHERE a.anoletivo = @ano AND l.idplano > 0 GROUP BY l.idplano, a.idaluno ORDER BY l.idplano, a.idaluno", "ano", anoLetivo)
                Dim dc As New Dictionary(Of Integer, List(Of AlunoPlanoPagamento))
                For Each r As DataRow In dt.Rows
                    Dim idPlano = CInt(r("idplano"))
                    ' Rows arrive sorted by plan and then student, so each plan's list fills in
                    ' student order.
                    If Not dc.ContainsKey(idPlano) Then dc.Add(idPlano, New List(Of AlunoPlanoPagamento))
                    Dim a As New AlunoPlanoPagamento
                    a.IdAluno = CInt(r("idaluno"))
                    a.PlanoNaAgendaSoComFatura = CBool(r("sofatura"))
                    dc(idPlano).Add(a)
                Next
                Return dc
            End Function

            ''' <summary>Whether another plan of the same year has the same name.</summary>
            Public Function ExisteNomePlano(id As Integer, nome As String, anoLetivo As Integer) As Boolean
                ' Matches the trimmed name, ignoring case, within one school year. The plan's own
                ' id is excluded, so re-saving it under the same name does not count as a clash.
                Return Bd.Existe(CnnStr, "SELECT 1 FROM planospagamento WHERE UPPER(nome) = UPPER(@nome) AND anoletivo = @ano AND id <> @id",
                                 "nome", If(nome, "").Trim(), "ano", anoLetivo, "id", id)
            End Function

            ''' <summary>Saves the plan and replaces its lines.</summary>
            Public Sub Save(plano As PlanoPagamento)
                Dim linhas = plano.LinhasPlano
                Dim ano As Integer = 0
                ' AnoLetivo is handled as text here. A non-numeric value leaves ano at 0, and that
                ' 0 is the anoletivo value passed with the record, which GetAnoLetivo and
                ' ExisteNomePlano filter on.
                Integer.TryParse(CStr(plano.AnoLetivo), ano)
                If plano.CriadoEm = Date.MinValue Then plano.CriadoEm = Date.Now
                Try
                    ' The lines are detached while the plan record is written, so they are stored
                    ' only in linhasplano through GravaLinhas. Finally puts them back even when
                    ' writing fails, so the caller's object keeps its lines.
                    plano.LinhasPlano = Nothing
                    Bd.Gravar(CnnStr, "planospagamento", plano, "anoletivo", ano, "nome", If(plano.Nome, ""))
                Finally
                    plano.LinhasPlano = linhas
                End Try
                ' Runs after the record is written and uses plano.Id as it stands at that point.
                GravaLinhas(plano)
            End Sub

            Private Sub GravaLinhas(plano As PlanoPagamento)
                ' All stored lines of the plan are deleted and every line is inserted again, so
                ' each save gives the lines new IDs, which RETURNING id writes back to the
                ' objects. With LinhasPlano Nothing, the plan ends up with no lines.
                DeleteLinhasPlano(plano.Id)
                If plano.LinhasPlano Is Nothing Then Exit Sub
                For Each l In plano.LinhasPlano
                    l.IdPlano = plano.Id
                    ' The JSON in dados is built after IdPlano is set but before the new ID is
                    ' known, so it holds the previous or zero ID. Completa corrects this from the
                    ' id column when reading.
                    l.ID = CInt(Bd.Escalar(CnnStr, "INSERT INTO linhasplano (idplano, idproduto, datafaturacao, dados) VALUES (@p, @prod, @data, @dados) RETURNING id",
                                           "p", plano.Id, "prod", l.IdProduto, "data", l.DataFaturacaoEsperada.Date, "dados", Bd.ParaJson(l)))
                Next
            End Sub

            Public Sub DeleteLinhasPlano(idPlano As Integer)
                Bd.X(CnnStr, "DELETE FROM linhasplano WHERE idplano = @id", "id", idPlano)
            End Sub

            ''' <summary>Deletes one stored line of a plan (a line not yet stored has ID 0 and deletes nothing).</summary>
            Public Sub DeleteLinhaPlano(idLinha As Integer)
                ' The plan object is not updated here. A later Save rewrites the lines from the
                ' object's list and stores this line again if it is still in that list.
                Bd.X(CnnStr, "DELETE FROM linhasplano WHERE id = @id", "id", idLinha)
            End Sub

            Public Sub Delete(plano As PlanoPagamento)
                If plano Is Nothing Then Exit Sub
                ' The lines go first, then the plan record.
                DeleteLinhasPlano(plano.Id)
                Bd.Apagar(CnnStr, "planospagamento", plano.Id)
            End Sub

            ''' <summary>Unsaved copy of the plan, with its lines and the dates moved to the new school year.</summary>
            Public Function CopiarPlano(plano As PlanoPagamento, novoAnoLetivo As Integer) As PlanoPagamento
                Dim novo = Bd.Copia(plano)
                Dim difAnos = 0
                Dim anoAntigo As Integer
                ' difAnos is the year shift: an old AnoLetivo N copied to N+1 gives 1, and every
                ' date moved below then shifts one year. A non-numeric or non-positive old year
                ' leaves difAnos at 0 and the dates unchanged.
                If Integer.TryParse(CStr(plano.AnoLetivo), anoAntigo) AndAlso anoAntigo > 0 Then difAnos = novoAnoLetivo - anoAntigo
                ' The plan Id and the line IDs are reset to 0, so saving the copy stores it as a
                ' new plan with new lines.
                novo.Id = 0
                novo.AnoLetivo = novoAnoLetivo.ToString()
                novo.CriadoEm = Date.Now
                If novo.LinhasPlano IsNot Nothing Then
                    For Each l In novo.LinhasPlano
                        l.IdPlano = 0
                        l.ID = 0
                        If difAnos <> 0 Then
                            ' AddYears keeps the day and month, except 29 February, which becomes
                            ' 28 February in a non-leap year.
                            l.DataFaturacaoEsperada = l.DataFaturacaoEsperada.AddYears(difAnos)
                            ' An AplicavelAte at or below the first year after Date.MinValue, or a
                            ' DataPrevNC in 1900 or earlier, is treated as not set and stays as it
                            ' is.
                            If l.AplicavelAte > Date.MinValue.AddYears(1) Then l.AplicavelAte = l.AplicavelAte.AddYears(difAnos)
                            If l.DataPrevNC.Year > 1900 Then l.DataPrevNC = l.DataPrevNC.AddYears(difAnos)
                        End If
                    Next
                End If
                Return novo
            End Function

            ''' <summary>
            ''' Updates the price and VAT of the plans' lines from the product. With aplicarNasAgendas, the agendas
            ''' that use those plans are rebuilt (lines not yet invoiced, from today on).
            ''' </summary>
            Public Sub AtualizarPrecosComBaseNoProduto(planos As List(Of PlanoPagamento), idUtilizador As String, utilizador As String, aplicarNasAgendas As Boolean)
                ' Cancelled products are included, so lines of a cancelled product still take its
                ' price. Lines whose product is missing keep their current values.
                Dim artigos = New ArtigosServicos(CnnStr).GetDcArtigos(True)
                For Each p In planos
                    ' Each plan is reloaded from the database, so only the Id of the given objects
                    ' is used and any unsaved changes on them are ignored.
                    Dim plano = Me.Get(p.Id)
                    If plano Is Nothing OrElse plano.LinhasPlano Is Nothing Then Continue For
                    For Each l In plano.LinhasPlano
                        If Not artigos.ContainsKey(l.IdProduto) Then Continue For
                        Dim a = artigos(l.IdProduto)
                        ' Valor is the discounted price to two decimals. Preco 100 with Desconto
                        ' 10 gives 90, and Preco 33.33 with Desconto 15 gives 28.3305, rounded to
                        ' 28.33. Math.Round without a mode rounds halves to even.
                        l.Valor = Math.Round(a.Preco * (1 - l.Desconto / 100), 2)
                        l.PrSD = a.Preco
                        l.Iva = a.Iva
                    Next
                    Save(plano)
                    If aplicarNasAgendas Then
                        ' The access record is read again for each plan whose agendas are rebuilt.
                        ' The rebuild receives the plan's Id, today's date and this method's name
                        ' as text.
                        Dim acesso = New AcessoAoServico(CnnStr).Get(1)
                        Dim ag As New DBASE.Services.Agendas.AgendaService()
                        ag.RegenerarAgendasComPlano(plano.Id, Date.Today, idUtilizador, "AtualizarPrecosComBaseNoProduto", utilizador, CnnStr, acesso)
                    End If
                Next
            End Sub

            ''' <summary>Plans without series get the default series of the document types.</summary>
            Public Sub AplicarSeriesPlanosSemSeries()
                AplicaSeries(False)
            End Sub

            ''' <summary>All plans switch to the default series of the document types.</summary>
            Public Sub RecalcularSeriesPlanos()
                AplicaSeries(True)
            End Sub

            Private Sub AplicaSeries(todos As Boolean)
                ' The series are read once, with no year filter, and handed to every plan's
                ' SetTiposSeriesDefault.
                Dim series = New AcessoAoServico(CnnStr).GetListaSeries()
                For Each p In Bd.Ler(Of PlanoPagamento)(CnnStr, "planospagamento", "")
                    If Not todos AndAlso p.LstTiposSeries IsNot Nothing AndAlso p.LstTiposSeries.Count > 0 Then Continue For
                    ' Reloaded through Get so that LinhasPlano is filled. Save rewrites the lines
                    ' from that list, so a plan saved without it would lose its lines.
                    Dim plano = Me.Get(p.Id)
                    plano.SetTiposSeriesDefault(CnnStr, series)
                    Save(plano)
                Next
            End Sub
        End Class

        ''' <summary>The students' financial guardians.</summary>
        Public Class ResponsaveisFinanceiros
            Private ReadOnly CnnStr As String

            Public Sub New(cnnStr As String)
                Me.CnnStr = cnnStr
            End Sub

            ''' <summary>All guardians.</summary>
            Public Function [Get]() As List(Of Responsavel)
                Return Bd.Ler(Of Responsavel)(CnnStr, "responsaveis", "")
            End Function

            ''' <summary>The guardian with the given Id (Nothing if there is none).</summary>
            Public Function [Get](id As Integer) As Responsavel
                Return Bd.LerUm(Of Responsavel)(CnnStr, "responsaveis", id)
            End Function

            Public Function GetDc() As Dictionary(Of Integer, Responsavel)
                ' ToDictionary throws if two guardians share an Id.
                Return Me.Get().ToDictionary(Function(r) r.Id)
            End Function

            Public Function GetResponsaveisAluno(idAluno As Integer) As List(Of Responsavel)
                Return Bd.Ler(Of Responsavel)(CnnStr, "responsaveis", "idaluno = @id", "id", idAluno)
            End Function

            Public Function GetResponsaveisAlunos(idsAlunos As List(Of Integer)) As List(Of Responsavel)
                ' An empty list matches no guardian and yields an empty list.
                Return Bd.Ler(Of Responsavel)(CnnStr, "responsaveis", "idaluno = ANY(@ids)", "ids", idsAlunos.ToArray())
            End Function

            ''' <summary>Whether the student already has another guardian with this NIF/entity.</summary>
            Public Function ExisteResponsavelAluno(id As Integer, nif As String, idAluno As Decimal) As Boolean
                ' Matches the trimmed NIF, ignoring case, among the student's other guardians.
                ' idAluno arrives as a Decimal, and CInt rounds it with halves going to even.
                Return Bd.Existe(CnnStr, "SELECT 1 FROM responsaveis WHERE idaluno = @aluno AND UPPER(nif) = UPPER(@nif) AND id <> @id",
                                 "aluno", CInt(idAluno), "nif", If(nif, "").Trim(), "id", id)
            End Function

            ''' <summary>A guardian used in agenda lines cannot be deleted.</summary>
            Public Function PodeApagar(id As Integer) As Boolean
                ' Only agenda lines are checked; Delete does not call this.
                Return Not Bd.Existe(CnnStr, "SELECT 1 FROM linhasagenda WHERE idresponsavel = @id", "id", id)
            End Function

            Public Sub Delete(resp As Responsavel)
                If resp Is Nothing Then Exit Sub
                Bd.Apagar(CnnStr, "responsaveis", resp.Id)
            End Sub

            Public Sub Save(resp As Responsavel, utilizador As String)
                ' The creation fields are set only for a new guardian (Id 0), while the
                ' modification fields are set on every save. idaluno and nif are passed with the
                ' record, a Nothing NIF as "".
                If resp.Id = 0 Then
                    resp.CreatedOn = Date.Now
                    resp.CreatetBy = utilizador
                End If
                resp.ModifiedOn = Date.Now
                resp.ModifiedBy = utilizador
                Bd.Gravar(CnnStr, "responsaveis", resp, "idaluno", CInt(resp.IdAluno), "nif", If(resp.Nif, ""))
            End Sub

            ''' <summary>
            ''' The percentages of the student's active guardians must add up to 100; diferenca = 100 - sum.
            ''' With no active guardians the student pays (lines without a guardian), which is valid.
            ''' </summary>
            Public Function TotalContribuicaoResponsaveisValido(idAluno As Integer, ByRef diferenca As Double) As Boolean
                ' Inactive guardians are left out of both the count and the sum. Active guardians
                ' at 60 and 30 give diferenca 10 and False, while 50 and 50 give 0 and True. The
                ' 0.001 tolerance absorbs floating-point error, since 33.33 + 33.33 + 33.34 need
                ' not come to exactly 100.
                Dim ativos = GetResponsaveisAluno(idAluno).Where(Function(r) Not r.Inativo).ToList()
                diferenca = 0
                If ativos.Count = 0 Then Return True
                Dim soma As Double = ativos.Sum(Function(r) CDbl(r.ContribuicaoPerc))
                diferenca = 100 - soma
                Return Math.Abs(diferenca) < 0.001
            End Function
        End Class

        ''' <summary>Payment agendas as the API sees them (own connection).</summary>
        Public Class AgendasDePagamentos
            Private ReadOnly CnnStr As String

            Public Sub New(cnnStr As String)
                Me.CnnStr = cnnStr
            End Sub
        End Class

        ''' <summary>Notes kept per document.</summary>
        Public Class APIDocumentoObservacoes
            Private ReadOnly CnnStr As String

            Public Sub New(cnnStr As String)
                Me.CnnStr = cnnStr
            End Sub

            ''' <summary>Ids of the documents that have notes.</summary>
            Public Function GetIdsDocComObservacoes() As HashSet(Of String)
                Dim hs As New HashSet(Of String)
                ' Rows with an empty or NULL observacao are left out, because NULL <> '' is not
                ' true in SQL. The set holds each document once.
                For Each r As DataRow In Bd.Q(CnnStr, "SELECT id_doc FROM ws_observacoes WHERE observacao <> ''").Rows
                    hs.Add(Bd.Texto(r, "id_doc"))
                Next
                Return hs
            End Function
        End Class

        ''' <summary>IfThenPay configuration (earlier version: a single record).</summary>
        Public Class IFTHENPAYConfig
            ''' <summary>
            ''' These four properties are what V2's IFTHENPAYConfig inherits and what
            ''' IFTHENPAYConfigAPI.Save copies and stores.
            ''' </summary>
            Public Property APIKEY As String
            Public Property Ativo As Boolean
            Public Property Enidade As String
            Public Property Subentidade As String
        End Class

    End Namespace

End Namespace
