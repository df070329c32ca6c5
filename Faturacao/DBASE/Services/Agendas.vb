' Data services of Faturacao.DBASE.Services.Agendas: students' payment agendas (one per student and
' school year) and their lines (products to invoice), applying and removing plans, on PostgreSQL.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Planos
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao.Mapas

Namespace DBASE.Services.Agendas

    ''' <summary>SEPA file as the collections service returns it (with the path where it was saved).</summary>
    Public Class FicheiroSEPA
        Inherits Global.Faturacao.DBASE.FicheiroSEPA
        Public Property PathFile As String = ""
    End Class

    ''' <summary>Agenda lines shown together (same document or same product).</summary>
    Public Class LinhaAgendaAgrupada
        ''' <summary>
        ''' Starts as an empty list, so a new instance can take lines straight away without a null
        ''' check.
        ''' </summary>
        Public Property Linhas As New List(Of LinhaAgenda)
        Public Property SaoNotasDeCredito As Boolean
    End Class

    ''' <summary>Record (as JSON in the log) of a product taken off a student's agenda.</summary>
    Public Class ProdutoAgendaRemoveLog
        Public Property IdAluno As Integer
        Public Property NumProcesso As String
        Public Property NomeAluno As String
        Public Property IdProduto As String
        Public Property Produto As String
        Public Property Valor As Double
        Public Property DataAgendamento As Date

        ''' <summary>
        ''' The empty constructor lets the record be created and then filled property by property,
        ''' alongside the full constructor below.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies each argument into the property of the same name. ApagaProdutosAgenda builds one
        ''' per deleted line and stores it as JSON in the removal log.
        ''' </summary>
        Public Sub New(idAluno As Integer, numProcesso As String, nomeAluno As String, idProduto As String, produto As String, valor As Double, dataAgendamento As Date)
            Me.IdAluno = idAluno
            Me.NumProcesso = numProcesso
            Me.NomeAluno = nomeAluno
            Me.IdProduto = idProduto
            Me.Produto = produto
            Me.Valor = valor
            Me.DataAgendamento = dataAgendamento
        End Sub
    End Class

    ''' <summary>Payment agendas and agenda lines.</summary>
    Public Class AgendaService
        ''' <summary>
        ''' Read once, when the service is built. Every query in this class runs against this
        ''' connection string.
        ''' </summary>
        Private ReadOnly CnnStr As String

        Public Sub New()
            CnnStr = BaseService.CnnStr()
        End Sub

#Region "Agendas"

        ''' <summary>
        ''' Returns Nothing for a Nothing agenda. Otherwise it passes the agenda to Bd.Gravar with
        ''' three column values and returns the same object it was given: the student id, the school
        ''' year as an integer, and the NIF, with Nothing written as an empty string.
        ''' </summary>
        Public Function SaveAgenda(agenda As Agenda, utilizador As String) As Agenda
            If agenda Is Nothing Then Return Nothing
            Bd.Gravar(CnnStr, "agendas", agenda, "idaluno", agenda.IdAluno, "anoletivo", CInt(agenda.AnoLetivo), "nif", If(agenda.NIF, ""))
            Return agenda
        End Function

        ''' <summary>GetAgenda(id) returns the agenda with that id; GetAgenda(idAluno, anoLetivo) the student's agenda for that year.</summary>
        Public Function GetAgenda(id As Integer) As Agenda
            ' Looks the agenda up by its own id in the agendas table.
            Return Bd.LerUm(Of Agenda)(CnnStr, "agendas", id)
        End Function

        Public Function GetAgenda(idAluno As Integer, anoLetivo As Object) As Agenda
            ' The year arrives as Object, so Val reads it whether it is a number or text.
            ' Val("2023") and a Decimal 2023 both give 2023, while text with no leading digits
            ' gives 0 and so matches no agenda.
            Dim ano As Integer = CInt(Val(anoLetivo))
            ' When no row matches, FirstOrDefault gives Nothing, which AplicarPlano takes as the
            ' cue to create the agenda.
            Return Bd.Ler(Of Agenda)(CnnStr, "agendas", "idaluno = @aluno AND anoletivo = @ano", "aluno", idAluno, "ano", ano).FirstOrDefault()
        End Function

        Public Function GetAgendaAnoLetivoNifAluno(anoLetivo As Integer, nif As String) As Agenda
            ' A Nothing NIF is searched as an empty string, the same value SaveAgenda writes for a
            ' Nothing NIF, so the two stay comparable.
            Return Bd.Ler(Of Agenda)(CnnStr, "agendas", "anoletivo = @ano AND nif = @nif", "ano", anoLetivo, "nif", If(nif, "")).FirstOrDefault()
        End Function

        ''' <summary>Agenda the document belongs to (lines invoiced with it, or document stored in the agenda), or Nothing.</summary>
        Public Function GetAgendaIdDoc(idDoc As String) As Agenda
            ' The document-to-agenda lookup is done by DocumentosGeralService. An id of 0 means
            ' the document belongs to no agenda.
            Dim id = New Documentos.DocumentosGeralService().GetIdAgendaDoDocumento(idDoc)
            If id = 0 Then Return Nothing
            Return GetAgenda(id)
        End Function

        Public ReadOnly Property GetAgendas As List(Of Agenda)
            Get
                ' The read runs again each time the property is used, with an empty filter, so
                ' every access goes back to the database.
                Return Bd.Ler(Of Agenda)(CnnStr, "agendas", "")
            End Get
        End Property

        Public Function GetAgendasAluno(idAluno As Integer) As List(Of Agenda)
            Return Bd.Ler(Of Agenda)(CnnStr, "agendas", "idaluno = @aluno", "aluno", idAluno)
        End Function

        Public Function GetAgendasAnoLetivo(anoLetivo As Integer) As List(Of Agenda)
            Return Bd.Ler(Of Agenda)(CnnStr, "agendas", "anoletivo = @ano", "ano", anoLetivo)
        End Function

        ''' <summary>The year's agendas that have a discount table.</summary>
        Public Function GetAgendasComConfiguracaoDescontos(anoLetivo As Integer) As List(Of Agenda)
            ' The whole year is loaded and then filtered in memory. An IdDesconto of 0 or less
            ' means the agenda has no discount table.
            Return GetAgendasAnoLetivo(anoLetivo).FindAll(Function(a) a.IdDesconto > 0)
        End Function

        ''' <summary>Agendas with (not removed) lines of the plan.</summary>
        Public Function GetAgendasComPlano(idPlano As Integer) As List(Of Agenda)
            ' The subquery counts an agenda only while at least one of its lines of the plan is
            ' not marked planoremovido. Agendas where every line of the plan was kept only as
            ' invoiced history are left out.
            Return Bd.Ler(Of Agenda)(CnnStr, "agendas", "id IN (SELECT idagenda FROM linhasagenda WHERE idplano = @p AND NOT planoremovido)", "p", idPlano)
        End Function

        Public Function ExistemAgendasComPlano(idPlano As Integer) As Boolean
            ' Uses the same condition as GetAgendasComPlano, but returns only whether any such
            ' line exists, without loading agendas.
            Return Bd.Existe(CnnStr, "SELECT 1 FROM linhasagenda WHERE idplano = @p AND NOT planoremovido", "p", idPlano)
        End Function

        Public Function GetAgendasLstIds(ids As List(Of Integer)) As List(Of Agenda)
            ' The list is sent as an array for PostgreSQL's = ANY. An empty list matches no
            ' agenda.
            Return Bd.Ler(Of Agenda)(CnnStr, "agendas", "id = ANY(@ids)", "ids", ids.ToArray())
        End Function

        ''' <summary>Agenda id → school year.</summary>
        Public Function GetDcIdAgendaAno() As Dictionary(Of Integer, Integer)
            Dim dc As New Dictionary(Of Integer, Integer)
            ' Each row maps an agenda id to its school year, read from just those two columns.
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT id, anoletivo FROM agendas").Rows
                dc(CInt(r("id"))) = CInt(r("anoletivo"))
            Next
            Return dc
        End Function

        Public Function GetIdsAlunosComAgenda() As List(Of Integer)
            ' DISTINCT lists each student once, however many years of agendas he has, and the
            ' result is in ascending id order.
            Return Bd.Q(CnnStr, "SELECT DISTINCT idaluno FROM agendas ORDER BY idaluno").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToList()
        End Function

        ''' <summary>Plans with lines in the given agendas.</summary>
        Public Function GetIdsPlanoEmAgendas(idsAgendas As IEnumerable(Of Integer)) As List(Of Integer)
            ' Lines with idplano 0 or less belong to no plan and are skipped, as are lines whose
            ' plan was removed.
            Return Bd.Q(CnnStr, "SELECT DISTINCT idplano FROM linhasagenda WHERE idagenda = ANY(@ids) AND idplano > 0 AND NOT planoremovido",
                        "ids", idsAgendas.ToArray()).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToList()
        End Function

        ''' <summary>For each agenda, the NIFs of its lines' guardians (or the student's, with no guardian lines).</summary>
        Public Function GetDcIdAgendaNifsResponsaveis(agendas As List(Of Agenda), dcResponsaveis As Dictionary(Of Integer, Responsavel)) As Dictionary(Of Integer, List(Of String))
            Dim dc As New Dictionary(Of Integer, List(Of String))
            ' All lines of all the given agendas are read in one query and grouped by agenda,
            ' rather than one query per agenda.
            Dim linhas = GetDicIdAgendaLinhasAgenda(agendas.Select(Function(a) a.ID).ToList())
            For Each a In agendas
                Dim nifs As New List(Of String)
                If linhas.ContainsKey(a.ID) Then
                    For Each l In linhas(a.ID)
                        ' A guardian named on a line counts whether active or not, as long as it
                        ' is in dcResponsaveis. Empty NIFs are skipped, and a NIF already
                        ' collected is not added twice.
                        If l.IdResponsavel > 0 AndAlso dcResponsaveis.ContainsKey(l.IdResponsavel) Then
                            Dim nif = dcResponsaveis(l.IdResponsavel).Nif
                            If Not String.IsNullOrEmpty(nif) AndAlso Not nifs.Contains(nif) Then nifs.Add(nif)
                        End If
                    Next
                End If
                ' The fallback runs only when the lines gave no NIF. It then takes the NIFs of the
                ' student's active guardians. For example, an agenda whose lines have no guardian,
                ' for a student with one active and one inactive guardian, gets only the active
                ' guardian's NIF.
                If nifs.Count = 0 Then
                    For Each r In dcResponsaveis.Values.Where(Function(x) CInt(x.IdAluno) = a.IdAluno AndAlso Not x.Inativo)
                        If Not String.IsNullOrEmpty(r.Nif) AndAlso Not nifs.Contains(r.Nif) Then nifs.Add(r.Nif)
                    Next
                End If
                ' Every agenda in the input gets an entry, which may be an empty list.
                dc(a.ID) = nifs
            Next
            Return dc
        End Function

        ''' <summary>Updates the agenda's NIF when the student's has changed.</summary>
        Public Sub TrataNIFAluno(agenda As Agenda, nif As String, utilizador As String)
            ' Nothing changes when the agenda is Nothing, when the new NIF is empty or when it is
            ' already stored, so an empty NIF never wipes the stored one.
            If agenda Is Nothing OrElse String.IsNullOrEmpty(nif) OrElse agenda.NIF = nif Then Exit Sub
            agenda.NIF = nif
            SaveAgenda(agenda, utilizador)
        End Sub

        ''' <summary>Document id → student of the agenda where it was invoiced.</summary>
        Public Function IDDocumentoIDAluno(idsDocs As IEnumerable(Of String)) As Dictionary(Of String, Integer)
            Dim dc As New Dictionary(Of String, Integer)
            ' Nothing ids are dropped before the query, so they never become keys of the result.
            Dim ids = idsDocs.Where(Function(s) s IsNot Nothing).ToArray()
            ' The first source is the agenda lines invoiced with the document. If a document's
            ' lines sit in agendas of two students, the row read last is the one kept.
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT DISTINCT l.iddoc, a.idaluno FROM linhasagenda l INNER JOIN agendas a ON a.id = l.idagenda WHERE l.iddoc = ANY(@ids)", "ids", ids).Rows
                dc(Bd.Texto(r, "iddoc")) = CInt(r("idaluno"))
            Next
            ' The second source is the document's own agenda link in documentosvenda. It fills
            ' only ids the lines did not resolve, so the agenda lines take precedence.
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT d.iddoc, a.idaluno FROM documentosvenda d INNER JOIN agendas a ON a.id = d.idagenda WHERE d.iddoc = ANY(@ids)", "ids", ids).Rows
                If Not dc.ContainsKey(Bd.Texto(r, "iddoc")) Then dc(Bd.Texto(r, "iddoc")) = CInt(r("idaluno"))
            Next
            Return dc
        End Function

#End Region

#Region "Linhas de agenda"

        ''' <summary>
        ''' Every line query in this class goes through here, so the AgendaID normalisation and the
        ''' ordering below hold for all of them.
        ''' </summary>
        Private Function LerLinhas(filtro As String, ParamArray pares() As Object) As List(Of LinhaAgenda)
            Dim lista = Bd.Ler(Of LinhaAgenda)(CnnStr, "linhasagenda", filtro, pares)
            ' The agenda id comes back as a number (the property is Object); IdLinha, the line's identity that
            ' the credit-note screens match on, is its own id.
            For Each l In lista
                l.AgendaID = CInt(Val(l.AgendaID))
                l.IdLinha = l.ID
            Next
            ' Lines are ordered by expected invoicing date, then by id. For example, two lines on
            ' the same date with ids 12 and 9 come out with 9 first.
            Return lista.OrderBy(Function(l) l.DataFaturacaoEsperada).ThenBy(Function(l) l.ID).ToList()
        End Function

        Public Function GetLinhasAgendas(idAgenda As Integer) As List(Of LinhaAgenda)
            Return LerLinhas("idagenda = @id", "id", idAgenda)
        End Function

        Public Function GetLinhasAgendas(idsAgendas As List(Of Integer)) As List(Of LinhaAgenda)
            Return LerLinhas("idagenda = ANY(@ids)", "ids", idsAgendas.ToArray())
        End Function

        Public Function GetDicIdAgendaLinhasAgenda(idsAgendas As List(Of Integer)) As Dictionary(Of Integer, List(Of LinhaAgenda))
            ' Agendas with no lines get no key, so callers must check with ContainsKey, as
            ' GetDcIdAgendaNifsResponsaveis does.
            Return Agrupa(GetLinhasAgendas(idsAgendas))
        End Function

        Public Function GetDicIdAgendaLinhasAgendaPeriodo(dataInicio As Date, dataFim As Date) As Dictionary(Of Integer, List(Of LinhaAgenda))
            ' BETWEEN includes both ends. Time is dropped from the bounds, matching the date-only
            ' value SaveLinhaAgenda writes to datafaturacao, so a line dated on dataFim is
            ' included.
            Return Agrupa(LerLinhas("datafaturacao BETWEEN @ini AND @fim", "ini", dataInicio.Date, "fim", dataFim.Date))
        End Function

        ''' <summary>
        ''' Within each agenda's list, the lines keep the date-then-id order of LerLinhas.
        ''' </summary>
        Private Function Agrupa(linhas As List(Of LinhaAgenda)) As Dictionary(Of Integer, List(Of LinhaAgenda))
            Dim dc As New Dictionary(Of Integer, List(Of LinhaAgenda))
            For Each l In linhas
                Dim id = CInt(l.AgendaID)
                If Not dc.ContainsKey(id) Then dc.Add(id, New List(Of LinhaAgenda))
                dc(id).Add(l)
            Next
            Return dc
        End Function

        ''' <summary>
        ''' Per student, the lines not yet invoiced whose invoicing date is in the period (leaving out the lines whose id
        ''' is in idsLinhasFiltrar).
        ''' </summary>
        Public Function GetDicIdAlunoLinhasAgendasParaFaturar(idsAlunos As List(Of Integer), dataInicio As Date, dataFim As Date, idsLinhasFiltrar As HashSet(Of Integer)) As Dictionary(Of Integer, List(Of LinhaAgenda))
            ' A student's agendas of every school year are read, so a student with agendas in two
            ' years has the due lines of both merged into one list.
            Dim agendas = Bd.Ler(Of Agenda)(CnnStr, "agendas", "idaluno = ANY(@ids)", "ids", idsAlunos.ToArray())
            Dim dcAluno = agendas.ToDictionary(Function(a) a.ID, Function(a) a.IdAluno)
            Dim dc As New Dictionary(Of Integer, List(Of LinhaAgenda))
            ' With no agendas there is nothing to look up, and the line query is not run.
            If agendas.Count = 0 Then Return dc
            ' COALESCE treats a NULL and an empty iddoc alike as not invoiced. Only the invoice
            ' link is checked, so a line with a credit note but no invoice still qualifies.
            For Each l In LerLinhas("idagenda = ANY(@ids) AND COALESCE(iddoc, '') = '' AND datafaturacao BETWEEN @ini AND @fim",
                                    "ids", dcAluno.Keys.ToArray(), "ini", dataInicio.Date, "fim", dataFim.Date)
                ' A Nothing set means nothing is filtered out.
                If idsLinhasFiltrar IsNot Nothing AndAlso idsLinhasFiltrar.Contains(l.ID) Then Continue For
                ' This lookup always succeeds, because the query was limited to the keys of
                ' dcAluno. Students with no due lines get no key in the result.
                Dim idAluno = dcAluno(CInt(l.AgendaID))
                If Not dc.ContainsKey(idAluno) Then dc.Add(idAluno, New List(Of LinhaAgenda))
                dc(idAluno).Add(l)
            Next
            Return dc
        End Function

        Public Sub SaveLinhaAgenda(linha As LinhaAgenda, utilizador As String)
            If linha Is Nothing Then Exit Sub
            ' The creator is filled in only for a new line (ID 0) that has none, so saving an
            ' existing line never changes who created it.
            If linha.ID = 0 AndAlso linha.CreatedBy Is Nothing Then linha.CreatedBy = utilizador
            If String.IsNullOrEmpty(linha.LinhaGuid) Then linha.LinhaGuid = ""
            ' A line with a credit note holds the amount that credit note gives it.
            If Not String.IsNullOrEmpty(linha.IdDocNC) AndAlso linha.ID > 0 Then
                Dim v = Bd.Escalar(CnnStr, "SELECT SUM(total_linha) FROM ws_linhas_documento WHERE id_doc = @nc AND ref_linha_agenda = @id", "nc", linha.IdDocNC, "id", linha.ID)
                If v IsNot Nothing Then linha.ValorNC = CDbl(v)
            End If
            ' The extra pairs are column values written with the line. AgendaID goes through Val,
            ' Nothing strings are stored as empty, and datafaturacao takes only the date of
            ' DataFaturacaoEsperada, which the date filters elsewhere depend on.
            Bd.Gravar(CnnStr, "linhasagenda", linha,
                      "idagenda", CInt(Val(linha.AgendaID)), "idplano", linha.IdPlano, "idproduto", If(CStr(linha.IdProduto), ""),
                      "idresponsavel", linha.IdResponsavel, "iddoc", If(linha.IDdoc, ""), "iddocnc", If(linha.IdDocNC, ""), "iddocnd", If(linha.IdDocND, ""),
                      "linhaguid", If(linha.LinhaGuid, ""), "datafaturacao", linha.DataFaturacaoEsperada.Date, "planoremovido", linha.PlanoRemovido)
        End Sub

        ''' <summary>An invoiced line (or one with a credit note) cannot be deleted or edited.</summary>
        Public Function PodeApagarEditarLinhaAgenda(linha As LinhaAgenda) As Boolean
            ' A Nothing line counts as not editable. Only the invoice and credit-note links are
            ' checked, not IdDocND.
            If linha Is Nothing Then Return False
            Return String.IsNullOrEmpty(linha.IDdoc) AndAlso String.IsNullOrEmpty(linha.IdDocNC)
        End Function

        Public Sub DeleteLinhaAgenda(agenda As Agenda, linha As LinhaAgenda)
            ' Only a line that passes PodeApagarEditarLinhaAgenda is deleted, and the row is found
            ' by the line's id alone.
            If linha Is Nothing OrElse Not PodeApagarEditarLinhaAgenda(linha) Then Exit Sub
            Bd.Apagar(CnnStr, "linhasagenda", linha.ID)
        End Sub

        ''' <summary>Whether the agenda has another line (different id) with the same plan, product and invoicing date.</summary>
        Public Function ExisteLinhaAgenda(idAgenda As Object, idPlano As Integer, idProduto As Integer, dataFaturacao As Date, idLinha As Integer) As Boolean
            ' The id <> @id condition lets the line being edited be left out of the check; pass 0
            ' to test against every line. The product is compared as text, the way SaveLinhaAgenda
            ' stores it, and the date without its time.
            Return Bd.Existe(CnnStr, "SELECT 1 FROM linhasagenda WHERE idagenda = @a AND idplano = @p AND idproduto = @prod AND datafaturacao = @d AND id <> @id",
                             "a", CInt(Val(idAgenda)), "p", idPlano, "prod", idProduto.ToString(), "d", dataFaturacao.Date, "id", idLinha)
        End Function

        ''' <summary>As above, for the same guardian only.</summary>
        Public Function ExisteLinhaAgenda(idAgenda As Object, idPlano As Integer, idProduto As Integer, dataFaturacao As Date, idResponsavel As Integer, idLinha As Integer) As Boolean
            ' Same test with the guardian added, so one product on one date may appear once for
            ' each guardian.
            Return Bd.Existe(CnnStr, "SELECT 1 FROM linhasagenda WHERE idagenda = @a AND idplano = @p AND idproduto = @prod AND datafaturacao = @d AND idresponsavel = @r AND id <> @id",
                             "a", CInt(Val(idAgenda)), "p", idPlano, "prod", idProduto.ToString(), "d", dataFaturacao.Date, "r", idResponsavel, "id", idLinha)
        End Function

        ''' <summary>Takes the product off the year's agendas: deletes the lines of that product not yet invoiced.</summary>
        Public Sub ApagaProdutosAgenda(anoLetivo As Integer, idProduto As String, referencia As Object, nomeProduto As Object, descricao As String)
            ' Only lines with neither an invoice nor a credit note are taken, from agendas of the
            ' given year. A Nothing product id is searched as an empty string.
            Dim linhas = LerLinhas("idproduto = @prod AND COALESCE(iddoc, '') = '' AND COALESCE(iddocnc, '') = '' AND idagenda IN (SELECT id FROM agendas WHERE anoletivo = @ano)",
                                   "prod", If(idProduto, ""), "ano", anoLetivo)
            For Each l In linhas
                ' An empty description takes every line of the product. Otherwise only lines whose
                ' Descricao equals it exactly are removed.
                If Not String.IsNullOrEmpty(descricao) AndAlso l.Descricao <> descricao Then Continue For
                ' The agenda is read for each line to fill the log. A missing agenda logs student
                ' 0 and an empty process number.
                Dim ag = GetAgenda(CInt(Val(l.AgendaID)))
                Dim idAluno = If(ag Is Nothing, 0, ag.IdAluno)
                Dim numProc = If(ag Is Nothing, "", ag.NumProcesso)
                ' The log row, with the line's amount and a JSON record, is written before the
                ' line is deleted, so each removed line leaves a trace of what it was.
                Bd.X(CnnStr, "INSERT INTO produtosagendaremovidos (idagenda, idproduto, referencia, descricao, valor, dados) VALUES (@a, @p, @r, @d, @v, @dados)",
                     "a", CInt(Val(l.AgendaID)), "p", If(idProduto, ""), "r", CStr(If(referencia, "")), "d", If(l.Descricao, ""), "v", l.Valor,
                     "dados", Bd.ParaJson(New ProdutoAgendaRemoveLog(idAluno, numProc, "", idProduto, l.Descricao, l.Valor, l.DataFaturacaoEsperada)))
                Bd.Apagar(CnnStr, "linhasagenda", l.ID)
            Next
        End Sub

        ''' <summary>Links the lines still without a document to the issued document.</summary>
        Public Sub AtualizaDadosDocumentoLinhasAgendaSemDocumento(linhas As List(Of LinhaAgenda), descricaoDocumento As String, idDoc As String, utilizador As String)
            For Each l In linhas
                ' The line is read again from the database, so the check uses the stored invoice
                ' link rather than the in-memory one. A line already linked to a document, or one
                ' that no longer exists, is left alone.
                Dim atual = Bd.LerUm(Of LinhaAgenda)(CnnStr, "linhasagenda", l.ID)
                If atual Is Nothing OrElse Not String.IsNullOrEmpty(atual.IDdoc) Then Continue For
                ' The new values are set on the caller's object, and that object is what gets
                ' saved, so any other changes the caller made to it are saved too.
                l.IDdoc = idDoc
                l.DescricaoDocumento = descricaoDocumento
                SaveLinhaAgenda(l, utilizador)
            Next
        End Sub

        ''' <summary>Links the lines without a credit note to the issued credit note.</summary>
        Public Sub AtualizaDadosNotaCreditoLinhasAgendaSemDocumento(linhas As List(Of LinhaAgenda), descricaoNC As String, idDocNC As String, utilizador As String)
            For Each l In linhas
                ' Same guard as above, on the stored credit-note link.
                Dim atual = Bd.LerUm(Of LinhaAgenda)(CnnStr, "linhasagenda", l.ID)
                If atual Is Nothing OrElse Not String.IsNullOrEmpty(atual.IdDocNC) Then Continue For
                l.IdDocNC = idDocNC
                l.DescrNC = descricaoNC
                ' With IdDocNC now set and the line already saved, SaveLinhaAgenda recomputes
                ' ValorNC from the credit note's lines.
                SaveLinhaAgenda(l, utilizador)
            Next
        End Sub

        ''' <summary>Saves on the lines still without a document the GUID of the document being prepared that each line already has (LinhaGuid).</summary>
        Public Sub AtualizaLinhaGUIDLinhasAgendaSemDocumento(linhas As List(Of LinhaAgenda), utilizador As String)
            For Each l In linhas
                ' Lines never saved have no row to update.
                If l.ID = 0 Then Continue For
                ' The SQL itself refuses lines that are already invoiced, so their stored GUID
                ' stays even when the in-memory line says otherwise.
                Bd.X(CnnStr, "UPDATE linhasagenda SET linhaguid = @g WHERE id = @id AND COALESCE(iddoc, '') = ''", "g", If(l.LinhaGuid, ""), "id", l.ID)
                ' Copies the linhaguid column into the JSON in dados, so the two hold the same
                ' GUID.
                AtualizaJson(l.ID)
            Next
        End Sub

        ''' <summary>Clears the GUID of the lines still without a document (the document was never issued).</summary>
        Public Sub RetiraLinhaGUIDLinhasAgendaSemDocumento(linhas As List(Of LinhaAgenda), utilizador As String)
            For Each l In linhas
                If l.ID = 0 Then Continue For
                ' As above, only non-invoiced rows are cleared in the database.
                Bd.X(CnnStr, "UPDATE linhasagenda SET linhaguid = '' WHERE id = @id AND COALESCE(iddoc, '') = ''", "id", l.ID)
                ' The in-memory GUID is cleared on the same condition, so the caller's object
                ' matches what the update did as far as the object's own IDdoc shows.
                If String.IsNullOrEmpty(l.IDdoc) Then l.LinhaGuid = ""
                AtualizaJson(l.ID)
            Next
        End Sub

        ''' <summary>
        ''' Keeps the GUID inside the dados JSON in step with the linhaguid column. It reads both,
        ''' sets the column's value on the deserialised line and writes the JSON back. When the row
        ''' is missing, nothing is done.
        ''' </summary>
        Private Sub AtualizaJson(id As Integer)
            Dim dt = Bd.Q(CnnStr, "SELECT linhaguid, dados FROM linhasagenda WHERE id = @id", "id", id)
            If dt.Rows.Count = 0 Then Exit Sub
            Dim l = Bd.DeJson(Of LinhaAgenda)(Bd.Texto(dt.Rows(0), "dados"))
            l.LinhaGuid = Bd.Texto(dt.Rows(0), "linhaguid")
            Bd.X(CnnStr, "UPDATE linhasagenda SET dados = @d WHERE id = @id", "d", Bd.ParaJson(l), "id", id)
        End Sub

        ''' <summary>Creates the agenda lines of an outside document linked to the agenda (from the document's lines).</summary>
        Public Function CriaLinhasDocumento(doc As DocumentosHistorico, utilizador As String, dcLinhasDoc As Dictionary(Of String, List(Of LinhaPendentes)), agenda As Agenda, acesso As AcessoServico) As List(Of LinhaAgenda)
            ' Builds the lines in memory only; nothing is saved here. It returns an empty list
            ' when the dictionary is Nothing or has no lines for the document.
            Dim lista As New List(Of LinhaAgenda)
            Dim idDoc As String = doc.Iddoc
            If dcLinhasDoc Is Nothing OrElse Not dcLinhasDoc.ContainsKey(idDoc) Then Return lista
            Dim artigos As New Dictionary(Of String, Artigos)
            ' The catalogue is keyed by upper-case reference, so the lookup below ignores case.
            ' When two articles share a reference, the last one read wins.
            For Each a In New API.V1.ArtigosServicos(CnnStr).Get(True)
                artigos(If(a.Referencia, "").ToUpper()) = a
            Next
            Dim dataDoc As Date = doc.DataDoc
            For Each lp In dcLinhasDoc(idDoc)
                Dim l As New LinhaAgenda
                l.AgendaID = agenda.ID
                l.IDdoc = idDoc
                l.DescricaoDocumento = doc.GetNomeDoc()
                l.Descricao = lp.Descricao
                l.Referencia = If(lp.Referencia, "")
                Dim a As Artigos = Nothing
                ' A document line whose reference matches no article keeps IdProduto and NomeProd
                ' unset.
                If artigos.TryGetValue(CStr(l.Referencia).ToUpper(), a) Then
                    l.IdProduto = a.Id.ToString()
                    l.NomeProd = a.Descricao
                End If
                ' With quantity 1 and PrSD equal to the value, the line carries the document's
                ' amount as it is, with no discount and a unit price equal to the total.
                l.Quantidade = 1
                ' CInt rounds the VAT rate to a whole number. For example, 23.0 gives 23.
                l.Iva = CInt(lp.TaxaIva)
                ' The document line's ValorTotal is used when it is not zero; otherwise TotalLinha
                ' is used.
                l.Valor = If(lp.ValorTotal <> 0, lp.ValorTotal, lp.TotalLinha)
                l.PrecoUnitario = l.Valor
                l.PrSD = l.Valor
                ' Both dates take the document date, so the line falls in any period filter on the
                ' day the document was issued.
                l.DataFaturacaoEsperada = dataDoc
                l.DataAplicavel = dataDoc
                l.CreatedBy = utilizador
                lista.Add(l)
            Next
            Return lista
        End Function

#End Region

#Region "Planos"

        ''' <summary>Whether the plan is in the agenda (lines not removed).</summary>
        Public Function PlanoNaAgenda(agenda As Agenda, idPlano As Integer, linhas As List(Of LinhaAgenda)) As Boolean
            ' A Nothing list means the plan is not in the agenda. Lines kept only as history of a
            ' removed plan do not count.
            If linhas Is Nothing Then Return False
            Return linhas.Exists(Function(l) l.IdPlano = idPlano AndAlso Not l.PlanoRemovido)
        End Function

        ''' <summary>Whether the plan is in the agenda only through invoiced lines (the rest were removed).</summary>
        Public Function PlanoNaAgendaSoComFatura(agenda As Agenda, idPlano As Integer, linhas As List(Of LinhaAgenda)) As Boolean
            If linhas Is Nothing Then Return False
            ' All lines of the plan count here, removed or not. The result is True only when there
            ' is at least one and every one has an invoice. For example, three lines with two
            ' invoiced give False.
            Dim doPlano = linhas.FindAll(Function(l) l.IdPlano = idPlano)
            Return doPlano.Count > 0 AndAlso doPlano.TrueForAll(Function(l) Not String.IsNullOrEmpty(l.IDdoc))
        End Function

        ''' <summary>Warnings before applying the plan: products whose applicability date has passed, plan without lines.</summary>
        Public Function PreValidarAplicarPlano(plano As PlanoPagamento, agenda As Agenda, data As Date, linhas As List(Of LinhaAgenda)) As List(Of String)
            Dim msgs As New List(Of String)
            ' Only messages are built here; nothing stops the plan from being applied. An empty
            ' list means no warnings.
            If plano Is Nothing Then Return msgs
            If plano.LinhasPlano Is Nothing OrElse plano.LinhasPlano.Count = 0 Then
                msgs.Add("O plano " & plano.Nome & " não tem produtos.")
                Return msgs
            End If
            For Each lp In plano.LinhasPlano
                Dim ate As Date = lp.AplicavelAte
                ' Date.MinValue means the product has no end date. The comparison is strict and on
                ' dates only, so a product valid until the day of data is still applied, the same
                ' rule AplicarPlano uses.
                If ate <> Date.MinValue AndAlso ate.Date < data.Date Then
                    msgs.Add("Plano " & plano.Nome & ": o produto " & lp.Descricao & " de " & lp.DataFaturacaoEsperada.ToString("dd-MM-yyyy") &
                             " só era aplicável até " & ate.ToString("dd-MM-yyyy") & " e não será aplicado.")
                End If
            Next
            Return msgs
        End Function

        ''' <summary>Warnings before removing the plan: the invoiced lines stay in the agenda.</summary>
        Public Function PreValidarRemovarPlano(plano As PlanoPagamento, agenda As Agenda, linhas As List(Of LinhaAgenda)) As List(Of String)
            Dim msgs As New List(Of String)
            If plano Is Nothing OrElse linhas Is Nothing Then Return msgs
            ' One message for each invoiced line of the plan that is not yet marked removed. These
            ' are the lines DeletePlanoAgendaManterFaturas keeps and marks.
            For Each l In linhas.FindAll(Function(x) x.IdPlano = plano.Id AndAlso Not x.PlanoRemovido AndAlso Not String.IsNullOrEmpty(x.IDdoc))
                msgs.Add("Plano " & plano.Nome & ": a linha " & l.Descricao & " de " & l.DataFaturacaoEsperada.ToString("dd-MM-yyyy") &
                         " já está faturada (" & l.DescricaoDocumento & ") e fica na agenda.")
            Next
            Return msgs
        End Function

        ''' <summary>Takes the plan off the agenda: deletes the lines not yet invoiced and marks the invoiced ones as of a removed plan.</summary>
        Public Sub DeletePlanoAgendaManterFaturas(agenda As Agenda, idPlano As Integer, linhas As List(Of LinhaAgenda), utilizador As String)
            If agenda Is Nothing Then Exit Sub
            ' Works on the lines read again from the database for this agenda, taking every line
            ' of the plan.
            For Each l In GetLinhasAgendas(agenda.ID).FindAll(Function(x) x.IdPlano = idPlano)
                ' Lines without an invoice or credit note are deleted. The rest are marked
                ' planoremovido once, and lines already marked are not saved again. Marked lines
                ' no longer count in GetAgendasComPlano, ExistemAgendasComPlano or
                ' GetIdsPlanoEmAgendas.
                If PodeApagarEditarLinhaAgenda(l) Then
                    Bd.Apagar(CnnStr, "linhasagenda", l.ID)
                ElseIf Not l.PlanoRemovido Then
                    l.PlanoRemovido = True
                    SaveLinhaAgenda(l, utilizador)
                End If
            Next
        End Sub

        ''' <summary>Discount percentage of each product by the agenda's discount table.</summary>
        Public Function GetIdProdutosTaxasTabela(idDesconto As Integer, acesso As AcessoServico, anoLetivo As Decimal, cnn As String) As Dictionary(Of Integer, Double)
            Dim dc As New Dictionary(Of Integer, Double)
            ' With no table the dictionary is empty. AplicarPlano then falls back to each plan
            ' line's own discount, and the idPlano = 0 recalculation uses 0.
            If idDesconto <= 0 Then Return dc
            ' Only an active discount type with this id, for the given year, is used. An inactive
            ' or missing one also gives an empty dictionary.
            Dim taxa = New ProdutosGeralService().GetTiposTaxasDescontos(CInt(anoLetivo)).Find(Function(t) t.ID = idDesconto AndAlso t.Ativo)
            If taxa Is Nothing Then Return dc
            For Each a In New API.V1.ArtigosServicos(CnnStr).Get(False)
                ' Articles with TipoDesc 1 take TaxaMensalidade, those with 2 take
                ' TaxaAlimentacao, and any other type gets no entry.
                Select Case CInt(a.TipoDesc)
                    Case 1 : dc(a.Id) = taxa.TaxaMensalidade
                    Case 2 : dc(a.Id) = taxa.TaxaAlimentacao
                End Select
            Next
            Return dc
        End Function

        ''' <summary>
        ''' Applies the plan to the student's agenda for the year (creating the agenda if missing): one line per plan line and
        ''' per guardian (amount split by contribution percentage), with the discount of the agenda's table.
        ''' With regenerar, the plan's lines not yet invoiced are rebuilt; invoiced ones stay and are not repeated.
        ''' Products whose applicability date has passed are not applied, unless incluirExpirados.
        ''' idPlano = 0 only recalculates the discounts of the lines not yet invoiced.
        ''' </summary>
        Public Function AplicarPlano(idPlano As Integer, idAluno As Integer, anoLetivo As Decimal, data As Date, nifAluno As String,
                                     incluirExpirados As Boolean, regenerar As Boolean, cnn As String, utilizador As String, acesso As AcessoServico) As Agenda
            Dim agenda = GetAgenda(idAluno, anoLetivo)
            ' A missing agenda is created with the student's NIF and saved before any line is read
            ' or written.
            If agenda Is Nothing Then
                agenda = New Agenda With {.IdAluno = idAluno, .AnoLetivo = anoLetivo, .NIF = nifAluno}
                SaveAgenda(agenda, utilizador)
            ElseIf Not String.IsNullOrEmpty(nifAluno) AndAlso agenda.NIF <> nifAluno Then
                TrataNIFAluno(agenda, nifAluno, utilizador)
            End If

            Dim taxas = GetIdProdutosTaxasTabela(agenda.IdDesconto, acesso, anoLetivo, cnn)
            Dim existentes = GetLinhasAgendas(agenda.ID)

            ' With idPlano 0, only lines without an invoice or credit note are repriced. Each uses
            ' its product's table rate, or 0 when the table has none, so a plan discount is
            ' dropped here. For example, PrSD 100 at rate 10 gives Valor 90. An IdProduto that is
            ' not a number is looked up as 0.
            If idPlano = 0 Then
                For Each l In existentes.FindAll(Function(x) PodeApagarEditarLinhaAgenda(x))
                    Dim idProd As Integer
                    Integer.TryParse(CStr(l.IdProduto), idProd)
                    Dim taxa As Double = 0
                    taxas.TryGetValue(idProd, taxa)
                    AplicaDesconto(l, taxa)
                    SaveLinhaAgenda(l, utilizador)
                Next
                Return agenda
            End If

            Dim plano = New API.V1.PlanosDePagamento(CnnStr).Get(idPlano)
            ' A plan that cannot be loaded returns Nothing, even though the agenda may already
            ' have been created or its NIF updated above.
            If plano Is Nothing Then Return Nothing

            If regenerar Then
                ' When regenerating, the plan's editable lines are deleted and the list is read
                ' again, so the duplicate check below sees only the invoiced or credited lines
                ' that remain.
                For Each l In existentes.FindAll(Function(x) x.IdPlano = idPlano AndAlso PodeApagarEditarLinhaAgenda(x))
                    Bd.Apagar(CnnStr, "linhasagenda", l.ID)
                Next
                existentes = GetLinhasAgendas(agenda.ID)
            End If
            ' The plan is in the agenda again.
            For Each l In existentes.FindAll(Function(x) x.IdPlano = idPlano AndAlso x.PlanoRemovido)
                l.PlanoRemovido = False
                SaveLinhaAgenda(l, utilizador)
            Next

            ' Only active guardians share the lines.
            Dim responsaveis = New API.V1.ResponsaveisFinanceiros(CnnStr).GetResponsaveisAluno(idAluno).FindAll(Function(r) Not r.Inativo)
            Dim artigos = New API.V1.ArtigosServicos(CnnStr).GetDcArtigos(True)

            For Each lp In If(plano.LinhasPlano, New List(Of LinhasPlano))
                Dim ate As Date = lp.AplicavelAte
                ' Date.MinValue means no end date. Expired products are skipped unless
                ' incluirExpirados is set.
                If Not incluirExpirados AndAlso ate <> Date.MinValue AndAlso ate.Date < data.Date Then Continue For
                Dim idProduto As Integer = lp.IdProduto
                Dim dataFat As Date = lp.DataFaturacaoEsperada.Date

                Dim partes = PartesDosPagantes(responsaveis, idProduto)

                For Each parte In partes
                    ' A key of 0 means the student has no active guardian and the line goes to
                    ' nobody in particular.
                    Dim idResp = parte.Key
                    ' A plan line already in the agenda (invoiced or not) is not repeated.
                    If existentes.Exists(Function(x) x.IdPlano = idPlano AndAlso CStr(x.IdProduto) = idProduto.ToString() AndAlso
                                             x.DataFaturacaoEsperada.Date = dataFat AndAlso x.IdResponsavel = idResp) Then Continue For
                    Dim l As New LinhaAgenda
                    l.AgendaID = agenda.ID
                    l.IdPlano = idPlano
                    l.IdProduto = idProduto.ToString()
                    l.IdResponsavel = idResp
                    l.Descricao = lp.Descricao
                    l.Referencia = If(lp.Referencia, "")
                    If artigos.ContainsKey(idProduto) Then
                        l.NomeProd = artigos(idProduto).Descricao
                        If String.IsNullOrEmpty(CStr(l.Referencia)) Then l.Referencia = artigos(idProduto).Referencia
                    End If
                    l.DataFaturacaoEsperada = dataFat
                    l.DataAplicavel = ate
                    l.DataPrevNC = lp.DataPrevNC
                    l.Iva = lp.Iva
                    l.Quantidade = 1
                    ' The amount before discount is the plan line's PrSD times the guardian's
                    ' share, or its Valor when PrSD gives 0. For example, PrSD 200 with shares 0.6
                    ' and 0.4 gives 120 and 80.
                    l.PrSD = lp.PrSD * parte.Value
                    If l.PrSD = 0 Then l.PrSD = lp.Valor * parte.Value
                    l.NC = lp.NotaCredito
                    l.TxDescontoNC = lp.TxDescontoNC
                    ' The planned credit-note amount is split by the same share.
                    l.ValorNC = lp.ValorNC * parte.Value
                    Dim taxa As Double = 0
                    ' without a rate of the agenda's discount table the line keeps the plan line's discount
                    If Not taxas.TryGetValue(idProduto, taxa) Then taxa = lp.Desconto
                    ' The discount is applied to the share, not to the whole plan amount.
                    AplicaDesconto(l, taxa)
                    l.CreatedBy = utilizador
                    SaveLinhaAgenda(l, utilizador)
                    ' The new line joins the list, so a second plan line with the same product and
                    ' date does not create a second line for the same guardian.
                    existentes.Add(l)
                Next
            Next
            Return agenda
        End Function

        ''' <summary>
        ''' Valor is the PrSD after the percentage discount, rounded to 2 decimals. A quantity of 0
        ''' is set to 1 so the division cannot fail, and the unit price keeps 4 decimals. For
        ''' example, PrSD 120 at 12.5 gives Valor 105.00 and unit price 105.0000.
        ''' </summary>
        Private Sub AplicaDesconto(l As LinhaAgenda, taxa As Double)
            l.Desconto = taxa
            l.Valor = Math.Round(l.PrSD * (1 - taxa / 100), 2)
            If l.Quantidade = 0 Then l.Quantidade = 1
            l.PrecoUnitario = Math.Round(l.Valor / l.Quantidade, 4)
        End Sub

        ''' <summary>Applies the plan again (lines rebuilt from the date) to every agenda that has it.</summary>
        Public Sub RegenerarAgendasComPlano(idPlano As Integer, data As Date, idUtilizador As String, origem As String, utilizador As String, cnn As String, acesso As AcessoServico)
            For Each a In GetAgendasComPlano(idPlano)
                ' Lines not yet invoiced before the date stay as they are.
                For Each l In GetLinhasAgendas(a.ID).FindAll(Function(x) x.IdPlano = idPlano AndAlso PodeApagarEditarLinhaAgenda(x) AndAlso x.DataFaturacaoEsperada.Date >= data.Date)
                    Bd.Apagar(CnnStr, "linhasagenda", l.ID)
                Next
                ' AplicarPlano then rebuilds only what is missing: earlier lines and invoiced ones
                ' are still in the agenda, so its duplicate check skips them. It passes the
                ' agenda's own NIF, so the NIF is left as it is. Expired products are not brought
                ' back.
                AplicarPlano(idPlano, a.IdAluno, a.AnoLetivo, data, a.NIF, False, False, cnn, utilizador, acesso)
            Next
        End Sub

        ''' <summary>
        ''' Applies a line (a copy) to the agenda with the table's discount. With verificarRepetida it is not applied when the
        ''' agenda already has the same product on the same date for the same guardian (returns False).
        ''' </summary>
        Public Function AplicarLinhaAgenda(agenda As Agenda, linha As LinhaAgenda, cnn As String, utilizador As Object, verificarRepetida As Boolean,
                                           taxas As Dictionary(Of Integer, Double), acesso As AcessoServico) As Boolean
            If agenda Is Nothing OrElse linha Is Nothing Then Return False
            ' The fields below are reset on the object Bd.Copia returns. ID 0 makes the line save
            ' as new, and the invoice, credit-note and GUID links are cleared.
            Dim nova = Bd.Copia(linha)
            nova.ID = 0
            nova.AgendaID = agenda.ID
            nova.IDdoc = Nothing
            nova.IdDocNC = Nothing
            nova.LinhaGuid = ""
            Dim idProduto As Integer
            Integer.TryParse(CStr(nova.IdProduto), idProduto)
            ' The duplicate check looks at every line of the agenda, from any plan or none,
            ' matching product as text, date and guardian. A line with no guardian is compared
            ' only with lines that also have guardian 0.
            If verificarRepetida AndAlso GetLinhasAgendas(agenda.ID).Exists(Function(x) CStr(x.IdProduto) = CStr(nova.IdProduto) AndAlso
                                                                              x.DataFaturacaoEsperada.Date = nova.DataFaturacaoEsperada.Date AndAlso
                                                                              x.IdResponsavel = nova.IdResponsavel) Then
                Return False
            End If
            ' The amount is repriced only when the table has a rate for the product. A PrSD of 0
            ' first takes the current Valor as the base; otherwise Valor is kept as given.
            If taxas IsNot Nothing AndAlso taxas.ContainsKey(idProduto) Then
                If nova.PrSD = 0 Then nova.PrSD = nova.Valor
                AplicaDesconto(nova, taxas(idProduto))
            End If
            ' Fills in the creator only when none is set, using the utilizador argument.
            If nova.CreatedBy Is Nothing OrElse CStr(nova.CreatedBy) = "" Then nova.CreatedBy = CStr(If(utilizador, ""))
            ' A line without a guardian goes, as a plan line does, to the guardians who pay the product, each with his share.
            Dim partes = If(nova.IdResponsavel > 0, Nothing, PartesDosPagantes(
                            New API.V1.ResponsaveisFinanceiros(CnnStr).GetResponsaveisAluno(agenda.IdAluno).FindAll(Function(r) Not r.Inativo), idProduto))
            ' A single line is saved when it already names a guardian, or when the student has no
            ' active guardian (one share with key 0).
            If partes Is Nothing OrElse partes(0).Key = 0 Then
                SaveLinhaAgenda(nova, CStr(If(utilizador, "")))
                Return True
            End If
            For Each p In partes
                ' Each share becomes its own line with the guardian's id and scaled amounts. Valor
                ' is rounded separately for each share. For example, 100 split into three equal
                ' shares gives 33.33 each, 99.99 in all.
                Dim parte = Bd.Copia(nova)
                parte.IdResponsavel = p.Key
                parte.PrSD = nova.PrSD * p.Value
                parte.ValorNC = nova.ValorNC * p.Value
                parte.Valor = Math.Round(nova.Valor * p.Value, 2)
                ' The unit price is recomputed from the rounded share, except when the quantity is
                ' 0.
                If parte.Quantidade <> 0 Then parte.PrecoUnitario = Math.Round(parte.Valor / parte.Quantidade, 4)
                SaveLinhaAgenda(parte, CStr(If(utilizador, "")))
            Next
            Return True
        End Function

        ''' <summary>Guardians who pay the product (all of them, if none has it set), each with his share of the amount;
        ''' with no guardian, the whole amount with none (id 0).</summary>
        Private Shared Function PartesDosPagantes(responsaveis As List(Of Responsavel), idProduto As Integer) As List(Of KeyValuePair(Of Integer, Double))
            ' The guardians who list the product in IdsProdutos pay it. If none does, every
            ' guardian given pays it.
            Dim pagantes = responsaveis.FindAll(Function(r) r.IdsProdutos IsNot Nothing AndAlso r.IdsProdutos.Contains(idProduto))
            If pagantes.Count = 0 Then pagantes = responsaveis
            Dim partes As New List(Of KeyValuePair(Of Integer, Double))
            If pagantes.Count = 0 Then
                ' No guardian at all gives one share of the whole amount with key 0.
                partes.Add(New KeyValuePair(Of Integer, Double)(0, 1))
            Else
                ' Shares are the contribution percentages divided by their sum, so they always add
                ' up to 1. For example, 50 and 30 give 0.625 and 0.375. When the sum is 0, the
                ' amount is split equally.
                Dim soma = pagantes.Sum(Function(r) CDbl(r.ContribuicaoPerc))
                For Each r In pagantes
                    Dim perc = If(soma > 0, CDbl(r.ContribuicaoPerc) / soma, 1.0 / pagantes.Count)
                    partes.Add(New KeyValuePair(Of Integer, Double)(r.Id, perc))
                Next
            End If
            Return partes
        End Function

#End Region

#Region "Pendentes por responsável e por família"

        ''' <summary>
        ''' Maps each student id to name, process number and fiscal number, in that order. The other
        ''' methods read indexes 0, 1 and 2 with those meanings.
        ''' </summary>
        Private Function DadosAlunos() As Dictionary(Of Integer, String())
            Dim dc As New Dictionary(Of Integer, String())
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT pk_identaluno, nome, numeroprocesso, nfiscal FROM i_identaluno").Rows
                dc(CInt(r("pk_identaluno"))) = {Bd.Texto(r, "nome"), Convert.ToString(r("numeroprocesso")), Bd.Texto(r, "nfiscal")}
            Next
            Return dc
        End Function

        ''' <summary>Pending documents grouped by the financial guardian (id) whose NIF/entity owes them.</summary>
        Public Function GetPendentesPorResponsavelFinanceiro(pendentes As List(Of DocumentosPendentes), acesso As AcessoServico) As Dictionary(Of Integer, ResponsavelDocumentoPendente)
            Dim dc As New Dictionary(Of Integer, ResponsavelDocumentoPendente)
            ' All guardians are loaded once; the matching for each document is done in memory.
            Dim responsaveis = New API.V1.ResponsaveisFinanceiros(CnnStr).Get()
            Dim alunos = DadosAlunos()
            For Each p In pendentes
                Dim nif = Convert.ToString(p.Nif)
                ' A document belongs to the first active guardian whose NIF or entity code matches
                ' it. If none is active, an inactive match is used, and documents that match no
                ' guardian are left out.
                Dim resp = responsaveis.Find(Function(r) (r.Nif = nif OrElse r.CodEntidade = p.CodEntidade) AndAlso Not r.Inativo)
                If resp Is Nothing Then resp = responsaveis.Find(Function(r) r.Nif = nif OrElse r.CodEntidade = p.CodEntidade)
                If resp Is Nothing Then Continue For
                ' The guardian's header is built once, on its first document; later documents are
                ' only appended.
                If Not dc.ContainsKey(resp.Id) Then
                    Dim rdp As New ResponsavelDocumentoPendente
                    rdp.Resp.Nif = resp.Nif
                    rdp.Resp.NomeResponsavel = If(String.IsNullOrEmpty(resp.NomeResponsavel), resp.Nome, resp.NomeResponsavel)
                    rdp.Resp.Email = resp.Email
                    dc.Add(resp.Id, rdp)
                End If
                Dim ad As New ResponsavelDocumentoPendente.AlunoDocumento
                ad.Documento = p
                Dim dadosAluno As String() = Nothing
                ' The student shown with the document is the matched guardian's student, not one
                ' looked up from the document itself.
                If alunos.TryGetValue(CInt(resp.IdAluno), dadosAluno) Then
                    ad.NomeAluno = dadosAluno(0)
                    ad.NumProcAluno = dadosAluno(1)
                End If
                dc(resp.Id).ListaAlunosDoc.Add(ad)
            Next
            Return dc
        End Function

        ''' <summary>
        ''' For each student with pending documents (from the chosen list), his and his siblings' pending documents (from all
        ''' pending ones), with the guardians' e-mails.
        ''' </summary>
        Public Function GetPendentesPorFamilia(pendentes As List(Of DocumentosPendentes), todosPendentes As List(Of DocumentosPendentes)) As Dictionary(Of Integer, PendestesPorFamilia)
            Dim dc As New Dictionary(Of Integer, PendestesPorFamilia)
            Dim responsaveis = New API.V1.ResponsaveisFinanceiros(CnnStr).Get()
            Dim alunos = DadosAlunos()
            Dim irmaos As New Dictionary(Of Integer, HashSet(Of Integer))
            ' Sibling links come from family rows whose relationship is described as 'Irmão' or
            ' 'Irmã' and are not deleted. Each row links fk_aluno to fk_alunorelacionado in that
            ' direction only.
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT f.fk_aluno, f.fk_alunorelacionado FROM i_familiaaluno f INNER JOIN u_parentesco p ON p.pk_parentesco = f.fk_parentesco " &
                                               "WHERE p.descricao IN ('Irmão', 'Irmã') AND f.deletedon IS NULL").Rows
                Dim a = CInt(r(0))
                If Not irmaos.ContainsKey(a) Then irmaos.Add(a, New HashSet(Of Integer))
                irmaos(a).Add(CInt(r(1)))
            Next
            ' Finds a document's student through the first guardian matching its NIF or entity
            ' code, whether active or not. Failing that, it uses a student whose fiscal number
            ' equals the NIF or whose process number equals the document's. If nothing matches,
            ' the default pair gives 0.
            Dim alunoDoDoc = Function(p As DocumentosPendentes) As Integer
                                 Dim nif = Convert.ToString(p.Nif)
                                 Dim resp = responsaveis.Find(Function(x) x.Nif = nif OrElse x.CodEntidade = p.CodEntidade)
                                 If resp IsNot Nothing Then Return CInt(resp.IdAluno)
                                 Dim al = alunos.FirstOrDefault(Function(kv) kv.Value(2) = nif OrElse kv.Value(1) = p.NumProcesso)
                                 Return al.Key
                             End Function
            Dim todos = If(todosPendentes, pendentes).Select(Function(p) New With {.Doc = p, .Aluno = alunoDoDoc(p)}).ToList()
            For Each p In pendentes
                Dim idAluno = alunoDoDoc(p)
                ' Documents with no student, and students already given an entry, are skipped, so
                ' each student appears once.
                If idAluno = 0 OrElse dc.ContainsKey(idAluno) Then Continue For
                Dim ppf As New PendestesPorFamilia
                Dim dadosAluno As String() = Nothing
                If alunos.TryGetValue(idAluno, dadosAluno) Then
                    ppf.NomeAluno = dadosAluno(0)
                    ppf.NumProcAluno = dadosAluno(1)
                End If
                ' The family is the student plus his direct siblings; siblings of siblings are not
                ' added.
                Dim familia As New HashSet(Of Integer) From {idAluno}
                If irmaos.ContainsKey(idAluno) Then familia.UnionWith(irmaos(idAluno))
                ' The student's own documents are listed too, in the same list as his siblings'
                ' documents.
                For Each d In todos.Where(Function(x) familia.Contains(x.Aluno))
                    Dim irm As New PendestesPorFamilia.IrmaoDocumento
                    irm.Documento = d.Doc
                    If alunos.TryGetValue(d.Aluno, dadosAluno) Then
                        irm.NomeIrmao = dadosAluno(0)
                        irm.NumProcIrmao = dadosAluno(1)
                    End If
                    ppf.ListaAlunosDoc.Add(irm)
                Next
                ' E-mails come from the active guardians of any family member who have an address.
                For Each r In responsaveis.Where(Function(x) familia.Contains(CInt(x.IdAluno)) AndAlso Not x.Inativo AndAlso Not String.IsNullOrEmpty(x.Email))
                    ppf.LstEmails.Add(r.Email)
                Next
                dc.Add(idAluno, ppf)
            Next
            Return dc
        End Function

#End Region

    End Class

End Namespace
