' The program's data types: Faturacao.DBASE.Models.Documentos (local record of the documents issued in the invoicing
' program: sales, settlements (receipts), current-account pending documents, links to agendas). Only the members the screens use.
Imports System.Collections.Generic
Imports Faturacao.ExternalServices.Domain

Namespace DBASE.Models.Documentos

    ''' <summary>Sale type of a document (monthly fees or other sales).</summary>
    Public Enum TipoVendaEnum
        ''' <summary>
        ''' Outras is 0, the default of any enum field, so a DocumentoDeVenda whose TipoVenda is
        ''' never set counts as other sales.
        ''' </summary>
        Outras = 0
        Mensalidade = 1
        Novas_Mensalidades = 2
    End Enum

    ''' <summary>
    ''' Sales document (invoice, invoice-receipt, credit/debit note, ...) issued and linked to an agenda.
    ''' </summary>
    Public Class DocumentoDeVenda
        ''' <summary>
        ''' Local record id, distinct from ExternalIDdoc.
        ''' </summary>
        Public Property ID As Integer
        ''' <summary>The document's identifier in the invoicing program.</summary>
        Public Property ExternalIDdoc As String = ""
        Public Property CodEntidade As String = ""
        Public Property NomeEntidade As String = ""
        Public Property NIFEntidade As String = ""
        ''' <summary>Document type code (internal).</summary>
        Public Property TipoDoc As String = ""
        ''' <summary>Document type code in the invoicing program.</summary>
        Public Property TipoDocExternal As String = ""
        Public Property Serie As String = ""
        Public Property Numero As String = ""
        ''' <summary>
        ''' Nullable: the constructor stores Nothing instead of Date.MinValue, so Nothing here means
        ''' the document has no date; DataVencimento follows the same rule.
        ''' </summary>
        Public Property DataDocumento As Date?
        Public Property DataVencimento As Date?
        Public Property ValorTotal As Double
        Public Property Anulado As Boolean
        Public Property CAE As String = ""
        Public Property LinhaGuid As String = ""
        Public Property ModoPag As String = ""
        Public Property CondicoesPag As String = ""
        Public Property CreatedOnExternal As Date?
        Public Property ModifiedOnExternal As Date?
        Public Property IdAgenda As Integer
        Public Property CDU_ANO As String = ""
        Public Property CDU_TURMA As String = ""
        ''' <summary>
        ''' Marks a sales document that is a payment note.
        ''' </summary>
        Public Property NotaPagamento As Boolean
        ''' <summary>
        ''' The full constructor sets neither TipoVenda nor CreatedOn, so after it they hold Outras
        ''' and Date.MinValue until assigned.
        ''' </summary>
        Public Property TipoVenda As TipoVendaEnum
        Public Property CreatedOn As Date

        ''' <summary>Same as TipoDoc.</summary>
        Public ReadOnly Property CodTipoDoc As String
            Get
                Return TipoDoc
            End Get
        End Property

        ''' <summary>Description of the document, e.g. "FT 2024/15".</summary>
        Public ReadOnly Property Descr As String
            Get
                ' Computed on each read from TipoDoc, Serie and Numero, so it reflects later
                ' changes to them.
                Return GetDescricaoDoc()
            End Get
        End Property

        ''' <summary>
        ''' Gives the same text as Descr.
        ''' </summary>
        Public ReadOnly Property Descricao As String
            Get
                Return GetDescricaoDoc()
            End Get
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Numero, CondicoesPag, CDU_ANO and CDU_TURMA take Object so that database values of any
        ''' type, or Nothing, can be passed; they are stored as text.
        ''' </summary>
        Public Sub New(ID As Integer, ExternalIDdoc As String, CodEntidade As String, NomeEntidade As String, NIFEntidade As String,
                       TipoDoc As String, TipoDocExternal As String, Serie As String, Numero As Object, DataDocumento As Date?,
                       DataVencimento As Date?, ValorTotal As Double, Anulado As Boolean, CAE As String, LinhaGuid As String,
                       ModoPag As String, CondicoesPag As Object, CreatedOnExternal As Date?, ModifiedOnExternal As Date?,
                       IdAgenda As Integer, CDU_ANO As Object, CDU_TURMA As Object, NotaPagamento As Boolean)
            Me.ID = ID
            Me.ExternalIDdoc = ExternalIDdoc
            Me.CodEntidade = CodEntidade
            Me.NomeEntidade = NomeEntidade
            Me.NIFEntidade = NIFEntidade
            Me.TipoDoc = TipoDoc
            Me.TipoDocExternal = TipoDocExternal
            Me.Serie = Serie
            ' Nothing becomes an empty string and anything else its ToString, so 15 gives "15".
            Me.Numero = If(Numero Is Nothing, "", Numero.ToString)
            ' Date.MinValue turns into Nothing here, as with every date of this constructor.
            Me.DataDocumento = SemDataMinima(DataDocumento)
            Me.DataVencimento = SemDataMinima(DataVencimento)
            Me.ValorTotal = ValorTotal
            Me.Anulado = Anulado
            Me.CAE = CAE
            Me.LinhaGuid = LinhaGuid
            Me.ModoPag = ModoPag
            Me.CondicoesPag = If(CondicoesPag Is Nothing, "", CondicoesPag.ToString)
            Me.CreatedOnExternal = SemDataMinima(CreatedOnExternal)
            Me.ModifiedOnExternal = SemDataMinima(ModifiedOnExternal)
            Me.IdAgenda = IdAgenda
            Me.CDU_ANO = If(CDU_ANO Is Nothing, "", CDU_ANO.ToString)
            Me.CDU_TURMA = If(CDU_TURMA Is Nothing, "", CDU_TURMA.ToString)
            Me.NotaPagamento = NotaPagamento
        End Sub

        ''' <summary>
        ''' Joins type, series and number as "type series/number": TipoDoc FT, Serie 2024 and Numero
        ''' 15 give "FT 2024/15"; with all three empty the result is " /".
        ''' </summary>
        Public Function GetDescricaoDoc() As String
            Return TipoDoc & " " & Serie & "/" & Numero
        End Function

        ''' <summary>Date.MinValue means no date.</summary>
        Friend Shared Function SemDataMinima(Data As Date?) As Date?
            ' Only the exact Date.MinValue becomes Nothing; any other date, and Nothing itself, is
            ' returned as given. It is Friend and Shared so the other document classes in this
            ' file can reuse it.
            If Data.HasValue AndAlso Data.Value = Date.MinValue Then Return Nothing
            Return Data
        End Function
    End Class

    ''' <summary>
    ''' Current-account pending document (debts that do not come from agendas: debit notes, advances, ...).
    ''' </summary>
    Public Class DocumentoPendenteCC
        ''' <summary>
        ''' Has the same fields as DocumentoDeVenda, without the school-year, class, payment-note,
        ''' sale-type and creation-date fields.
        ''' </summary>
        Public Property ID As Integer
        Public Property ExternalIDdoc As String = ""
        Public Property CodEntidade As String = ""
        Public Property NomeEntidade As String = ""
        Public Property NIFEntidade As String = ""
        Public Property TipoDoc As String = ""
        Public Property TipoDocExternal As String = ""
        Public Property Serie As String = ""
        Public Property Numero As String = ""
        Public Property DataDocumento As Date?
        Public Property DataVencimento As Date?
        Public Property ValorTotal As Double
        Public Property Anulado As Boolean
        Public Property CAE As String = ""
        Public Property LinhaGuid As String = ""
        Public Property ModoPag As String = ""
        Public Property CondicoesPag As String = ""
        Public Property CreatedOnExternal As Date?
        Public Property ModifiedOnExternal As Date?
        Public Property IdAgenda As Integer

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Applies the same conversions as the DocumentoDeVenda constructor: text for the Object
        ''' values and Nothing for Date.MinValue dates.
        ''' </summary>
        Public Sub New(ID As Integer, ExternalIDdoc As String, CodEntidade As String, NomeEntidade As String, NIFEntidade As String,
                       TipoDoc As String, TipoDocExternal As String, Serie As String, Numero As Object, DataDocumento As Date?,
                       DataVencimento As Date?, ValorTotal As Double, Anulado As Boolean, CAE As String, LinhaGuid As String,
                       ModoPag As String, CondicoesPag As Object, CreatedOnExternal As Date?, ModifiedOnExternal As Date?, IdAgenda As Integer)
            Me.ID = ID
            Me.ExternalIDdoc = ExternalIDdoc
            Me.CodEntidade = CodEntidade
            Me.NomeEntidade = NomeEntidade
            Me.NIFEntidade = NIFEntidade
            Me.TipoDoc = TipoDoc
            Me.TipoDocExternal = TipoDocExternal
            Me.Serie = Serie
            Me.Numero = If(Numero Is Nothing, "", Numero.ToString)
            ' Reuses DocumentoDeVenda's rule, so both types treat a missing date alike.
            Me.DataDocumento = DocumentoDeVenda.SemDataMinima(DataDocumento)
            Me.DataVencimento = DocumentoDeVenda.SemDataMinima(DataVencimento)
            Me.ValorTotal = ValorTotal
            Me.Anulado = Anulado
            Me.CAE = CAE
            Me.LinhaGuid = LinhaGuid
            Me.ModoPag = ModoPag
            Me.CondicoesPag = If(CondicoesPag Is Nothing, "", CondicoesPag.ToString)
            Me.CreatedOnExternal = DocumentoDeVenda.SemDataMinima(CreatedOnExternal)
            Me.ModifiedOnExternal = DocumentoDeVenda.SemDataMinima(ModifiedOnExternal)
            Me.IdAgenda = IdAgenda
        End Sub

        ''' <summary>
        ''' Uses the same "type series/number" format as DocumentoDeVenda.
        ''' </summary>
        Public Function GetDescricaoDoc() As String
            Return TipoDoc & " " & Serie & "/" & Numero
        End Function
    End Class

    ''' <summary>
    ''' Settlement document (receipt) issued and linked to an agenda.
    ''' </summary>
    Public Class DocumentoDeLiquidacao
        ''' <summary>
        ''' Local record id, distinct from ExternalIDRecibo.
        ''' </summary>
        Public Property ID As Integer
        ''' <summary>The receipt's identifier in the invoicing program.</summary>
        Public Property ExternalIDRecibo As String = ""
        Public Property NomeCliente As String = ""
        Public Property CodEntidade As String = ""
        Public Property NIF As String = ""
        Public Property DataDoc As Date?
        Public Property TipoDoc As String = ""
        Public Property TipoDocExternal As String = ""
        Public Property Serie As String = ""
        ''' <summary>
        ''' The receipt number is text here; the constructor converts whatever it receives, with
        ''' Nothing giving "".
        ''' </summary>
        Public Property NumDoc As String = ""
        Public Property Valor As Double
        Public Property ModoPag As String = ""
        Public Property Obs As String = ""
        Public Property CreatedOnExternal As Date?
        Public Property ModifiedOnExternal As Date?
        Public Property IdAgenda As Integer
        ''' <summary>The receipt was reversed; IdEstornoGerado is the reversal document.</summary>
        Public Property Estorno As Boolean
        ''' <summary>
        ''' Estorno and IdEstornoGerado are not constructor parameters, so after construction they
        ''' are False and "" until set.
        ''' </summary>
        Public Property IdEstornoGerado As String = ""

        Public Sub New()
        End Sub

        ''' <summary>
        ''' DataDoc and the external dates go through DocumentoDeVenda.SemDataMinima, so
        ''' Date.MinValue is stored as Nothing.
        ''' </summary>
        Public Sub New(ID As Integer, ExternalIDRecibo As String, NomeCliente As String, CodEntidade As String, NIF As String, DataDoc As Date?,
                       TipoDoc As String, TipoDocExternal As String, Serie As String, NumDoc As Object, Valor As Double, ModoPag As String,
                       Obs As String, CreatedOnExternal As Date?, ModifiedOnExternal As Date?, IdAgenda As Integer)
            Me.ID = ID
            Me.ExternalIDRecibo = ExternalIDRecibo
            Me.NomeCliente = NomeCliente
            Me.CodEntidade = CodEntidade
            Me.NIF = NIF
            Me.DataDoc = DocumentoDeVenda.SemDataMinima(DataDoc)
            Me.TipoDoc = TipoDoc
            Me.TipoDocExternal = TipoDocExternal
            Me.Serie = Serie
            Me.NumDoc = If(NumDoc Is Nothing, "", NumDoc.ToString)
            Me.Valor = Valor
            Me.ModoPag = ModoPag
            Me.Obs = Obs
            Me.CreatedOnExternal = DocumentoDeVenda.SemDataMinima(CreatedOnExternal)
            Me.ModifiedOnExternal = DocumentoDeVenda.SemDataMinima(ModifiedOnExternal)
            Me.IdAgenda = IdAgenda
        End Sub

        ''' <summary>
        ''' Uses NumDoc where the sales types use Numero, with the same format.
        ''' </summary>
        Public Function GetDescricaoDoc() As String
            Return TipoDoc & " " & Serie & "/" & NumDoc
        End Function
    End Class

    ''' <summary>
    ''' Line of a settlement document: the settled document and the amount received.
    ''' </summary>
    Public Class LinhaDocumentoDeLiquidacao
        Public Property ID As Integer
        Public Property IdLinha As Integer
        ''' <summary>
        ''' The receipt id is kept as text, while IdDocLiquidacao is an integer.
        ''' </summary>
        Public Property IdRecibo As String = ""
        Public Property IdDocLiquidacao As Integer
        Public Property ValorRecebido As Double
        Public Property ValorPendente As Double
        Public Property TipoDocOrig As String = ""
        Public Property SerieOrig As String = ""
        Public Property NumDocOrig As Integer
        ''' <summary>
        ''' Identifier of the settled document, which TipoDocOrig, SerieOrig and NumDocOrig
        ''' describe.
        ''' </summary>
        Public Property IdDocOrig As String = ""

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Every value except ID and IdDocLiquidacao is taken as Object. Numbers go through
        ''' IsNumeric, so Nothing, DBNull or text such as "abc" gives 0, and text fields go through
        ''' Texto.
        ''' </summary>
        Public Sub New(ID As Integer, IdLinha As Object, IdRecibo As Object, IdDocLiquidacao As Integer, ValorRecebido As Object,
                       ValorPendente As Object, TipoDocOrig As Object, SerieOrig As Object, NumDocOrig As Object, IdDocOrig As Object)
            Me.ID = ID
            ' CInt rounds a fractional value to the nearest integer with halves to even, so 2.5
            ' gives 2 and 3.5 gives 4; NumDocOrig behaves the same way.
            Me.IdLinha = If(IsNumeric(IdLinha), CInt(IdLinha), 0)
            Me.IdRecibo = Texto(IdRecibo)
            Me.IdDocLiquidacao = IdDocLiquidacao
            ' ValorRecebido and ValorPendente become 0 when not numeric, so a missing amount reads
            ' as zero instead of raising an error.
            Me.ValorRecebido = If(IsNumeric(ValorRecebido), CDbl(ValorRecebido), 0)
            Me.ValorPendente = If(IsNumeric(ValorPendente), CDbl(ValorPendente), 0)
            Me.TipoDocOrig = Texto(TipoDocOrig)
            Me.SerieOrig = Texto(SerieOrig)
            Me.NumDocOrig = If(IsNumeric(NumDocOrig), CInt(NumDocOrig), 0)
            Me.IdDocOrig = Texto(IdDocOrig)
        End Sub

        ''' <summary>
        ''' Nothing gives ""; other values use ToString, and DBNull.Value's ToString is also an
        ''' empty string.
        ''' </summary>
        Private Shared Function Texto(Valor As Object) As String
            If Valor Is Nothing Then Return ""
            Return Valor.ToString
        End Function
    End Class

    ''' <summary>Receipt read from the invoicing program, with its lines.</summary>
    Public Class DocumentoRecibo
        ''' <summary>Header of the receipt.</summary>
        Public Property Recibo As New Global.Faturacao.Reporting.Liquidacao
        ''' <summary>
        ''' Both properties are created with the object, so a new DocumentoRecibo has a header and
        ''' an empty line list, never Nothing.
        ''' </summary>
        Public Property LinhaRecibo As New List(Of LinhasLiquidacao)
    End Class

    ''' <summary>
    ''' Invoicing program document related to a student's agenda (to fix agendas that lack the document).
    ''' </summary>
    Public Class RelacaoAgendaDocumento
        Public Property IdAgenda As Integer
        Public Property AnoLetivo As Integer
        Public Property NomeAluno As String = ""
        Public Property NumProcesso As Integer
        Public Property NomeResponsavel As String = ""
        Public Property Doc As DocumentosHistorico
        Public Property Comentario As String = ""
        ''' <summary>NIF of the agenda's entity.</summary>
        Public Property EntAluno As String = ""

        ''' <summary>
        ''' This is the only constructor and it takes every field; there is no parameterless one.
        ''' </summary>
        Public Sub New(IdAgenda As Integer, AnoLetivo As Integer, NomeAluno As String, NumProcesso As Integer, NomeResponsavel As String,
                       Doc As DocumentosHistorico, Comentario As String, EntAluno As String)
            Me.IdAgenda = IdAgenda
            Me.AnoLetivo = AnoLetivo
            Me.NomeAluno = NomeAluno
            Me.NumProcesso = NumProcesso
            Me.NomeResponsavel = NomeResponsavel
            Me.Doc = Doc
            Me.Comentario = Comentario
            Me.EntAluno = EntAluno
        End Sub
    End Class

    ''' <summary>Document linked to an agenda (for the log records).</summary>
    Public Class AgendaDocumento
        Public Property IdAgenda As Integer
        Public Property Doc As DocumentosHistorico

        ''' <summary>
        ''' Both values are required at creation; there is no parameterless constructor.
        ''' </summary>
        Public Sub New(IdAgenda As Integer, Doc As DocumentosHistorico)
            Me.IdAgenda = IdAgenda
            Me.Doc = Doc
        End Sub
    End Class

    ''' <summary>Document with its lines.</summary>
    Public Class DocLinhaDocumento
        Public Property Doc As DocumentosHistorico
        Public Property Linhas As List(Of LinhaPendentes)

        ''' <summary>
        ''' Stores the list reference as passed without copying it, so later changes to that list
        ''' show here and Nothing stays Nothing.
        ''' </summary>
        Public Sub New(Doc As DocumentosHistorico, Linhas As List(Of LinhaPendentes))
            Me.Doc = Doc
            Me.Linhas = Linhas
        End Sub
    End Class

    ''' <summary>Link between a document and the fine (debit note) it gave rise to.</summary>
    Public Class DocumentoMulta
        Public Property ID As Integer
        ''' <summary>
        ''' Document that gave rise to the fine; IdDocMulta is the debit note issued for it.
        ''' </summary>
        Public Property IdDocOrig As String = ""
        Public Property IdDocMulta As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ID As Integer, IdDocOrig As String, IdDocMulta As String)
            Me.ID = ID
            Me.IdDocOrig = IdDocOrig
            Me.IdDocMulta = IdDocMulta
        End Sub
    End Class

    ''' <summary>
    ''' Setting of a series of a document type: whether it shows in the current account and whether it can be sent by e-mail.
    ''' </summary>
    Public Class SerieConfig
        Public Property ID As Integer
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        ''' <summary>
        ''' Both flags start True, so a new setting shows the series in the current account and
        ''' allows sending by e-mail until set otherwise.
        ''' </summary>
        Public Property MostrarNaContaCorrente As Boolean = True
        Public Property PermiteEnvioPorEmail As Boolean = True
    End Class

End Namespace
