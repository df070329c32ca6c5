' Data services of Faturacao.API.V2: product families, SEPA creditor, SEPA files, mandates,
' bank collections (direct debits) and the IfThenPay configuration, on PostgreSQL.
Imports System.Collections.Generic
Imports System.Data
Imports System.Linq
Imports System.Threading
Imports Faturacao.DBASE
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Namespace API.V2

    ''' <summary>Product families and subfamilies.</summary>
    Public Class APIFamilias
        Private ReadOnly CnnStr As String

        Public Sub New(cnnStr As String)
            Me.CnnStr = cnnStr
        End Sub

        Public Function GetFamilias() As List(Of Familias)
            Dim lista As New List(Of Familias)
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT familia, descricao FROM familias ORDER BY familia").Rows
                lista.Add(New Familias With {.Familia = Bd.Texto(r, "familia"), .Descricao = Bd.Texto(r, "descricao")})
            Next
            Return lista
        End Function

        Public Function GetSubFamilias() As List(Of SubFamilias)
            Dim lista As New List(Of SubFamilias)
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT familia, subfamilia, descricao FROM subfamilias ORDER BY familia, subfamilia").Rows
                lista.Add(New SubFamilias With {.Familia = Bd.Texto(r, "familia"), .SubFamilia = Bd.Texto(r, "subfamilia"), .Descricao = Bd.Texto(r, "descricao")})
            Next
            Return lista
        End Function

        Public Sub SaveFamilia(familia As Familias)
            ' A Nothing family or an empty code is ignored. ON CONFLICT (familia) turns a second
            ' save of the same code into an update of its description, which PostgreSQL allows
            ' only with a unique index or constraint on familia. A Nothing description is stored
            ' as "".
            If familia Is Nothing OrElse String.IsNullOrEmpty(familia.Familia) Then Exit Sub
            Bd.X(CnnStr, "INSERT INTO familias (familia, descricao) VALUES (@f, @d) ON CONFLICT (familia) DO UPDATE SET descricao = EXCLUDED.descricao",
                 "f", familia.Familia, "d", If(familia.Descricao, ""))
        End Sub
    End Class

    ''' <summary>The school's SEPA creditor data (one record per id).</summary>
    Public Class DadosDoCredor
        Private ReadOnly CnnStr As String

        Public Sub New(cnnStr As String)
            Me.CnnStr = cnnStr
        End Sub

        ''' <summary>The saved creditor data, or Nothing if not filled in yet.</summary>
        Public Function [Get](id As Integer) As API.BE.DadosCredor
            ' Reads the JSON kept in dados for the given id. Save only writes id 1, so any other
            ' id returns Nothing unless such a row exists.
            Dim dt = Bd.Q(CnnStr, "SELECT dados FROM dadoscredor WHERE id = @id", "id", id)
            If dt.Rows.Count = 0 Then Return Nothing
            Return Bd.DeJson(Of API.BE.DadosCredor)(Bd.Texto(dt.Rows(0), "dados"))
        End Function

        ''' <summary>Saves the creditor data (record 1) and returns it as saved.</summary>
        Public Function Save(dados As DadosCredor) As API.BE.DadosCredor
            ' Only NomeCredor, NumSEPA, IBAN, BIC and, for the derived type, IdCredor are copied,
            ' so any other property of the given object is not stored. The result is a new object,
            ' not the one passed in.
            Dim d As New API.BE.DadosCredor With {.NomeCredor = dados.NomeCredor, .NumSEPA = dados.NumSEPA, .IBAN = dados.IBAN, .BIC = dados.BIC}
            If TypeOf dados Is API.BE.DadosCredor Then d.IdCredor = DirectCast(dados, API.BE.DadosCredor).IdCredor
            ' Insert-or-update on id 1 keeps a single creditor record; the returned object is the
            ' one whose JSON was stored.
            Bd.X(CnnStr, "INSERT INTO dadoscredor (id, dados) VALUES (1, @d) ON CONFLICT (id) DO UPDATE SET dados = EXCLUDED.dados",
                 "d", Bd.ParaJson(d))
            Return d
        End Function
    End Class

    ''' <summary>SEPA files generated for the collections.</summary>
    Public Class FichSEPA
        Private ReadOnly CnnStr As String

        Public Sub New(cnnStr As String)
            Me.CnnStr = cnnStr
        End Sub

        ''' <summary>
        ''' Maps the four columns that both queries below select, so both queries must keep
        ''' selecting them if this mapping changes.
        ''' </summary>
        Private Function Converte(r As DataRow) As DBASE.Services.Agendas.FicheiroSEPA
            Dim f As New DBASE.Services.Agendas.FicheiroSEPA
            f.Id = CInt(r("id"))
            f.MsgId = Bd.Texto(r, "msg_id")
            f.NomeFicheiro = Bd.Texto(r, "nome_ficheiro")
            f.PathFile = Bd.Texto(r, "caminho")
            Return f
        End Function

        ''' <summary>The file with the given id, or Nothing.</summary>
        Public Function [Get](id As Integer) As DBASE.Services.Agendas.FicheiroSEPA
            Dim dt = Bd.Q(CnnStr, "SELECT id, msg_id, nome_ficheiro, caminho FROM ficheiros_sepa_gerados WHERE id = @id", "id", id)
            If dt.Rows.Count = 0 Then Return Nothing
            Return Converte(dt.Rows(0))
        End Function

        ''' <summary>
        ''' Ids with no file are simply absent from the result. Assigning through the indexer means
        ''' a repeated id overwrites the earlier entry instead of throwing.
        ''' </summary>
        Public Function GetDc(ids As List(Of Integer)) As Dictionary(Of Integer, FicheiroSEPA)
            Dim dc As New Dictionary(Of Integer, FicheiroSEPA)
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT id, msg_id, nome_ficheiro, caminho FROM ficheiros_sepa_gerados WHERE id = ANY(@ids)", "ids", ids.ToArray()).Rows
                dc(CInt(r("id"))) = Converte(r)
            Next
            Return dc
        End Function
    End Class

    ''' <summary>Clients' direct-debit mandates (by NIF).</summary>
    Public Class MandatosCliente
        Private ReadOnly CnnStr As String

        Public Sub New(cnnStr As String)
            Me.CnnStr = cnnStr
        End Sub

        ''' <summary>
        ''' Each read of this property runs the Bd.Ler call again and returns a new list, so loops
        ''' should read it once.
        ''' </summary>
        Public ReadOnly Property GetAtivos As List(Of Mandatos)
            Get
                Return Bd.Ler(Of Mandatos)(CnnStr, "mandatos", "ativo")
            End Get
        End Property

        Public Function GetDcIdStrMandato() As Dictionary(Of String, Mandatos)
            Dim dc As New Dictionary(Of String, Mandatos)
            ' Keyed by GetMandatoStr, with Nothing as "". When two mandates give the same text,
            ' the one read later replaces the earlier one.
            For Each m In Bd.Ler(Of Mandatos)(CnnStr, "mandatos", "")
                dc(If(m.GetMandatoStr, "")) = m
            Next
            Return dc
        End Function

        Public Function GetDcNifsAtivos() As Dictionary(Of String, Mandatos)
            Dim dc As New Dictionary(Of String, Mandatos)
            ' Same rule by NIF: if a NIF had more than one active mandate, the last one read would
            ' win. SetAtivo leaves only one active per NIF.
            For Each m In GetAtivos
                dc(If(m.NIF, "")) = m
            Next
            Return dc
        End Function

        Public Function GetNIF(nif As String) As List(Of Mandatos)
            Return Bd.Ler(Of Mandatos)(CnnStr, "mandatos", "nif = @nif", "nif", If(nif, ""))
        End Function

        ''' <summary>The active mandate of the NIF, or Nothing.</summary>
        Public Function GetNIFAtivo(nif As String) As Mandatos
            ' LastOrDefault takes the last active mandate in read order when more than one exists.
            Return Bd.Ler(Of Mandatos)(CnnStr, "mandatos", "nif = @nif AND ativo", "nif", If(nif, "")).LastOrDefault()
        End Function

        ''' <summary>After the first collection, mandates' send state (EstadoEnvio) goes from FRST to RCUR.</summary>
        Public Sub MudaEstadoTipoCobranca(ids As List(Of Integer))
            ' Ids are de-duplicated, and mandates already at RCUR are not rewritten. Only
            ' EstadoEnvio changes; TipoCobranca keeps its value. Save also runs SetAtivo for
            ' active mandates, which rewrites the other mandates of the same NIF.
            For Each m In Bd.Ler(Of Mandatos)(CnnStr, "mandatos", "id = ANY(@ids)", "ids", ids.Distinct().ToArray())
                If m.EstadoEnvio <> "RCUR" Then
                    m.EstadoEnvio = "RCUR"
                    Save(m)
                End If
            Next
        End Sub

        ''' <summary>Saves the mandate. An active mandate deactivates the others of the same NIF.</summary>
        Public Function Save(mandato As Mandatos) As Mandatos
            ' An empty TipoCobranca defaults to FRST. The record is written first with its own
            ' ativo value; SetAtivo then reloads it and deactivates the other mandates of the same
            ' NIF. Saving an inactive mandate leaves the others untouched.
            If String.IsNullOrEmpty(mandato.TipoCobranca) Then mandato.TipoCobranca = "FRST"
            Bd.Gravar(CnnStr, "mandatos", mandato, "nif", If(mandato.NIF, ""), "ativo", mandato.AutorizacaoAtiva)
            If mandato.AutorizacaoAtiva Then SetAtivo(mandato.Id)
            Return mandato
        End Function

        ''' <summary>Makes this mandate the active one of its NIF.</summary>
        Public Sub SetAtivo(id As Integer)
            ' Reloaded by id, so the NIF stored in the database decides which mandates are
            ' compared. An unknown id does nothing.
            Dim m = Bd.LerUm(Of Mandatos)(CnnStr, "mandatos", id)
            If m Is Nothing Then Exit Sub
            For Each outro In GetNIF(m.NIF)
                ' The target is always rewritten as active; the others are rewritten only when
                ' their state changes. For a NIF with mandate 3 active and 5 inactive, SetAtivo(5)
                ' writes 3 as inactive and 5 as active. Calling it again rewrites only 5.
                Dim ativo = (outro.Id = id)
                If outro.AutorizacaoAtiva <> ativo OrElse outro.Id = id Then
                    outro.AutorizacaoAtiva = ativo
                    Bd.Gravar(CnnStr, "mandatos", outro, "nif", If(outro.NIF, ""), "ativo", ativo)
                End If
            Next
        End Sub
    End Class

    ''' <summary>Bank collections (direct debits) and their lines.</summary>
    Public Class RemessasBanco
        Private ReadOnly CnnStr As String

        Public Sub New(cnnStr As String)
            Me.CnnStr = cnnStr
        End Sub

        Public Function Save(remessa As RemessaBancaria) As RemessaBancaria
            ' Nothing lines become an empty list, which gives a ValorTotal of 0. ValorTotal is
            ' always recomputed from the lines' TotalDocumento, replacing any value the caller
            ' set. DataRemessa is filled only when it is unset.
            If remessa.LinhasRem Is Nothing Then remessa.LinhasRem = New List(Of LinhasRemessasBanc)
            remessa.ValorTotal = remessa.LinhasRem.Sum(Function(l) l.TotalDocumento)
            If remessa.DataRemessa = Date.MinValue Then remessa.DataRemessa = Date.Now
            Dim id = Bd.Gravar(CnnStr, "remessasbanco", remessa, "datacobranca", remessa.DataCobranca.Date, "idficheiro", remessa.IdFicheiro)
            ' The lines are replaced wholesale: the collection's old lines are deleted and every
            ' line is inserted again.
            Bd.X(CnnStr, "DELETE FROM linhasremessa WHERE idremessa = @id", "id", id)
            For Each l In remessa.LinhasRem
                l.IdRemessa = id
                ' rejeitada is true for any CodigoReversao other than empty or "0000". Mandato
                ' goes through Val, so "12abc" is stored as 12 and text that does not start with a
                ' number as 0.
                Bd.X(CnnStr, "INSERT INTO linhasremessa (idremessa, iddocorig, nif, mandato, rejeitada, dados) VALUES (@r, @d, @n, @m, @rej, @dados)",
                     "r", id, "d", If(l.IDDocOrig, ""), "n", If(l.NIF, ""), "m", CInt(Val(l.Mandato)),
                     "rej", Not String.IsNullOrEmpty(l.CodigoReversao) AndAlso l.CodigoReversao <> "0000", "dados", Bd.ParaJson(l))
            Next
            ' The dados JSON is written last, once every line carries the IdRemessa obtained from
            ' the first write.
            Bd.X(CnnStr, "UPDATE remessasbanco SET dados = @dados WHERE id = @id", "dados", Bd.ParaJson(remessa), "id", id)
            Return remessa
        End Function

        Public Function GetEntreDatasCobranca(dataInicio As Date, dataFim As Date) As List(Of RemessaBancaria)
            ' Both ends are included and compared by date part, matching the way Save stores
            ' datacobranca.
            Return Bd.Ler(Of RemessaBancaria)(CnnStr, "remessasbanco", "datacobranca BETWEEN @ini AND @fim", "ini", dataInicio.Date, "fim", dataFim.Date)
        End Function

        ''' <summary>Ids of the documents in the given collections (with none given, in all saved collections).</summary>
        Public Function GetListaIdsDocumentos(Optional remessas As List(Of RemessaBancaria) = Nothing) As List(Of String)
            ' Nothing means all saved collections, read from linhasremessa. An empty list means
            ' none and yields an empty list. Given collections are read from their lines in
            ' memory, not from the database.
            If remessas Is Nothing Then
                Return Bd.Q(CnnStr, "SELECT DISTINCT iddocorig FROM linhasremessa WHERE iddocorig <> ''").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
            End If
            Return remessas.Where(Function(r) r.LinhasRem IsNot Nothing).SelectMany(Function(r) r.LinhasRem).
                Select(Function(l) l.IDDocOrig).Where(Function(s) Not String.IsNullOrEmpty(s)).Distinct().ToList()
        End Function

        ''' <summary>Documents already in a collection and not rejected.</summary>
        Public Function GetIdsDocsExistentesNasCobrancas() As HashSet(Of String)
            Dim hs As New HashSet(Of String)
            ' Documents whose only lines are rejected are absent from the set, so they can be
            ' collected again.
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT DISTINCT iddocorig FROM linhasremessa WHERE NOT rejeitada").Rows
                hs.Add(Bd.Texto(r, "iddocorig"))
            Next
            Return hs
        End Function

        ''' <summary>Lines rejected by the bank. If asked, only those whose documents were not collected again.</summary>
        Public Function GetLinhasDocsRejeitadosNaCobrancas(soNaoRecobrados As Boolean) As List(Of LinhasRemessasBanc)
            Dim filtro = "rejeitada"
            If soNaoRecobrados Then filtro &= " AND NOT EXISTS (SELECT 1 FROM linhasremessa o WHERE o.iddocorig = linhasremessa.iddocorig AND NOT o.rejeitada AND o.id > linhasremessa.id)"
            Return Bd.Ler(Of LinhasRemessasBanc)(CnnStr, "linhasremessa", filtro)
        End Function

        ''' <summary>The last collection line made with the mandate (reference), or Nothing.</summary>
        Public Function GetInformacaoMandatoUltimaCobranca(mandatoStr As String) As LinhasRemessasBanc
            ' Dictionary keys are unique, so at most one mandate id matches. The last line with
            ' that mandate, in read order, is returned.
            Dim ids = New MandatosCliente(CnnStr).GetDcIdStrMandato().Where(Function(kv) kv.Key = mandatoStr).Select(Function(kv) kv.Value.Id).ToArray()
            If ids.Length = 0 Then Return Nothing
            Return Bd.Ler(Of LinhasRemessasBanc)(CnnStr, "linhasremessa", "mandato = ANY(@ids)", "ids", ids).LastOrDefault()
        End Function

        ''' <summary>For each document, whether its client has an active mandate.</summary>
        Public Function GetMandadosAtivosDosDocumentos(idsDocs As List(Of String)) As Dictionary(Of String, Boolean)
            Dim nifsAtivos = New MandatosCliente(CnnStr).GetDcNifsAtivos()
            Dim dc As New Dictionary(Of String, Boolean)
            ' Documents not found in ws_documentos are absent from the result. A document counts
            ' as covered when either its nif or its cod_entidade has an active mandate.
            For Each r As DataRow In Bd.Q(CnnStr, "SELECT id_doc, nif, cod_entidade FROM ws_documentos WHERE id_doc = ANY(@ids)", "ids", idsDocs.ToArray()).Rows
                dc(Bd.Texto(r, "id_doc")) = nifsAtivos.ContainsKey(Bd.Texto(r, "nif")) OrElse nifsAtivos.ContainsKey(Bd.Texto(r, "cod_entidade"))
            Next
            Return dc
        End Function

        Private Function Documentos(filtro As String, ParamArray pares() As Object) As List(Of Documento)
            ' Each caller's filter is ANDed after the fixed conditions: not cancelled, natureza
            ' 'D', and an amount still pending. pares holds the name/value pairs for the filter's
            ' parameters.
            Dim dt = Bd.Q(CnnStr, "SELECT * FROM ws_documentos WHERE NOT anulado AND natureza = 'D' AND valor_pendente > 0 AND " & filtro &
                          " ORDER BY data_doc, tipo_doc, serie, numero", pares)
            Dim lista As New List(Of Documento)
            For Each r As DataRow In dt.Rows
                Dim d As New Documento
                d.IDdoc = Bd.Texto(r, "id_doc")
                d.TipoDoc = Bd.Texto(r, "tipo_doc")
                ' TipoDoc and TipoDocumento both take tipo_doc, and NifResponsavel takes the
                ' client's nif, so later code can read either one.
                d.TipoDocumento = Bd.Texto(r, "tipo_doc")
                d.Serie = Bd.Texto(r, "serie")
                d.Numero = CInt(r("numero"))
                d.DataDoc = CDate(r("data_doc"))
                ' A NULL due date leaves DataVencimento at its default.
                If Not IsDBNull(r("data_vencimento")) Then d.DataVencimento = CDate(r("data_vencimento"))
                d.ModoPag = Bd.Texto(r, "modo_pag")
                d.TotalDocumento = CDbl(r("total_documento"))
                d.ValorPendente = CDbl(r("valor_pendente"))
                d.RefIdAgenda = CInt(r("ref_id_agenda"))
                d.RefIdResponsavel = CInt(r("ref_id_responsavel"))
                d.NifResponsavel = Bd.Texto(r, "nif")
                d.Cliente = New DadosCliente With {.Nif = Bd.Texto(r, "nif"), .Nome = Bd.Texto(r, "nome_cliente"), .CodEntidade = Bd.Texto(r, "cod_entidade")}
                lista.Add(d)
            Next
            Return lista
        End Function

        ''' <summary>Pending documents paid by direct debit, of clients with an active mandate, not yet in a collection.</summary>
        Public Function GetDocumentosParaCobrancas(acesso As AcessoServico) As List(Of Documento)
            Dim jaCobrados = GetIdsDocsExistentesNasCobrancas()
            Dim nifs = New MandatosCliente(CnnStr).GetDcNifsAtivos()
            ' Keeps only 'DD' documents that are not in any non-rejected collection line, and only
            ' when the client's Nif or CodEntidade has an active mandate.
            Return Documentos("modo_pag = 'DD'").FindAll(Function(d) Not jaCobrados.Contains(d.IDdoc) AndAlso
                                                          (nifs.ContainsKey(d.Cliente.Nif) OrElse nifs.ContainsKey(d.Cliente.CodEntidade)))
        End Function

        ''' <summary>Documents still pending from fully rejected collections up to the date, to collect again.</summary>
        Public Function GetDocsTotalmenteRejeitadosParaNovaCobranca(ateData As Date) As List(Of Documento)
            Dim ids As New HashSet(Of String)
            ' Only collections dated up to ateData (by date part) are checked, each through its
            ' TotalmenteRejeitada flag.
            For Each remessa In Bd.Ler(Of RemessaBancaria)(CnnStr, "remessasbanco", "datacobranca <= @d", "d", ateData.Date)
                If remessa.TotalmenteRejeitada AndAlso remessa.LinhasRem IsNot Nothing Then
                    For Each l In remessa.LinhasRem
                        ids.Add(l.IDDocOrig)
                    Next
                End If
            Next
            Dim jaCobrados = GetIdsDocsExistentesNasCobrancas()
            ' With no documents found, the method returns at once without querying documents.
            If ids.Count = 0 Then Return New List(Of Documento)
            ' Documentos keeps only documents still pending, and any document since placed in a
            ' non-rejected line is dropped.
            Return Documentos("id_doc = ANY(@ids)", "ids", ids.ToArray()).FindAll(Function(d) Not jaCobrados.Contains(d.IDdoc))
        End Function

        ''' <summary>Creates and saves the collection with one line per document (with the client's active mandate).</summary>
        Public Function ProcessaRemBancariaAgendaDocs(anoLetivo As Integer, docs As List(Of Documento), dataCobranca As Date, acesso As AcessoServico) As RemessaBancaria
            Dim nifs = New MandatosCliente(CnnStr).GetDcNifsAtivos()
            Dim remessa As New RemessaBancaria
            remessa.DataCobranca = dataCobranca
            remessa.DataRemessa = Date.Now
            remessa.LinhasRem = New List(Of LinhasRemessasBanc)
            For Each d In docs
                ' The NIF used is the client's Nif when it has an active mandate, otherwise
                ' CodEntidade if that has one. NifResponsavel is used only when the client gives
                ' no Nif at all. With a Nif lacking a mandate and a CodEntidade that has one,
                ' CodEntidade is used. If neither has a mandate, the document is skipped and
                ' NifResponsavel is not tried.
                Dim nif As String = ""
                Dim nome As String = ""
                If d.Cliente IsNot Nothing Then
                    nif = d.Cliente.Nif
                    nome = d.Cliente.Nome
                    If Not nifs.ContainsKey(If(nif, "")) AndAlso nifs.ContainsKey(If(d.Cliente.CodEntidade, "")) Then nif = d.Cliente.CodEntidade
                End If
                If String.IsNullOrEmpty(nif) Then nif = d.NifResponsavel
                If Not nifs.ContainsKey(If(nif, "")) Then Continue For
                Dim m = nifs(nif)
                Dim l As New LinhasRemessasBanc
                l.IDDocOrig = d.IDdoc
                l.TipoDocOrig = If(d.TipoDoc <> "", d.TipoDoc, d.TipoDocumento)
                l.SerieOrig = d.Serie
                l.NumeroOrig = CInt(d.Numero)
                ' Type FT, series A and number 12 give the reference "FT A/12".
                l.Referencia = l.TipoDocOrig & " " & l.SerieOrig & "/" & l.NumeroOrig
                l.NIF = nif
                ' The mandate's own client name is preferred; the document's name is used only
                ' when the mandate has none.
                l.NomeCliente = If(String.IsNullOrEmpty(m.NomeCliente), nome, m.NomeCliente)
                l.Mandato = m.Id
                l.IBAN = m.IBAN
                l.SwiftBIC = m.BIC
                ' The pending amount is collected when it is positive; otherwise the document
                ' total is collected.
                l.TotalDocumento = If(d.ValorPendente > 0, d.ValorPendente, d.TotalDocumento)
                ' The mandate's send state: FRST until its first collection, RCUR after it.
                l.EstadoCobranca = If(m.EstadoEnvio = "RCUR", "RCUR", "FRST")
                remessa.LinhasRem.Add(l)
            Next
            ' Save computes ValorTotal, writes the collection and its lines, and returns the
            ' collection.
            Return Save(remessa)
        End Function
    End Class

    ''' <summary>IfThenPay configuration (one record).</summary>
    Public Class IFTHENPAYConfig
        Inherits V1.IFTHENPAYConfig
    End Class

    Public Class IFTHENPAYConfigAPI
        Private ReadOnly CnnStr As String

        Public Sub New(cnnStr As String)
            Me.CnnStr = cnnStr
        End Sub

        ''' <summary>The saved configuration, or an inactive empty one.</summary>
        Public Function [Get]() As IFTHENPAYConfig
            Dim dt = Bd.Q(CnnStr, "SELECT dados FROM ifthenpayconfig WHERE id = 1")
            ' With no row, a new config comes back with every property at its default, so Ativo is
            ' False.
            If dt.Rows.Count = 0 Then Return New IFTHENPAYConfig
            Return Bd.DeJson(Of IFTHENPAYConfig)(Bd.Texto(dt.Rows(0), "dados"))
        End Function

        Public Function Save(config As V1.IFTHENPAYConfig) As IFTHENPAYConfig
            ' Only the four inherited properties are copied into a new V2 object, which is always
            ' stored as id 1.
            Dim c As New IFTHENPAYConfig With {.APIKEY = config.APIKEY, .Ativo = config.Ativo, .Enidade = config.Enidade, .Subentidade = config.Subentidade}
            Bd.X(CnnStr, "INSERT INTO ifthenpayconfig (id, dados) VALUES (1, @d) ON CONFLICT (id) DO UPDATE SET dados = EXCLUDED.dados", "d", Bd.ParaJson(c))
            Return c
        End Function
    End Class

    ''' <summary>Progress bar for long tasks: runs the task on another thread and signals when it ends.</summary>
    Public Class TaskBar

        Public Class MProgressValueEventArgs
            Inherits EventArgs
            Public Property Valor As Integer
            Public Property Minimo As Integer
            Public Property Maximo As Integer
        End Class

        Public Class MDataReceivedEventArgs
            Inherits EventArgs
            Public Property Titulo As String
            Public Property Mensagem As String
        End Class

        Public Class ProgrBar
            ''' <summary>
            ''' Handlers run on whichever thread calls SetTitle, ReportProgress or RunTask, since
            ''' that thread raises the events.
            ''' </summary>
            Public Event DataReceived(sender As Object, e As MDataReceivedEventArgs)
            Public Event ProgressBarValueChanged(sender As Object, e As MProgressValueEventArgs)
            Public Event Terminou(sender As Object, e As EventArgs)

            Public ReadOnly Property Nome As String
            ''' <summary>
            ''' Set only by SetTitle, through the auto-property's backing field _Titulo.
            ''' ReportProgress falls back to it when no title is given.
            ''' </summary>
            Public ReadOnly Property Titulo As String
            Private _min As Integer
            Private _max As Integer

            Public Sub New(nome As String, mostraBarra As Boolean, mostraMensagem As Boolean)
                Me.Nome = nome
            End Sub

            Public Sub SetTitle(titulo As String)
                _Titulo = titulo
                RaiseEvent DataReceived(Me, New MDataReceivedEventArgs With {.Titulo = titulo, .Mensagem = ""})
            End Sub

            Public Sub SetMinMaxProgressBar(minimo As Integer, maximo As Integer)
                ' The bounds are only stored here, with no event raised. Every later
                ' ReportProgress sends them along with its value.
                _min = minimo
                _max = maximo
            End Sub

            Public Sub ReportProgress(valor As Integer, titulo As String, mensagem As String)
                RaiseEvent ProgressBarValueChanged(Me, New MProgressValueEventArgs With {.Valor = valor, .Minimo = _min, .Maximo = _max})
                ' An empty or Nothing titulo falls back to the title from SetTitle, which is
                ' Nothing if SetTitle was never called.
                RaiseEvent DataReceived(Me, New MDataReceivedEventArgs With {.Titulo = If(String.IsNullOrEmpty(titulo), _Titulo, titulo), .Mensagem = mensagem})
            End Sub

            ''' <summary>Runs the task to the end and raises Terminou (also when the task fails).</summary>
            Public Sub RunTask(tarefa As Action)
                ' tarefa runs on the thread that calls RunTask; running it elsewhere is up to the
                ' caller. If it throws, Terminou is still raised and the exception then
                ' propagates.
                Try
                    tarefa()
                Finally
                    RaiseEvent Terminou(Me, EventArgs.Empty)
                End Try
            End Sub
        End Class

    End Class

End Namespace
