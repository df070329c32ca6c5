' The product's back end (replaces the Faturacao library): Faturacao.Logs.LogsService.
' Writes and reads the invoicing logs in table fac_logs: issued documents, cancellations,
' plans applied/removed, e-mails sent, invoicing notices, general logs and meal synchronisation.
Imports System.Data
Imports Faturacao.Logs.Models
Imports Faturacao.Servicos

Namespace Logs

    ''' <summary>Record read from the log table.</summary>
    Public Class RegistoLog
        ''' <summary>
        ''' Each property mirrors one fac_logs column as mapped in DeLinha. The string properties
        ''' default to "", so missing text never reaches callers as Nothing.
        ''' </summary>
        Public Property Id As Integer
        Public Property Tipo As String = ""
        Public Property FromMenu As String = ""
        Public Property Acao As String = ""
        Public Property Descricao As String = ""
        Public Property IdUtilizador As String = ""
        Public Property Utilizador As String = ""
        Public Property IdReferencia As String = ""
        Public Property Dados As String = ""
        Public Property CreatedOn As Date

        ''' <summary>
        ''' Read-only alias of CreatedOn, the criado_em column.
        ''' </summary>
        Public ReadOnly Property DataRegisto As Date
            Get
                Return CreatedOn
            End Get
        End Property

        ''' <summary>
        ''' Column detalhes is loaded into Descricao. A missing criado_em leaves CreatedOn at
        ''' Date.MinValue, and every other missing value falls back to 0 or "".
        ''' </summary>
        Friend Shared Function DeLinha(r As DataRow) As RegistoLog
            Return New RegistoLog With {
                .Id = Val(r, "id", 0),
                .Tipo = Val(r, "tipo", ""),
                .FromMenu = Val(r, "from_menu", ""),
                .Acao = Val(r, "acao", ""),
                .Descricao = Val(r, "detalhes", ""),
                .IdUtilizador = Val(r, "id_utilizador", ""),
                .Utilizador = Val(r, "utilizador", ""),
                .IdReferencia = Val(r, "id_referencia", ""),
                .Dados = Val(r, "dados", ""),
                .CreatedOn = Val(r, "criado_em", Date.MinValue)}
        End Function
    End Class

    Public Class LogsService

        ''' <summary>
        ''' These strings are stored in fac_logs.tipo, and the readers filter on them by exact
        ''' equality. Renaming one would hide rows already saved under the old value.
        ''' </summary>
        Friend Const TipoGeral As String = "LogGeneralizado"
        Friend Const TipoAnularDocumento As String = "AnularDocumento"
        Friend Const TipoAplicarPlano As String = "AplicarPlano"
        Friend Const TipoRetirarPlano As String = "RetirarPlanoAgenda"
        Friend Const TipoInserirDocumentoAgenda As String = "InserirDocumentoAgenda"
        Friend Const TipoEnvioDeEmail As String = "EnvioDeEmail"
        Friend Const TipoAvisoFaturacao As String = "EmailAvisoFaturacao"
        Friend Const TipoProdutoForaAnoLetivo As String = "ProdutoComDataForaAnoLetivoAgenda"
        Friend Const TipoSincRefeicoes As String = "SincRefeicoesConsumidasSIGE"

        ''' <summary>
        ''' Set once by a constructor and used for every write and read. The parameterless
        ''' constructor uses CnnPorDefeito().
        ''' </summary>
        Private ReadOnly _cnn As String

        Public Sub New()
            _cnn = CnnPorDefeito()
        End Sub

        Public Sub New(cnn As String)
            _cnn = cnn
        End Sub

#Region "Gravar"

        Private Sub Grava(tipo As String, fromMenu As String, acao As String, detalhes As String, idUtilizador As String,
                          utilizador As String, Optional idReferencia As String = "", Optional dados As String = "")
            ' Every argument except tipo is turned from Nothing into "". criado_em is not written
            ' here, unlike in Save.
            BaseDados.X(_cnn, "INSERT INTO fac_logs (tipo, from_menu, acao, detalhes, id_utilizador, utilizador, id_referencia, dados) " &
                    "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
              tipo, If(fromMenu, ""), If(acao, ""), If(detalhes, ""), If(idUtilizador, ""), If(utilizador, ""), If(idReferencia, ""), If(dados, ""))
        End Sub

        ''' <summary>Short description of a document: type, series and number (and the client).</summary>
        Private Shared Function DescreveDocumento(doc As Object) As String
            ' Each field falls back to an alternative property name when the first reads as "".
            ' Example: TipoDocumento "FT", Serie "A", Numero "12", no Cliente and TotalDocumento
            ' "100" gives "FT A/12 - Total: 100".
            If doc Is Nothing Then Return ""
            Dim tipo = LeTexto(doc, "TipoDocumento")
            If tipo = "" Then tipo = LeTexto(doc, "TipoDoc")
            Dim serie = LeTexto(doc, "Serie")
            Dim numero = LeTexto(doc, "Numero")
            If numero = "" Then numero = LeTexto(doc, "NumDoc")
            ' With type, series and number all empty, the trimmed text is just "/".
            Dim texto = String.Format("{0} {1}/{2}", tipo, serie, numero).Trim()
            ' The client suffix is added only when a Cliente object exists, even if its Nome and
            ' Nif read as empty.
            Dim cliente = Le(doc, "Cliente")
            If cliente IsNot Nothing Then
                texto &= String.Format(" - {0} (NIF {1})", LeTexto(cliente, "Nome"), LeTexto(cliente, "Nif"))
            End If
            Dim total = LeTexto(doc, "TotalDocumento")
            If total <> "" Then texto &= " - Total: " & total
            Return texto
        End Function

        ''' <summary>
        ''' The first non-empty of IDdoc, ExternalIDdoc and IdDoc wins. The result is stored as
        ''' id_referencia.
        ''' </summary>
        Private Shared Function IdDocumento(doc As Object) As String
            Dim id = LeTexto(doc, "IDdoc")
            If id = "" Then id = LeTexto(doc, "ExternalIDdoc")
            If id = "" Then id = LeTexto(doc, "IdDoc")
            Return id
        End Function

        ''' <summary>Type of the issue log, from the nature of the document type in the access data
        ''' (EmissaoFaturaRecibo, EmissaoRecibo, EmissaoPendente, ...).</summary>
        Private Shared Function TipoEmissao(doc As Object, dadosAcesso As Object, fromMenu As String) As String
            Dim codigo = LeTexto(doc, "TipoDocumento")
            Dim natureza As String = ""
            ' The access data's TipoDocs list is searched for the document's code,
            ' case-insensitively, and the first match supplies the nature. If the list is missing
            ' or has no match, the nature stays "".
            Dim tipos = TryCast(Le(dadosAcesso, "TipoDocs"), IEnumerable)
            If tipos IsNot Nothing Then
                For Each t In tipos
                    If String.Equals(LeTexto(t, "CodTipoDoc"), codigo, StringComparison.OrdinalIgnoreCase) Then
                        natureza = LeTexto(t, "TipoIdent")
                        Exit For
                    End If
                Next
            End If
            Dim n = natureza.ToLower()
            ' The order of tests decides the type. A nature containing "recibo" plus "fatura" or
            ' "factura" is checked first, so "Fatura-Recibo" gives EmissaoFaturaRecibo.
            If n.Contains("recibo") AndAlso (n.Contains("fatura") OrElse n.Contains("factura")) Then Return "EmissaoFaturaRecibo"
            If n.Contains("recibo") Then Return "EmissaoRecibo"
            ' The "pendente" menu test is reached only for natures without "recibo". So a "Fatura"
            ' issued from a menu named with "Pendentes" gives EmissaoPendente.
            If If(fromMenu, "").ToLower().Contains("pendente") Then Return "EmissaoPendente"
            If natureza = "" Then Return "EmissaoDocumento"
            ' The nature is appended in its original case, so "NotaCredito" gives
            ' "EmissaoNotaCredito". These issue types are not among the class constants, so
            ' LerTipo never selects them, but ReadAll returns them.
            Return "Emissao" & natureza
        End Function

        ''' <summary>Logs the issue of a document.</summary>
        Public Sub GravaLogDocumento(doc As Object, IDUtilizador As String, FromMenu As String, Utilizador As String, DadosAcesso As Object)
            ' A Boolean passed instead of a document still produces a log row, with fixed text and
            ' no id_referencia.
            If doc Is Nothing OrElse TypeOf doc Is Boolean Then
                Grava("EmissaoDocumento", FromMenu, "Emissão de documento", "Documento não emitido", IDUtilizador, Utilizador)
                Exit Sub
            End If
            Grava(TipoEmissao(doc, DadosAcesso, FromMenu), FromMenu, "Emissão de documento", DescreveDocumento(doc),
                  IDUtilizador, Utilizador, IdDocumento(doc))
        End Sub

        ''' <summary>Logs the cancellation of a document with its reason/note.</summary>
        Public Sub GravaLogAnularDocumento(doc As Object, IDUtilizador As String, FromMenu As String, Obs As String, Utilizador As String)
            ' The note is appended after " - " only when it is non-empty. id_referencia is the
            ' document's id.
            Grava(TipoAnularDocumento, FromMenu, "Anulação de documento",
                  DescreveDocumento(doc) & If(String.IsNullOrEmpty(Obs), "", " - " & Obs), IDUtilizador, Utilizador, IdDocumento(doc))
        End Sub

        ''' <summary>Logs a plan applied to the given agendas.</summary>
        Public Sub GravaLogAplicarPlano(IdPlano As Integer, IDUtilizador As String, FromMenu As String, ListaIds As List(Of Integer), Utilizador As String)
            ' A Nothing list is treated as empty. Plan 5 with ids {3, 7} gives "Plano 5 aplicado a
            ' 2 registo(s): 3, 7", and with no ids the text ends after the colon.
            Dim ids = If(ListaIds, New List(Of Integer))
            Grava(TipoAplicarPlano, FromMenu, "Aplicar plano " & IdPlano,
                  String.Format("Plano {0} aplicado a {1} registo(s): {2}", IdPlano, ids.Count, String.Join(", ", ids)),
                  IDUtilizador, Utilizador, IdPlano.ToString())
        End Sub

        ''' <summary>Logs a plan removed from an agenda.</summary>
        Public Sub GravaLogRetirarPlanoAgenda(IdPlano As Integer, IdAgenda As Integer, NomePlano As String, IDUtilizador As String, FromMenu As String, Utilizador As String)
            ' id_referencia holds the agenda id here, not the plan id.
            Grava(TipoRetirarPlano, FromMenu, "Retirar plano da agenda",
                  String.Format("Plano {0} ({1}) retirado da agenda {2}", IdPlano, NomePlano, IdAgenda), IDUtilizador, Utilizador, IdAgenda.ToString())
        End Sub

        ''' <summary>Logs an outside program's document linked to an agenda.</summary>
        Public Sub GravaLogAuxInserirDocumentoAgenda(doc As Object, IdAgenda As Integer, IDUtilizador As String, FromMenu As String, Mensagem As String, Utilizador As String)
            Grava(TipoInserirDocumentoAgenda, FromMenu, "Inserir documento na agenda " & IdAgenda,
                  DescreveDocumento(doc) & If(String.IsNullOrEmpty(Mensagem), "", " - " & Mensagem), IDUtilizador, Utilizador, IdAgenda.ToString())
        End Sub

        ''' <summary>Logs a generic action (acao = the action's description, detalhes = free text or JSON).</summary>
        Public Sub GravaLogGeneralizado(IDUtilizador As String, FromMenu As String, Acao As String, Detalhes As String, Utilizador As String)
            ' GetAllLogGenerico later selects these rows by this Acao value, ignoring case.
            Grava(TipoGeral, FromMenu, Acao, Detalhes, IDUtilizador, Utilizador)
        End Sub

        ''' <summary>Logs a product saved with a date outside the agenda's (or plan's) school year.</summary>
        Public Sub GravaLogGravarProdutoComDataForaAnoLetivoAgenda(IDUtilizador As String, FromMenu As String, IdEntidade As Integer, TipoEntidade As String, Mensagem As String, Utilizador As String)
            ' id_referencia is the entity's id. TipoEntidade only labels it in the text.
            Grava(TipoProdutoForaAnoLetivo, FromMenu, "Produto com data fora do ano letivo",
                  String.Format("{0} {1}: {2}", TipoEntidade, IdEntidade, Mensagem), IDUtilizador, Utilizador, IdEntidade.ToString())
        End Sub

        ''' <summary>Logs a synchronisation of consumed meals (SIGE).</summary>
        Public Sub GravaLogSincRefeicoesConsumidas(IDUtilizador As String, FromMenu As String, Detalhes As String, Utilizador As String)
            ' GetSincRefeicoesSIGE reads these rows back in ascending date order.
            Grava(TipoSincRefeicoes, FromMenu, "Sincronização de refeições consumidas", Detalhes, IDUtilizador, Utilizador)
        End Sub

        ''' <summary>Logs the sending (or failure) of an invoicing notice by e-mail.</summary>
        Public Sub GravaLogEmailAvisoFaturacao(IDUtilizador As String, FromMenu As String, Linhas As String, Mensagem As String,
                                               IdsLinhaAg As List(Of Integer), IdAluno As Integer, Processo As String, NomeAluno As String,
                                               Responsavel As String, Email As String, Utilizador As String)
            ' GetLogEmailAvisoFaturacao reads back these exact keys, so both sides must change
            ' together. The ids are joined with "," and no spaces, so {4, 9} becomes "4,9", the
            ' form the reader splits.
            Dim dados As New Dictionary(Of String, String) From {
                {"IdAluno", IdAluno.ToString()}, {"NumProcesso", If(Processo, "")}, {"NomeAluno", If(NomeAluno, "")},
                {"Responsavel", If(Responsavel, "")}, {"Email", If(Email, "")}, {"Linhas", If(Linhas, "")},
                {"IdsLinhaAg", String.Join(",", If(IdsLinhaAg, New List(Of Integer)))}}
            ' Mensagem goes to detalhes, the student id to id_referencia, and the dictionary as
            ' JSON to dados.
            Grava(TipoAvisoFaturacao, FromMenu, "Aviso de faturação para " & Email, Mensagem, IDUtilizador, Utilizador, IdAluno.ToString(),
                  ServiceStack.Text.JsonSerializer.SerializeToString(dados))
        End Sub

        ''' <summary>Logs documents sent by e-mail and returns the saved log.</summary>
        Public Function GravaLogEnvioDocumentoEmail(Documentos As List(Of EnvioDeEmail.DocsEmail), EmailPara As String, Estado As String,
                                                    NIF As String, NomeCliente As String, Erro As String, IDUtilizador As String,
                                                    FromMenu As String, Utilizador As String) As GenericLog(Of EnvioDeEmail)
            ' Data is stamped here with Date.Now and is copied to the wrapper, so Save keeps it
            ' rather than setting its own time.
            Dim modelo As New EnvioDeEmail()
            modelo.Data = Date.Now
            modelo.Documentos = If(Documentos, New List(Of EnvioDeEmail.DocsEmail))
            modelo.EmailPara = EmailPara
            modelo.Estado = Estado
            modelo.NIF = NIF
            modelo.NomeCliente = NomeCliente
            modelo.Erro = Erro
            Dim log As New GenericLog(Of EnvioDeEmail)()
            log.Data = modelo.Data
            log.FromMenu = FromMenu
            log.IDUtilizador = IDUtilizador
            log.Model = modelo
            ' Save stores tipo as the model's type name, "EnvioDeEmail", which equals
            ' TipoEnvioDeEmail. That is how ReadAllEnvioDeEmail finds these rows.
            Save(log, Utilizador)
            Return log
        End Function

        ''' <summary>Saves a generic log. The model is stored as JSON.</summary>
        Public Sub Save(Of T)(log As GenericLog(Of T), Utilizador As String)
            If log Is Nothing Then Exit Sub
            ' An unset date is replaced by the current time. The value is written explicitly to
            ' criado_em below.
            If log.Data = Date.MinValue Then log.Data = Date.Now
            ' GetType(T).Name becomes tipo. For a model type other than EnvioDeEmail, acao is also
            ' just this name, and detalhes and id_referencia stay "".
            Dim tipo = GetType(T).Name
            Dim json = ServiceStack.Text.JsonSerializer.SerializeToString(log.Model)
            Dim acao As String = tipo
            Dim detalhes As String = ""
            Dim ref As String = ""
            ' For e-mail logs, the action text combines recipient and state, detalhes holds the
            ' error, and id_referencia holds the client's NIF.
            If TypeOf log.Model Is EnvioDeEmail Then
                Dim e = CType(CObj(log.Model), EnvioDeEmail)
                acao = "Envio de e-mail para " & e.EmailPara & ": " & e.Estado
                detalhes = If(e.Erro, "")
                ref = e.NIF
            End If
            ' CStr lets IDUtilizador be any type convertible to text. A Nothing value ends up as
            ' "".
            BaseDados.X(_cnn, "INSERT INTO fac_logs (tipo, from_menu, acao, detalhes, id_utilizador, utilizador, id_referencia, dados, criado_em) " &
                    "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
              tipo, If(log.FromMenu, ""), acao, detalhes, If(CStr(log.IDUtilizador), ""), If(Utilizador, ""), If(ref, ""), json, log.Data)
        End Sub

#End Region

#Region "Ler"

        Private Function LerTipo(tipo As String, Optional dataInicio As Date? = Nothing, Optional dataFim As Date? = Nothing) As List(Of RegistoLog)
            ' Without bounds, the range defaults to wide fixed dates that cover all rows. BETWEEN
            ' includes both ends.
            Dim di = If(dataInicio, New Date(1900, 1, 1))
            Dim df = If(dataFim, New Date(2999, 12, 31))
            ' Rows are ordered oldest first, with id breaking ties, so the last element of the
            ' list is the most recent.
            Dim dt = BaseDados.Q(_cnn, "SELECT * FROM fac_logs WHERE tipo = @p0 AND criado_em BETWEEN @p1 AND @p2 ORDER BY criado_em, id", tipo, di, df)
            Return (From r As DataRow In dt.Rows Select RegistoLog.DeLinha(r)).ToList()
        End Function

        ''' <summary>General logs with the given action between the dates (Descricao = the saved details).</summary>
        Public Function GetAllLogGenerico(Acao As String, DataInicio As Date, DataFim As Date) As List(Of RegistoLog)
            ' DataInicio is cut to midnight and DataFim is extended to the last tick of its day,
            ' so both whole days are included whatever their time parts.
            Dim df = DataFim.Date.AddDays(1).AddTicks(-1)
            ' Both sides are upper-cased, so the action match ignores case. A Nothing Acao matches
            ' only rows with an empty action.
            Dim dt = BaseDados.Q(_cnn, "SELECT * FROM fac_logs WHERE tipo = @p0 AND upper(acao) = upper(@p1) AND criado_em BETWEEN @p2 AND @p3 ORDER BY criado_em, id",
                       TipoGeral, If(Acao, ""), DataInicio.Date, df)
            Return (From r As DataRow In dt.Rows Select RegistoLog.DeLinha(r)).ToList()
        End Function

        ''' <summary>Saved SIGE meal synchronisations (the latest has the largest CreatedOn).</summary>
        Public ReadOnly Property GetSincRefeicoesSIGE As List(Of RegistoLog)
            Get
                Return LerTipo(TipoSincRefeicoes)
            End Get
        End Property

        ''' <summary>All logs between the dates, with the user's name read from the users connection.</summary>
        Public Function ReadAll(DataInicio As Date, DataFim As Date, CnnUtilizadores As String) As List(Of LogGeral)
            ' Unlike GetAllLogGenerico, the dates are used exactly as given, and the newest rows
            ' come first.
            Dim dt = BaseDados.Q(_cnn, "SELECT * FROM fac_logs WHERE criado_em BETWEEN @p0 AND @p1 ORDER BY criado_em DESC, id DESC", DataInicio, DataFim)
            ' Distinct non-empty user ids are gathered first so that names are fetched in a single
            ' query.
            Dim ids = (From r As DataRow In dt.Rows Select Val(r, "id_utilizador", "")).Where(Function(x) x <> "").Distinct().ToList()
            Dim nomes = NomesUtilizadores(ids, CnnUtilizadores)
            Dim lista As New List(Of LogGeral)
            For Each r As DataRow In dt.Rows
                Dim reg = RegistoLog.DeLinha(r)
                Dim criadoPor = reg.Utilizador
                ' Name precedence is the name saved in the row, then the name from the users
                ' table, then the raw id.
                If criadoPor = "" Then criadoPor = nomes.ValorOu(reg.IdUtilizador, reg.IdUtilizador)
                Dim lg As New LogGeral()
                Dim detalhe = reg.Descricao
                ' Rows written by Save have empty detalhes unless they hold an e-mail error, so
                ' their JSON in dados is shown instead.
                If detalhe = "" Then detalhe = reg.Dados
                Atribui(lg, "DETALHESLOG", detalhe)
                ' The Log property is handled through reflection. If LogGeral has none, only
                ' DETALHESLOG is filled.
                Dim pLog = lg.GetType().GetProperty("Log")
                If pLog IsNot Nothing Then
                    Dim info = Le(lg, "Log")
                    ' A missing Log object is created only when the property is writable and its
                    ' type is concrete with a parameterless constructor.
                    If info Is Nothing AndAlso pLog.CanWrite AndAlso Not pLog.PropertyType.IsAbstract AndAlso pLog.PropertyType.GetConstructor(Type.EmptyTypes) IsNot Nothing Then
                        info = Activator.CreateInstance(pLog.PropertyType)
                        pLog.SetValue(lg, info)
                    End If
                    Atribui(info, "CreatedOn", reg.CreatedOn)
                    Atribui(info, "CreatedBy", If(criadoPor, ""))
                    Atribui(info, "FromMenu", reg.FromMenu)
                    ' Falls back to tipo when acao is empty.
                    Atribui(info, "ActionDetailsDescription", If(reg.Acao = "", reg.Tipo, reg.Acao))
                End If
                lista.Add(lg)
            Next
            Return lista
        End Function

        ''' <summary>All logged e-mail sends.</summary>
        Public ReadOnly Property ReadAllEnvioDeEmail As List(Of EnvioDeEmail)
            Get
                Dim lista As New List(Of EnvioDeEmail)
                For Each reg In LerTipo(TipoEnvioDeEmail)
                    ' Rows with no JSON are skipped, so the result can be shorter than the number
                    ' of e-mail rows.
                    If reg.Dados = "" Then Continue For
                    Dim e = ServiceStack.Text.JsonSerializer.DeserializeFromString(Of EnvioDeEmail)(reg.Dados)
                    If e Is Nothing Then Continue For
                    ' A model saved without a date takes the row's creation time.
                    If e.Data = Date.MinValue Then e.Data = reg.CreatedOn
                    Atribui(e, "IDUser", reg.IdUtilizador)
                    lista.Add(e)
                Next
                Return lista
            End Get
        End Property

        ''' <summary>Logs of invoicing notices sent by e-mail.</summary>
        Public Function GetLogEmailAvisoFaturacao() As List(Of AvisosFaturacaoEmail)
            Dim lista As New List(Of AvisosFaturacaoEmail)
            For Each reg In LerTipo(TipoAvisoFaturacao)
                Dim dados As Dictionary(Of String, String) = Nothing
                ' Empty or unreadable JSON yields an empty dictionary, so every field below takes
                ' its default, with IdAluno defaulting to "0".
                If reg.Dados <> "" Then dados = ServiceStack.Text.JsonSerializer.DeserializeFromString(Of Dictionary(Of String, String))(reg.Dados)
                If dados Is Nothing Then dados = New Dictionary(Of String, String)
                Dim a As New AvisosFaturacaoEmail()
                Atribui(a, "CriadoEm", reg.CreatedOn)
                Dim pCriadoPor = a.GetType().GetProperty("CriadoPor")
                ' CriadoPor is filled according to its declared type: either a one-item list
                ' holding the saved user name, or the name itself.
                If pCriadoPor IsNot Nothing AndAlso pCriadoPor.PropertyType Is GetType(List(Of String)) Then
                    pCriadoPor.SetValue(a, New List(Of String) From {reg.Utilizador})
                Else
                    Atribui(a, "CriadoPor", reg.Utilizador)
                End If
                Atribui(a, "Detalhes", reg.Descricao)
                Atribui(a, "IdAluno", dados.ValorOu("IdAluno", "0"))
                Atribui(a, "NumProcesso", dados.ValorOu("NumProcesso", ""))
                Atribui(a, "NomeAluno", dados.ValorOu("NomeAluno", ""))
                Atribui(a, "Responsavel", dados.ValorOu("Responsavel", ""))
                Atribui(a, "Email", dados.ValorOu("Email", ""))
                Atribui(a, "FromMenu", reg.FromMenu)
                ' Empty entries are dropped, so "" gives an empty list. A non-numeric entry makes
                ' CInt throw and aborts the whole read.
                Dim ids = dados.ValorOu("IdsLinhaAg", "").Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) CInt(x)).ToList()
                Dim pIds = a.GetType().GetProperty("IdsLinhaAg")
                If pIds IsNot Nothing AndAlso pIds.CanWrite Then
                    ' The ids are converted to whichever of the three list types the property
                    ' declares. Any other property type is left unset.
                    If pIds.PropertyType Is GetType(List(Of Integer)) Then
                        pIds.SetValue(a, ids)
                    ElseIf pIds.PropertyType Is GetType(List(Of String)) Then
                        pIds.SetValue(a, ids.Select(Function(x) x.ToString()).ToList())
                    ElseIf pIds.PropertyType Is GetType(List(Of Long)) Then
                        pIds.SetValue(a, ids.Select(Function(x) CLng(x)).ToList())
                    End If
                End If
                lista.Add(a)
            Next
            Return lista
        End Function

        ''' <summary>Id and name of the users who logged entries of the given types between the dates.</summary>
        Public Function GetDicNomeUtilizador(CnnUtilizadores As String, Tipos As IEnumerable(Of String), DataInicio As Date, DataFim As Date) As Dictionary(Of String, String)
            ' A Nothing Tipos becomes an empty array, which ANY cannot match, so the result is an
            ' empty dictionary.
            Dim lstTipos = If(Tipos, New String() {}).ToArray()
            ' Grouping gives one row per user id, with max(utilizador) choosing a single saved
            ' name. The dates are widened to whole days, as in GetAllLogGenerico.
            Dim dt = BaseDados.Q(_cnn, "SELECT id_utilizador, max(utilizador) AS utilizador FROM fac_logs WHERE tipo = ANY(@p0) AND criado_em BETWEEN @p1 AND @p2 " &
                             "AND id_utilizador <> '' GROUP BY id_utilizador", lstTipos, DataInicio.Date, DataFim.Date.AddDays(1).AddTicks(-1))
            Dim ids = (From r As DataRow In dt.Rows Select Val(r, "id_utilizador", "")).ToList()
            Dim nomes = NomesUtilizadores(ids, CnnUtilizadores)
            Dim dic As New Dictionary(Of String, String)
            For Each r As DataRow In dt.Rows
                Dim id = Val(r, "id_utilizador", "")
                ' Name precedence is the users table, then the name saved in the logs, then the id
                ' itself when both are empty.
                Dim nome = nomes.ValorOu(id, Val(r, "utilizador", ""))
                If nome = "" Then nome = id
                dic(id) = nome
            Next
            Return dic
        End Function

        ''' <summary>User names (table utilizadores of the users connection).</summary>
        Friend Shared Function NomesUtilizadores(ids As IEnumerable(Of String), cnnUtilizadores As String) As Dictionary(Of String, String)
            Dim dic As New Dictionary(Of String, String)
            ' Only numeric ids are looked up, and duplicates are removed. Dictionary keys are the
            ' numbers re-formatted, so an id saved as "07" is stored under "7".
            Dim nums = ids.Where(Function(x) IsNumeric(x)).Select(Function(x) CInt(x)).Distinct().ToArray()
            ' With no numeric ids, no query is made.
            If nums.Length = 0 Then Return dic
            Try
                Dim dt = BaseDados.Q(cnnUtilizadores, "SELECT id, nome FROM utilizadores WHERE id = ANY(@p0)", nums)
                For Each r As DataRow In dt.Rows
                    ' A repeated id in the result simply overwrites the earlier entry.
                    dic(Val(r, "id", 0).ToString()) = Val(r, "nome", "")
                Next
            Catch ex As Npgsql.PostgresException
                ' Without the users table on that connection, the ids stay.
            End Try
            ' A PostgreSQL error returns the dictionary as filled so far, while other exceptions
            ' reach the caller.
            Return dic
        End Function

#End Region

    End Class

End Namespace
