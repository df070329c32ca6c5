' The program's data types: Faturacao.ExternalServices.Domain, the part on the invoicing program's documents (documents and
' lines, history, pending documents, settlements/receipts, payment notes, current account, filters).
' Only the members the screens (src/) use.
Imports System.Collections.Generic
Imports System.Linq
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Documentos

Namespace ExternalServices.Domain

    ''' <summary>
    ''' Document to issue (or issued) in the invoicing program: client, lines, type/series/number, dates, amounts,
    ''' payment method and the references to the agenda and to the source document.
    ''' </summary>
    Public Class Documento
        Public Property IDdoc As String = ""
        Public Property DocGuid As String = ""
        ''' <summary>
        ''' TipoDocumento and TipoDocExterno are separate fields, but the history and pending
        ''' constructors below fill both from the same source type code. The two only differ if a
        ''' caller assigns them separately.
        ''' </summary>
        Public Property TipoDocumento As String = ""
        Public Property TipoDocExterno As String = ""
        ''' <summary>Code of the document type chosen when invoicing (when it differs from TipoDocumento).</summary>
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        ''' <summary>
        ''' Numero is numeric here. The history constructor copies NumDoc directly. The pending
        ''' constructor goes through DocumentosPendentes.NumDoc, which parses a text number and
        ''' yields 0 when the text is not an integer.
        ''' </summary>
        Public Property Numero As Integer
        Public Property AnoEconomico As String = ""
        Public Property Exercicio As String = ""
        ''' <summary>
        ''' DataDoc and DataVencimento take the current date when the object is built. The history
        ''' and pending constructors overwrite both, so a parameterless Documento always starts
        ''' dated today.
        ''' </summary>
        Public Property DataDoc As Date = Date.Today
        Public Property HoraDefinida As Boolean
        Public Property DataVencimento As Date = Date.Today
        ''' <summary>
        ''' DataGravacao and DataAtualizacao are nullable. Only the history constructor fills them.
        ''' A document built from a pending record, or with the other constructors, keeps Nothing in
        ''' both.
        ''' </summary>
        Public Property DataGravacao As Date?
        Public Property DataAtualizacao As Date?
        ''' <summary>
        ''' Cliente starts as an empty DadosCliente instead of Nothing, so code can read Cliente
        ''' members without a null check unless someone assigns Nothing later.
        ''' </summary>
        Public Property Cliente As New DadosCliente
        Public Property NifResponsavel As String = ""
        Public Property LinhasDoc As New List(Of LinhasDocumento)
        ''' <summary>
        ''' TotalDocumento and ValorPendente are Double. The history constructor converts from
        ''' Decimal with CDbl. The pending constructor copies Double values as they are.
        ''' </summary>
        Public Property TotalDocumento As Double
        Public Property ValorPendente As Double
        ''' <summary>
        ''' ValorPagar is a nullable Decimal that no constructor here sets. It stays Nothing until a
        ''' caller assigns it, which is different from an explicit 0.
        ''' </summary>
        Public Property ValorPagar As Decimal?
        Public Property ValorExcesso As Double
        Public Property Anulado As Boolean
        Public Property CAE As String = ""
        Public Property ModoPag As String = ""
        Public Property CondicoesPag As String = ""
        Public Property ContaBanc As String = ""
        Public Property IdBanco As String = ""
        Public Property Obs As String = ""
        Public Property DescricaoDoc As String = ""
        Public Property DescMotivoEs As String = ""
        Public Property CDU_ANO As String = ""
        Public Property CDU_TURMA As String = ""
        Public Property CDU_ENTFINANCEIRA As String = ""
        Public Property EmitirNC As Boolean
        Public Property IdCobrancaBancaria As Integer
        ''' <summary>Agenda (and guardian) the document belongs to.</summary>
        Public Property RefIdAgenda As Integer
        Public Property RefIdResponsavel As Integer
        ''' <summary>Source document (credit/debit notes, reversals).</summary>
        Public Property RefDocOrig As String = ""
        Public Property RefSerieDocOrig As String = ""
        Public Property RefTipoDocOrig As String = ""
        ''' <summary>Is (or produces) a payment note.</summary>
        Public Property NotaPagamento As Boolean
        ''' <summary>
        ''' IdNotaPagto and DescricaoNotaPagto have no initializer, unlike the other string
        ''' properties, so they start as Nothing rather than "". NotaPagamento.GetId and GetNomeDoc
        ''' both map Nothing to "".
        ''' </summary>
        Public Property IdNotaPagto As String
        Public Property DescricaoNotaPagto As String

        ''' <summary>
        ''' The parameterless constructor keeps every default: empty strings, today's dates, an
        ''' empty client and an empty line list.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Nothing for either argument is replaced by a new empty instance, so Cliente and
        ''' LinhasDoc are never Nothing after this constructor. A list that is passed in is stored
        ''' by reference, so the caller and the document share it.
        ''' </summary>
        Public Sub New(Cliente As DadosCliente, LinhasDoc As List(Of LinhasDocumento))
            Me.Cliente = If(Cliente, New DadosCliente)
            Me.LinhasDoc = If(LinhasDoc, New List(Of LinhasDocumento))
        End Sub

        ''' <summary>Document from its record in the invoicing program's history.</summary>
        Public Sub New(Hist As DocumentosHistorico)
            ' With no history record, the constructor returns early and the object keeps its
            ' defaults, the same as with the parameterless constructor.
            If Hist Is Nothing Then Exit Sub
            IDdoc = Hist.Iddoc
            TipoDocumento = Hist.TipoDoc
            TipoDocExterno = Hist.TipoDoc
            Serie = Hist.Serie
            Numero = Hist.NumDoc
            DataDoc = Hist.DataDoc
            DataVencimento = Hist.DataVenc
            DataGravacao = Hist.DataIntroducao
            DataAtualizacao = Hist.DataUltimaActualizacao
            ' The history amounts are Decimal and the Documento fields are Double, so CDbl
            ' converts them. The pending constructor needs no conversion because its source fields
            ' are already Double.
            TotalDocumento = CDbl(Hist.ValorTotal)
            ValorPendente = CDbl(Hist.ValorPendente)
            Anulado = Hist.Anulado
            ModoPag = Hist.ModoPag
            CondicoesPag = Hist.CondPag
            CAE = Hist.CAE
            ' A new DadosCliente replaces the default one. The single history NIF goes into both
            ' Nif and NIFFaturacao. Other client fields keep the DadosCliente defaults, and
            ' CondicoesPag, CAE and the dates above are only filled from history.
            Cliente = New DadosCliente With {.CodEntidade = Hist.Entidade, .Nome = Hist.NomeEnt, .Nif = Hist.NIF, .NIFFaturacao = Hist.NIF}
        End Sub

        ''' <summary>Document from a pending document.</summary>
        Public Sub New(Pend As DocumentosPendentes)
            ' With no pending record, the constructor returns early and keeps every default.
            If Pend Is Nothing Then Exit Sub
            IDdoc = Pend.IdDoc
            TipoDocumento = Pend.TipoDoc
            TipoDocExterno = Pend.TipoDoc
            Serie = Pend.Serie
            ' Pend.NumDoc parses the pending record's text number. For example, "15" gives 15, and
            ' "" or "A15" gives 0, so a non-numeric number silently becomes document 0.
            Numero = Pend.NumDoc
            DataDoc = Pend.DataDoc
            DataVencimento = Pend.DataVenc
            ' The pending constructor fills only these fields, the dates, ModoPag and the client.
            ' Anulado stays False, CondicoesPag and CAE stay "", and DataGravacao and
            ' DataAtualizacao stay Nothing.
            TotalDocumento = Pend.Total
            ValorPendente = Pend.Pendente
            ModoPag = Pend.ModoPag
            ' As in the history constructor, the one pending NIF fills both Nif and NIFFaturacao.
            Cliente = New DadosCliente With {.CodEntidade = Pend.CodEntidade, .Nome = Pend.NomeCliente, .Nif = Pend.Nif, .NIFFaturacao = Pend.Nif}
        End Sub
    End Class

    ''' <summary>Line of a document.</summary>
    Public Class LinhasDocumento
        Public Property IDDoc As String = ""
        Public Property Referencia As String = ""
        Public Property Descricao As String = ""
        ''' <summary>Unit price before discount.</summary>
        Public Property PrSD As Double
        ''' <summary>
        ''' Quantidade defaults to 1, so a line built with the parameterless constructor counts as
        ''' one unit until a quantity is set.
        ''' </summary>
        Public Property Quantidade As Decimal = 1
        Public Property Desconto As Double
        ''' <summary>
        ''' Iva is Double and TaxaIva is Decimal. The full constructor fills both from the same
        ''' Integer argument.
        ''' </summary>
        Public Property Iva As Double
        Public Property TaxaIva As Decimal
        Public Property CodigoIva As String = ""
        Public Property IvaIncluido As Boolean
        Public Property Valor As Decimal
        ''' <summary>Text-only line (no amount).</summary>
        Public Property LinhaComentario As Boolean
        ''' <summary>Agenda line that this line invoices (or credits).</summary>
        Public Property RefLinhaAgenda As LinhaAgenda

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Iva arrives as an Integer, so only whole rates pass through this constructor. For
        ''' example, 23 becomes Iva 23.0 and TaxaIva 23D. Quantidade and Valor arrive as Double and
        ''' go through CDec, which throws OverflowException for values outside the Decimal range.
        ''' IDDoc, CodigoIva, LinhaComentario and RefLinhaAgenda keep their defaults.
        ''' </summary>
        Public Sub New(Referencia As String, Descricao As String, PrSD As Double, Iva As Integer, Desconto As Double, Quantidade As Double,
                       IvaIncluido As Boolean, Valor As Double)
            Me.Referencia = Referencia
            Me.Descricao = Descricao
            Me.PrSD = PrSD
            Me.Iva = Iva
            Me.TaxaIva = Iva
            Me.Desconto = Desconto
            Me.Quantidade = CDec(Quantidade)
            Me.IvaIncluido = IvaIncluido
            Me.Valor = CDec(Valor)
        End Sub
    End Class

    ''' <summary>Identification of a document (for e-mailing and printing).</summary>
    Public Class DocumentoGeral
        ''' <summary>
        ''' DocumentoGeral keeps the document number as text. The full constructor accepts any
        ''' number type and turns it into a string.
        ''' </summary>
        Public Property ExternalIDdoc As String = ""
        Public Property CodEntidade As String = ""
        Public Property NomeEntidade As String = ""
        Public Property NIFEntidade As String = ""
        Public Property TipoDoc As String = ""
        Public Property TipoDocExternal As String = ""
        Public Property Serie As String = ""
        Public Property Numero As String = ""
        Public Property NotaPagamento As Boolean

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Numero is Object, so callers can pass an Integer or a String. Nothing becomes "", and
        ''' anything else goes through ToString, so 15 gives "15". The string arguments are stored
        ''' as passed, including Nothing.
        ''' </summary>
        Public Sub New(ExternalIDdoc As String, CodEntidade As String, NomeEntidade As String, NIFEntidade As String, TipoDoc As String,
                       TipoDocExternal As String, Serie As String, Numero As Object, NotaPagamento As Boolean)
            Me.ExternalIDdoc = ExternalIDdoc
            Me.CodEntidade = CodEntidade
            Me.NomeEntidade = NomeEntidade
            Me.NIFEntidade = NIFEntidade
            Me.TipoDoc = TipoDoc
            Me.TipoDocExternal = TipoDocExternal
            Me.Serie = Serie
            Me.Numero = If(Numero Is Nothing, "", Numero.ToString)
            Me.NotaPagamento = NotaPagamento
        End Sub

    End Class

    ''' <summary>Document as it is in the invoicing program's history.</summary>
    Public Class DocumentosHistorico
        Public Property Iddoc As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property NumDoc As Integer
        Public Property DataDoc As Date
        Public Property DataVenc As Date
        ''' <summary>
        ''' DataLiq, DataDoc and DataVenc are non-nullable Dates, so a record whose dates were never
        ''' set holds Date.MinValue rather than Nothing.
        ''' </summary>
        Public Property DataLiq As Date
        Public Property DataIntroducao As Date?
        Public Property DataUltimaActualizacao As Date?
        Public Property Entidade As String = ""
        Public Property NomeEnt As String = ""
        Public Property NIF As String = ""
        ''' <summary>
        ''' ValorTotal and ValorPendente are Decimal, while ValorAPagar is Double. Documento's
        ''' history constructor converts the first two to Double.
        ''' </summary>
        Public Property ValorTotal As Decimal
        Public Property ValorPendente As Decimal
        Public Property ValorAPagar As Double
        Public Property Anulado As Boolean
        Public Property ModoPag As String = ""
        Public Property CondPag As String = ""
        Public Property CAE As String = ""
        Public Property ReferenciaMB As String = ""
        Public Property Incobravel As Boolean

        ''' <summary>Name of the document, e.g. "FA 2024/15".</summary>
        Public Function GetNomeDoc() As String
            ' NumDoc is an Integer joined by string concatenation. An unset number shows as "0",
            ' and an empty Serie leaves a blank before the slash, as in "FA /15".
            Return TipoDoc & " " & Serie & "/" & NumDoc
        End Function
    End Class

    ''' <summary>A client's pending (owed) document.</summary>
    Public Class DocumentosPendentes
        Public Property IdDoc As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        ''' <summary>
        ''' Numero is text here. The NumDoc property below is the integer view of it that
        ''' Documento's pending constructor uses.
        ''' </summary>
        Public Property Numero As String = ""
        Public Property Documento As String = ""
        Public Property DataDoc As Date
        Public Property DataVenc As Date
        Public Property CodEntidade As String = ""
        Public Property Nif As String = ""
        Public Property NomeCliente As String = ""
        Public Property NomeEmpresa As String = ""
        Public Property NumProcesso As String = ""
        Public Property Total As Double
        Public Property Pendente As Double
        Public Property ValorAPagar As Double
        Public Property ValorARegularizar As Double
        Public Property ModoPag As String = ""
        Public Property Incobravel As Boolean

        ''' <summary>
        ''' Integer.TryParse puts 0 in n when parsing fails, and its Boolean result is ignored.
        ''' Nothing, "", "A15" and "15.0" all give 0, while " 15 " gives 15 because surrounding
        ''' white space is allowed.
        ''' </summary>
        Public ReadOnly Property NumDoc As Integer
            Get
                Dim n As Integer
                Integer.TryParse(Numero, n)
                Return n
            End Get
        End Property

        ''' <summary>
        ''' The custom pattern gives a two-digit day and month and a four-digit year, joined by
        ''' literal hyphens. The order is fixed whatever the culture's usual date layout is.
        ''' </summary>
        Public ReadOnly Property DataDocStr As String
            Get
                Return DataDoc.ToString("dd-MM-yyyy")
            End Get
        End Property

        ''' <summary>
        ''' DataVenc uses the same fixed pattern as DataDocStr, so both columns sort and compare as
        ''' the same text form.
        ''' </summary>
        Public ReadOnly Property DataVencStr As String
            Get
                Return DataVenc.ToString("dd-MM-yyyy")
            End Get
        End Property
    End Class

    ''' <summary>Line of a document (pending or from the history).</summary>
    Public Class LinhaPendentes
        ''' <summary>
        ''' Unlike LinhasDocumento, every identifying field here, including NumDoc, is text, and the
        ''' amounts are Double.
        ''' </summary>
        Public Property IdDoc As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property NumDoc As String = ""
        Public Property Entidade As String = ""
        Public Property NIF As String = ""
        Public Property Referencia As String = ""
        Public Property Descricao As String = ""
        Public Property TaxaIva As Double
        Public Property ValorIva As Double
        Public Property TotalLinha As Double
        Public Property ValorTotal As Double
    End Class

    ''' <summary>Line of a receipt: the settled document and the amounts.</summary>
    Public Class LinhasLiquidacao
        ''' <summary>
        ''' LinhasLiquidacao pairs a receipt (the Recibo fields) with one document it settles (the
        ''' Orig fields). Each pair gets its own name builder below.
        ''' </summary>
        Public Property IdLinha As Integer
        Public Property IdRecibo As String = ""
        Public Property TipoDocRecibo As String = ""
        Public Property SerieRecibo As String = ""
        Public Property NumRecibo As String = ""
        Public Property DataRecibo As Date
        Public Property Entidade As String = ""
        ''' <summary>Settled document.</summary>
        Public Property IdDoc As String = ""
        Public Property TipoDocOrig As String = ""
        Public Property SerieOrig As String = ""
        Public Property NumDocOrig As String = ""
        Public Property ValorPendente As Double
        Public Property ValorRecebido As Double
        Public Property ValorRecibo As Double

        ''' <summary>
        ''' All three parts are strings and are joined as they are, so empty parts leave blanks. For
        ''' example, empty Serie and number give "FA /".
        ''' </summary>
        Public Function GetNomeDocOrig() As String
            Return TipoDocOrig & " " & SerieOrig & "/" & NumDocOrig
        End Function

        ''' <summary>
        ''' GetNomeDocRecibo is a read-only property despite its Get prefix, so callers use it
        ''' without parentheses. It uses the same "type series/number" layout as GetNomeDocOrig.
        ''' </summary>
        Public ReadOnly Property GetNomeDocRecibo As String
            Get
                Return TipoDocRecibo & " " & SerieRecibo & "/" & NumRecibo
            End Get
        End Property
    End Class

    ''' <summary>Settlement document (receipt) to cancel or reverse.</summary>
    Public Class DocumentoLiquidacao
        ''' <summary>
        ''' DocumentoLiquidacao keeps the number as an Integer and the total as a Double, like
        ''' Documento, rather than the text numbers used by Recibos.
        ''' </summary>
        Public Property IDdoc As String = ""
        Public Property TipoDocumento As String = ""
        Public Property Serie As String = ""
        Public Property Numero As Integer
        Public Property DataDoc As Date
        Public Property DescricaoDoc As String = ""
        Public Property TotalDocumento As Double
    End Class

    ''' <summary>Receipt (or a receipt on hold, with an empty Id).</summary>
    Public Class Recibos
        Public Property Id As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property Numero As String = ""
        Public Property NifEntidade As String = ""
        Public Property DataDoc As Date
        Public Property DescricaoDoc As String = ""
        Public Property Total As Double

        ''' <summary>
        ''' GetTotal returns Total unchanged.
        ''' </summary>
        Public Function GetTotal() As Double
            Return Total
        End Function
    End Class

    ''' <summary>
    ''' Payment note: a request to pay a document (the reference document), with the linked documents.
    ''' The note is identified by the document it refers to.
    ''' </summary>
    Public Class NotaPagamento

        ''' <summary>Document linked to a payment note.</summary>
        Public Class DocumentoAssociado
            Public Property IdDoc As String = ""
            Public Property TipoDoc As String = ""
            Public Property TipoDocExt As String = ""
            Public Property Serie As String = ""
            Public Property Numero As String = ""
            Public Property NomeDocumento As String = ""
            Public Property Entidade As String = ""
            Public Property NomeEntidade As String = ""
            Public Property NIFEntidade As String = ""
            Public Property Valor As Decimal
        End Class

        ''' <summary>
        ''' The full constructor copies IDReferencia into RefIDdoc as well, so the note's identifier
        ''' and its reference document start equal.
        ''' </summary>
        Public Property IDReferencia As String = ""
        Public Property DataNota As Date
        Public Property ValorPagar As Decimal
        Public Property NomeCliente As String = ""
        Public Property NomeDoc As String = ""
        Public Property CodigoCli As String = ""
        Public Property NifFaturacao As String = ""
        Public Property Entidade As String = ""
        Public Property Referencia As String = ""
        Public Property CreatedOn As Date
        ''' <summary>Reference document.</summary>
        Public Property RefIDdoc As String = ""
        Public Property RefTipoDoc As String = ""
        Public Property RefSerieDoc As String = ""
        ''' <summary>
        ''' RefNumDoc is an Integer and stays 0 when the constructor is given a value that is not
        ''' numeric.
        ''' </summary>
        Public Property RefNumDoc As Integer
        ''' <summary>
        ''' Documentos starts as an empty list. The full constructor also replaces Nothing with an
        ''' empty list, so the collection is never Nothing after construction unless assigned later.
        ''' </summary>
        Public Property Documentos As New List(Of DocumentoAssociado)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The nullable arguments get fallbacks: DataNota falls back to today, ValorPagar to 0 and
        ''' CreatedOn to the current date and time. For RefNumDoc, IsNumeric guards CInt. "15" gives
        ''' 15, while Nothing or "abc" gives 0. A fractional text is rounded to even by CInt, so
        ''' "2.5" gives 2 and "3.5" gives 4. A numeric text beyond the Integer range makes CInt
        ''' throw OverflowException.
        ''' </summary>
        Public Sub New(IDReferencia As String, DataNota As Date?, ValorPagar As Decimal?, NomeCliente As String, NomeDoc As String,
                       CodigoCli As String, RefTipoDoc As String, RefSerieDoc As String, RefNumDoc As Object, NifFaturacao As String,
                       CreatedOn As Date?, Entidade As String, Referencia As String, Documentos As List(Of DocumentoAssociado))
            Me.IDReferencia = IDReferencia
            Me.RefIDdoc = IDReferencia
            Me.DataNota = If(DataNota, Date.Today)
            Me.ValorPagar = If(ValorPagar, 0D)
            Me.NomeCliente = NomeCliente
            Me.NomeDoc = NomeDoc
            Me.CodigoCli = CodigoCli
            Me.RefTipoDoc = RefTipoDoc
            Me.RefSerieDoc = RefSerieDoc
            Me.RefNumDoc = If(IsNumeric(RefNumDoc), CInt(RefNumDoc), 0)
            Me.NifFaturacao = NifFaturacao
            Me.CreatedOn = If(CreatedOn, Date.Now)
            Me.Entidade = Entidade
            Me.Referencia = Referencia
            ' A list that is passed in is stored by reference, so the caller's list and the note's
            ' Documentos are the same object.
            Me.Documentos = If(Documentos, New List(Of DocumentoAssociado))
        End Sub

        ''' <summary>Identifier of the payment note of the given document.</summary>
        Public Shared Function GetId(IdDoc As String) As String
            ' The note identifier is the document identifier with surrounding white space removed.
            ' Nothing gives "", and "  ABC " gives "ABC".
            Return If(IdDoc, "").Trim()
        End Function

        ''' <summary>Name of the payment note from the document's name ("NP " in front, if it lacks it).</summary>
        Public Shared Function GetNomeDoc(Documento As String) As String
            ' The name is trimmed first. An empty result is returned without a prefix, and a name
            ' that already starts with "NP " in any letter case is returned as it is. For example,
            ' " FA 2024/15 " gives "NP FA 2024/15", and "np FA 2024/15" stays unchanged, so
            ' calling the function twice does not add a second prefix.
            Dim Nome = If(Documento, "").Trim()
            If Nome = "" OrElse Nome.StartsWith("NP ", StringComparison.OrdinalIgnoreCase) Then Return Nome
            Return "NP " & Nome
        End Function
    End Class

    ''' <summary>Movement of a client's current account.</summary>
    Public Class ContaCorrente
        Public Property CodEntidade As String = ""
        Public Property NifCliente As String = ""
        Public Property NomeCliente As String = ""
        Public Property IdDoc As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property Numero As String = ""
        Public Property Documento As String = ""
        ''' <summary>
        ''' DataDoc is nullable here, unlike the other document types. A movement can carry no date,
        ''' and callers must handle Nothing.
        ''' </summary>
        Public Property DataDoc As Date?
        ''' <summary>
        ''' Debito, Credito, Saldo and Pendente are plain stored Decimals. Nothing in this class
        ''' derives Saldo from the other amounts.
        ''' </summary>
        Public Property Debito As Decimal
        Public Property Credito As Decimal
        Public Property Saldo As Decimal
        Public Property Pendente As Decimal
        Public Property Incobravel As Boolean
        ''' <summary>Document of the movement.</summary>
        Public Property IdentDoc As New InfoDocGerado
    End Class

    ''' <summary>Document of the current-account statement.</summary>
    Public Class ExtratoDocumentosContaCorrente
        Public Property IdDoc As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property Numero As String = ""
        Public Property Documento As String = ""
        Public Property CodEntidade As String = ""
        Public Property Nif As String = ""
        Public Property NIFFaturacao As String = ""
        Public Property NomeCliente As String = ""
        Public Property DataDoc As Date
        Public Property DataVenc As Date
        ''' <summary>
        ''' DataLiq is a non-nullable Date, so a statement document with no settlement holds
        ''' Date.MinValue unless a value is assigned.
        ''' </summary>
        Public Property DataLiq As Date
        Public Property Total As Double
        Public Property Pendente As Double
        Public Property Anulado As Boolean
        Public Property Incobravel As Boolean
        Public Property ReferenciaMB As String = ""
    End Class

    ''' <summary>Filter for the invoicing program's document queries.</summary>
    Public Class DadosFiltro

        ''' <summary>Date the period applies to.</summary>
        Public Enum DataPesquisa
            ''' <summary>
            ''' DataDocumento and DataDoc share the value 0, so they are two names for one member.
            ''' Comparisons cannot tell them apart, and the default TipoData equals both.
            ''' </summary>
            DataDocumento = 0
            DataDoc = 0
            DataLiq = 1
            DataRecibo = 2
        End Enum

        ''' <summary>Entity (client) codes; empty: all.</summary>
        Public Property Entidades As New List(Of String)
        ''' <summary>Document identifiers; empty: all.</summary>
        Public Property LstIdsDoc As New List(Of String)
        ''' <summary>Document type codes; empty: all.</summary>
        Public Property TiposDoc As New List(Of String)
        ''' <summary>
        ''' DataInicio and DataFim stay Nothing unless one of the date-taking constructors, or a
        ''' caller, sets them.
        ''' </summary>
        Public Property DataInicio As Date?
        Public Property DataFim As Date?
        Public Property TipoData As DataPesquisa = DataPesquisa.DataDocumento
        ''' <summary>Leaves out cancelled documents.</summary>
        Public Property ApenasNaoAnulados As Boolean

        ''' <summary>
        ''' The parameterless filter has empty lists, no dates, DataDocumento as the date kind, and
        ''' cancelled documents included.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Only the identifier list is set. Nothing becomes an empty list, and a list that is
        ''' passed in is stored by reference.
        ''' </summary>
        Public Sub New(LstIdsDoc As List(Of String))
            Me.LstIdsDoc = If(LstIdsDoc, New List(Of String))
        End Sub

        ''' <summary>
        ''' Each list argument that is Nothing becomes a new empty list, so all three list
        ''' properties are non-Nothing after this constructor. Lists that are passed in are shared
        ''' with the caller.
        ''' </summary>
        Public Sub New(Entidades As List(Of String), ApenasNaoAnulados As Boolean, TiposDoc As List(Of String), LstIdsDoc As List(Of String))
            Me.Entidades = If(Entidades, New List(Of String))
            Me.ApenasNaoAnulados = ApenasNaoAnulados
            Me.TiposDoc = If(TiposDoc, New List(Of String))
            Me.LstIdsDoc = If(LstIdsDoc, New List(Of String))
        End Sub

        ''' <summary>
        ''' Chains to the four-argument constructor with Nothing for the types and identifiers, so
        ''' both become empty lists. The non-nullable dates are then stored as nullable values, and
        ''' TipoData stays DataDocumento.
        ''' </summary>
        Public Sub New(Entidades As List(Of String), DataInicio As Date, DataFim As Date, ApenasNaoAnulados As Boolean)
            Me.New(Entidades, ApenasNaoAnulados, Nothing, Nothing)
            Me.DataInicio = DataInicio
            Me.DataFim = DataFim
        End Sub

        ''' <summary>
        ''' Chains first so the lists are normalized, then sets the period and the date kind.
        ''' Leaving TipoData out gives DataDocumento. The two dates are stored without being ordered
        ''' or checked against each other.
        ''' </summary>
        Public Sub New(Entidades As List(Of String), DataInicio As Date, DataFim As Date, ApenasNaoAnulados As Boolean, TiposDoc As List(Of String),
                       LstIdsDoc As List(Of String), Optional TipoData As DataPesquisa = DataPesquisa.DataDocumento)
            Me.New(Entidades, ApenasNaoAnulados, TiposDoc, LstIdsDoc)
            Me.DataInicio = DataInicio
            Me.DataFim = DataFim
            Me.TipoData = TipoData
        End Sub
    End Class

    ''' <summary>Registered sales document with the agenda lines it invoices.</summary>
    Public Class DocumentoLinhaAgenda
        Public Property Doc As DocumentoDeVenda
        Public Property LinhasAg As List(Of LinhaAgenda)

        ''' <summary>
        ''' Doc is stored even when it is Nothing. Only LinhasAg is replaced by an empty list when
        ''' it is missing.
        ''' </summary>
        Public Sub New(Doc As DocumentoDeVenda, LinhasAg As List(Of LinhaAgenda))
            Me.Doc = Doc
            Me.LinhasAg = If(LinhasAg, New List(Of LinhaAgenda))
        End Sub
    End Class

    ''' <summary>Generated document (for printing, sending and logging).</summary>
    Public Class InfoDocGerado
        ''' <summary>
        ''' InfoDocGerado keeps the number as text. ContaCorrente creates an empty instance of it
        ''' for each movement.
        ''' </summary>
        Public Property IDdoc As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property Numero As String = ""
        Public Property CodigoEntidade As String = ""
        Public Property NifEntidade As String = ""
        Public Property NomeCliente As String = ""
    End Class

    ''' <summary>Result of issuing a document (for the invoicing results list).</summary>
    Public Class ResultadosFaturacao
        Public Property Produto As String = ""
        Public Property DescricaoProd As String = ""
        ''' <summary>
        ''' Sucesso defaults to False, so a result reads as failed until it is set explicitly.
        ''' </summary>
        Public Property Sucesso As Boolean
        Public Property Mensagem As String = ""
        Public Property Entidade As String = ""
        Public Property Nif As String = ""
        Public Property Documento As String = ""
        Public Property IdDoc As String = ""
        Public Property TipoDoc As String = ""
        ''' <summary>
        ''' Numero is an Integer here, while Documento, Serie and the type fields are text.
        ''' </summary>
        Public Property Numero As Integer
        Public Property Serie As String = ""
        Public Property CodEntidade As String = ""
        Public Property TipoDocExtenal As String = ""
    End Class

    ''' <summary>Result of a request on a document.</summary>
    Public Class DocRequestInfo
        Public Property IDdoc As String = ""
        Public Property LinhaAgGuid As String = ""
        Public Property Mensagem As String = ""
    End Class

    ''' <summary>Result of sending documents by e-mail.</summary>
    Public Class DetalhesEnvioDocEmail
        Public Property NumEnvios As Integer
        ''' <summary>
        ''' Erros starts as an empty list, but the property is settable, so it can later hold
        ''' Nothing.
        ''' </summary>
        Public Property Erros As New List(Of String)

        ''' <summary>
        ''' Checks for Nothing before Count, so a list assigned Nothing reports False instead of
        ''' throwing. An empty list also reports False.
        ''' </summary>
        Public ReadOnly Property TemErros As Boolean
            Get
                Return Erros IsNot Nothing AndAlso Erros.Count > 0
            End Get
        End Property
    End Class

    ''' <summary>Line of the VAT map.</summary>
    Public Class MapaIva
        Public Property TipoDoc As String = ""
        Public Property DescTipoDoc As String = ""
        Public Property CodIva As String = ""
        ''' <summary>
        ''' TaxaIva is Double while every amount in the map is Decimal, so mixing the rate with an
        ''' amount needs a conversion.
        ''' </summary>
        Public Property TaxaIva As Double
        Public Property Incidencia As Decimal
        Public Property ValorIva As Decimal
        Public Property ValorIvaEmCaixa As Decimal
        Public Property Vendas As Decimal
        Public Property Servicos As Decimal
        Public Property Adiantamentos As Decimal
        Public Property Portes As Decimal
        Public Property Outros As Decimal
        Public Property DescontoF As Decimal
    End Class

    ''' <summary>Period between two dates.</summary>
    Public Class PeriodoDatas
        Public Property DataInicio As Date
        Public Property DataFim As Date

        ''' <summary>
        ''' Both dates are stored as given. The constructor does not check that DataInicio comes
        ''' before DataFim.
        ''' </summary>
        Public Sub New(DataInicio As Date, DataFim As Date)
            Me.DataInicio = DataInicio
            Me.DataFim = DataFim
        End Sub
    End Class

End Namespace
