' The program's data types: Faturacao.ExternalServices.Domain, the part on clients and guardians, mandates, service replies,
' products (families, VAT), permissions, fines, maps and SIGE. Only the members the screens (src/) use.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Net
Imports Faturacao.DBASE.Models.Agenda

Namespace ExternalServices.Domain

    ''' <summary>Client of the invoicing program (student or guardian).</summary>
    Public Class DadosCliente
        ''' <summary>
        ''' Every String property here starts as "", so a client built with an object initializer
        ''' reads unset text as empty rather than Nothing. ConvertParaCliente fills this from the
        ''' guardian's CodEntidade.
        ''' </summary>
        Public Property CodEntidade As String = ""
        Public Property CodCliAtribuir As String = ""
        Public Property Nome As String = ""
        Public Property Nif As String = ""
        ''' <summary>NIF to use on the documents (when it differs from the client's NIF).</summary>
        Public Property NIFFaturacao As String = ""
        Public Property Morada As String = ""
        Public Property Localidade As String = ""
        Public Property CodPostal As String = ""
        Public Property SubZona As String = ""
        ''' <summary>
        ''' Country "PT" and Moeda "EUR" are only defaults. ConvertParaCliente overwrites them with
        ''' the guardian's values, which start with the same defaults.
        ''' </summary>
        Public Property Country As String = "PT"
        Public Property Moeda As String = "EUR"
        Public Property Telefone As String = ""
        Public Property Email As String = ""
        ''' <summary>
        ''' Each client gets its own empty list. ConvertParaCliente does not fill it; it sets only
        ''' the single Email.
        ''' </summary>
        Public Property ListaEmails As New List(Of String)
        Public Property Parentesco As String = ""
        ''' <summary>
        ''' ConvertParaCliente sets Aluno to False but still copies IdAluno, so a guardian-built
        ''' client keeps the link to its student.
        ''' </summary>
        Public Property Aluno As Boolean
        Public Property IdAluno As Integer
        Public Property NumProcesso As Integer
        ''' <summary>
        ''' ConvertParaCliente does not set this, so it stays False for clients built from a
        ''' guardian.
        ''' </summary>
        Public Property ConsumidorFinal As Boolean
    End Class

    ''' <summary>A student's guardian (parent, payer).</summary>
    Public Class Responsavel
        Public Property Id As Integer
        Public Property IdAluno As Integer
        Public Property NomeResponsavel As String = ""
        Public Property CodEntidade As String = ""
        ''' <summary>Percentage the guardian contributes (0 to 100).</summary>
        Public Property ContribuicaoPerc As Double
        Public Property FaturarEmNomeAluno As Boolean
        Public Property Parentesco As String = ""
        Public Property DescParentesco As String = ""
        Public Property Morada As String = ""
        Public Property Email As String = ""
        Public Property CodPostal As String = ""
        Public Property Localidade As String = ""
        Public Property Telefone As String = ""
        Public Property Country As String = "PT"
        Public Property Moeda As String = "EUR"
        ''' <summary>Pays by direct debit (Nothing: not stated).</summary>
        Public Property PagtmoDD As Boolean?
        Public Property Nif As String = ""
        Public Property NIFfaturacao As String = ""
        Public Property Inativo As Boolean
        Public Property RecebeMailDocPartilhado As Boolean
        ''' <summary>Products invoiced to this guardian (empty: all).</summary>
        Public Property IdsProdutos As New List(Of Integer)
        Public Property CreatedOn As Date?
        ''' <summary>
        ''' The full constructor does not set the audit fields (CreatedOn, CreatetBy, ModifiedOn,
        ''' ModifiedBy), so they stay Nothing or "" unless assigned afterwards.
        ''' </summary>
        Public Property CreatetBy As String = ""
        Public Property ModifiedOn As Date?
        Public Property ModifiedBy As String = ""

        ''' <summary>
        ''' Read-only alias that returns NomeResponsavel on each read, so a change to
        ''' NomeResponsavel shows here at once.
        ''' </summary>
        Public ReadOnly Property Nome As String
            Get
                Return NomeResponsavel
            End Get
        End Property

        ''' <summary>
        ''' Leaves every property at its default: PagtmoDD Nothing, IdsProdutos an empty list,
        ''' Country "PT", Moeda "EUR".
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Positional callers must follow this exact order: DescParentesco comes after Telefone,
        ''' not next to Parentesco. Country, Moeda, Inativo, RecebeMailDocPartilhado, IdsProdutos
        ''' and the audit fields are not parameters and keep their defaults.
        ''' </summary>
        Public Sub New(Id As Integer, IdAluno As Integer, NomeResponsavel As String, CodEntidade As String, ContribuicaoPerc As Double,
                       FaturarEmNomeAluno As Boolean, Parentesco As String, Morada As String, Email As String, CodPostal As String,
                       Localidade As String, Telefone As String, DescParentesco As String, PagtmoDD As Boolean, Nif As String, NIFfaturacao As String)
            Me.Id = Id
            Me.IdAluno = IdAluno
            Me.NomeResponsavel = NomeResponsavel
            Me.CodEntidade = CodEntidade
            Me.ContribuicaoPerc = ContribuicaoPerc
            Me.FaturarEmNomeAluno = FaturarEmNomeAluno
            Me.Parentesco = Parentesco
            Me.Morada = Morada
            Me.Email = Email
            Me.CodPostal = CodPostal
            Me.Localidade = Localidade
            Me.Telefone = Telefone
            Me.DescParentesco = DescParentesco
            ' The Boolean argument widens to Boolean?, so this always stores a value, never
            ' Nothing.
            Me.PagtmoDD = PagtmoDD
            Me.Nif = Nif
            Me.NIFfaturacao = NIFfaturacao
        End Sub

        ''' <summary>Client of the invoicing program with the guardian's data.</summary>
        Public Function ConvertParaCliente() As DadosCliente
            ' Returns a new client on each call. NIFFaturacao falls back to Nif when the
            ' guardian's own billing NIF is Nothing or "". For example, Nif "123" with
            ' NIFfaturacao "" gives "123", while NIFfaturacao "456" gives "456". ContribuicaoPerc,
            ' FaturarEmNomeAluno, PagtmoDD, Inativo and DescParentesco are not carried over.
            Return New DadosCliente With {
                .CodEntidade = CodEntidade,
                .Nome = NomeResponsavel,
                .Nif = Nif,
                .NIFFaturacao = If(String.IsNullOrEmpty(NIFfaturacao), Nif, NIFfaturacao),
                .Morada = Morada,
                .Localidade = Localidade,
                .CodPostal = CodPostal,
                .Country = Country,
                .Moeda = Moeda,
                .Telefone = Telefone,
                .Email = Email,
                .Parentesco = Parentesco,
                .Aluno = False,
                .IdAluno = IdAluno}
        End Function
    End Class

    ''' <summary>A guardian's SEPA direct-debit mandate.</summary>
    Public Class Mandatos
        Public Property Id As Integer
        Public Property IBAN As String = ""
        Public Property BIC As String = ""
        ''' <summary>
        ''' Defaults to the day the object is created. A mandate built without a signing date
        ''' therefore carries that day, not an empty date.
        ''' </summary>
        Public Property DataAssinatura As Date = Date.Today
        Public Property IdAluno As Integer
        Public Property IdResponsavel As Integer
        Public Property AutorizacaoAtiva As Boolean
        Public Property Descricao As String = ""
        Public Property NIF As String = ""
        Public Property NomeCliente As String = ""
        ''' <summary>SEPA collection type: "FRST", "RCUR", "OOFF", "FNAL".</summary>
        Public Property TipoCobranca As String = "RCUR"
        ''' <summary>
        ''' Neither constructor sets this, so it starts as "".
        ''' </summary>
        Public Property EstadoEnvio As String = ""

        ''' <summary>Mandate reference (its number).</summary>
        Public ReadOnly Property GetMandatoStr As String
            Get
                ' The reference is just Id as text. Id 42 gives "42"; a mandate whose Id was never
                ' set gives "0".
                Return Id.ToString()
            End Get
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' TipoCobranca is an Object so raw values can be passed straight in. Neither constructor
        ''' sets EstadoEnvio.
        ''' </summary>
        Public Sub New(Id As Integer, IBAN As String, BIC As String, DataAssinatura As Date, IdAluno As Integer, IdResponsavel As Integer,
                       AutorizacaoAtiva As Boolean, Descricao As String, NIF As String, NomeCliente As String, TipoCobranca As Object)
            Me.Id = Id
            Me.IBAN = IBAN
            Me.BIC = BIC
            Me.DataAssinatura = DataAssinatura
            Me.IdAluno = IdAluno
            Me.IdResponsavel = IdResponsavel
            Me.AutorizacaoAtiva = AutorizacaoAtiva
            Me.Descricao = Descricao
            Me.NIF = NIF
            Me.NomeCliente = NomeCliente
            ' Nothing becomes "RCUR". Any other value is stored as its ToString text with no check
            ' against the listed codes, so an unexpected value passes through unchanged.
            Me.TipoCobranca = If(TipoCobranca Is Nothing, "RCUR", TipoCobranca.ToString)
        End Sub
    End Class

    ''' <summary>Creditor data (the school) in SEPA collections.</summary>
    Public Class DadosCredor
        Public Property NomeCredor As String = ""
        Public Property NumSEPA As String = ""
        Public Property IBAN As String = ""
        Public Property BIC As String = ""
    End Class

    ''' <summary>E-mail server data that the school's program hands over.</summary>
    Public Class DadosEmailAlunos
        Public Property SMTP As String = ""
        ''' <summary>
        ''' Port 25 and SSL False are the defaults when the program hands over no values.
        ''' </summary>
        Public Property Porta As Integer = 25
        Public Property Login As String = ""
        Public Property PassWord As String = ""
        Public Property SSL As Boolean
    End Class

    ''' <summary>A service's reply: the data, whether it went well, the message and the HTTP code.</summary>
    Public Class APIResponse(Of T)
        ''' <summary>
        ''' Dados is the default of T (Nothing for reference types, zero for value types) until set.
        ''' Success starts False while StatusCode starts OK, and nothing in the type keeps the two
        ''' in step, so Success has to be read on its own.
        ''' </summary>
        Public Property Dados As T
        Public Property Success As Boolean
        Public Property Message As String = ""
        Public Property Details As String = ""
        Public Property StatusCode As HttpStatusCode = HttpStatusCode.OK

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Sets all five values at once. Nothing is derived; for example, Success is not inferred
        ''' from StatusCode.
        ''' </summary>
        Public Sub New(Dados As T, Success As Boolean, Message As String, Details As String, StatusCode As HttpStatusCode)
            Me.Dados = Dados
            Me.Success = Success
            Me.Message = Message
            Me.Details = Details
            Me.StatusCode = StatusCode
        End Sub
    End Class

    ''' <summary>Reply to a request to the application server.</summary>
    Public Class ServerRequest(Of T)
        ''' <summary>
        ''' Unlike APIResponse, this reply carries no Details and no HTTP status code, only the
        ''' data, the flag and the message.
        ''' </summary>
        Public Property Dados As T
        Public Property Success As Boolean
        Public Property Message As String = ""
    End Class

    ''' <summary>Agenda line to enter for a student (import of meals and requisitions).</summary>
    Public Class AgendaAlunoLinha
        Public Property Processo As String = ""
        Public Property NomeAluno As String = ""
        Public Property AnoEscolar As String = ""
        Public Property Turma As String = ""
        ''' <summary>
        ''' Qualified from Global because Agenda is both the imported namespace and the class inside
        ''' it.
        ''' </summary>
        Public Property Ag As Global.Faturacao.DBASE.Models.Agenda.Agenda
        Public Property Linha As LinhaAgenda
        Public Property ComMulta As Boolean
        ''' <summary>Source requisition (when the line comes from a requisition).</summary>
        Public Property Requisicao As Object
        Public Property Mensagem As String = ""

        ''' <summary>
        ''' Processo, AnoEscolar and Turma take Object so raw values can be passed in. Nothing
        ''' becomes "", and anything else becomes its ToString text, so process number 1234 is
        ''' stored as "1234". NomeAluno, Requisicao and Mensagem are stored as given.
        ''' </summary>
        Public Sub New(Processo As Object, NomeAluno As String, AnoEscolar As Object, Turma As Object,
                       Ag As Global.Faturacao.DBASE.Models.Agenda.Agenda, Linha As LinhaAgenda, ComMulta As Boolean, Requisicao As Object, Mensagem As String)
            Me.Processo = If(Processo Is Nothing, "", Processo.ToString)
            Me.NomeAluno = NomeAluno
            Me.AnoEscolar = If(AnoEscolar Is Nothing, "", AnoEscolar.ToString)
            Me.Turma = If(Turma Is Nothing, "", Turma.ToString)
            Me.Ag = Ag
            Me.Linha = Linha
            Me.ComMulta = ComMulta
            Me.Requisicao = Requisicao
            Me.Mensagem = Mensagem
        End Sub
    End Class

    ''' <summary>A student's agenda lines to give notice of (invoicing notices).</summary>
    Public Class AlunoLinhasAgenda
        Public Property IdAluno As Integer
        Public Property Processo As String = ""
        Public Property NomeAluno As String = ""
        Public Property AnoEscolar As String = ""
        Public Property Turma As String = ""
        Public Property EmailEnvio As String = ""
        Public Property NomeResponsavel As String = ""
        Public Property Linhas As New List(Of LinhaAgenda)

        ''' <summary>
        ''' There is no parameterless constructor, so every instance goes through here and gets its
        ''' text fields and list normalised.
        ''' </summary>
        Public Sub New(IdAluno As Integer, Processo As Object, NomeAluno As String, AnoEscolar As Object, Turma As Object,
                       EmailEnvio As String, NomeResponsavel As String, Linhas As List(Of LinhaAgenda))
            Me.IdAluno = IdAluno
            Me.Processo = If(Processo Is Nothing, "", Processo.ToString)
            Me.NomeAluno = NomeAluno
            Me.AnoEscolar = If(AnoEscolar Is Nothing, "", AnoEscolar.ToString)
            Me.Turma = If(Turma Is Nothing, "", Turma.ToString)
            Me.EmailEnvio = EmailEnvio
            Me.NomeResponsavel = NomeResponsavel
            ' A Nothing list is replaced by a new empty one, so Linhas is never Nothing after
            ' construction and GetIdsLinhas cannot fail on it. A list that is passed in is shared
            ' with the caller, not copied.
            Me.Linhas = If(Linhas, New List(Of LinhaAgenda))
        End Sub

        Public Function GetIdsLinhas() As List(Of Integer)
            ' Projects each line's ID in list order. Duplicates are kept, and an empty Linhas
            ' gives an empty list.
            Return Linhas.Select(Function(x) x.ID).ToList()
        End Function
    End Class

    ''' <summary>Student linked to a payment plan.</summary>
    Public Class AlunoPlanoPagamento
        Public Property IdAluno As Integer
        Public Property IdPlano As Integer
        ''' <summary>The plan is in the student's agenda only with invoiced lines.</summary>
        Public Property PlanoNaAgendaSoComFatura As Boolean
    End Class

    ''' <summary>A student's agenda seen through its payment documents (to fix documents and receipts).</summary>
    Public Class AgendaPagamento
        Public Property ID As Integer
        Public Property AnoLetivo As Integer
        Public Property IdAluno As Integer
        Public Property NIF As String = ""

        ''' <summary>Receipts (settlement documents) stored for this agenda, oldest first.</summary>
        Public Function GetRecibos(CnnIdent As String) As List(Of Recibos)
            ' Each call creates a new service and queries again; nothing is cached between calls.
            Dim Serv As New Global.Faturacao.DBASE.Services.Documentos.DocumentosLiquidacaoService()
            ' The range from 1900-01-01 to 2999-12-31 takes in any realistic document date, so in
            ' practice only this agenda's ID limits the query.
            Dim Lista = Serv.GetDocumentosAgenda(New Date(1900, 1, 1), New Date(2999, 12, 31), New List(Of Integer) From {ID})
            ' A document with no date sorts as the default Date (year 1 January 1) and so comes
            ' before every dated one, with that default as its DataDoc. OrderBy is stable, so
            ' documents with the same date keep the service's order.
            Return Lista.OrderBy(Function(d) d.DataDoc.GetValueOrDefault()).Select(
                Function(d) New Recibos With {
                    .Id = d.ExternalIDRecibo,
                    .TipoDoc = d.TipoDoc,
                    .Serie = d.Serie,
                    .Numero = d.NumDoc,
                    .NifEntidade = d.NIF,
                    .DataDoc = d.DataDoc.GetValueOrDefault(),
                    .DescricaoDoc = d.GetDescricaoDoc(),
                    .Total = d.Valor}).ToList()
        End Function
    End Class

    ''' <summary>Line of the sales and settlements analysis (a document line with the document's payment state).</summary>
    Public Class AnaliseVendasLiq
        Public Property Referencia As String = ""
        Public Property Data As Date
        Public Property Dias As Integer
        Public Property Produto As String = ""
        Public Property Valor As Decimal
        Public Property Documento As String = ""
        Public Property Aluno As String = ""
        Public Property Ano As String = ""
        Public Property Turma As String = ""
        Public Property TotalDoc As Decimal
        Public Property Liquidado As Decimal
        Public Property PorLiquidar As Decimal
        Public Property DataLiq As Date
        Public Property NIF As String = ""
        Public Property IdAluno As Integer
        Public Property Serie As String = ""
        Public Property TipoDoc As String = ""
        Public Property NC As Boolean
        Public Property Anulado As Boolean
        Public Property IdDoc As String = ""
        Public Property NumeroDoc As String = ""
        Public Property NumeroProcesso As String = ""
        Public Property LstDataRec As New List(Of Date)
        Public Property CAE As String = ""
        Public Property TaxaIvaProd As Decimal
        Public Property ValorIvaProd As Decimal
        Public Property Incobravel As Boolean

        ''' <summary>
        ''' No parameterless constructor exists. All values are stored as passed, and PorLiquidar is
        ''' not derived from TotalDoc and Liquidado here.
        ''' </summary>
        Public Sub New(Referencia As String, Data As Date, Dias As Integer, Produto As String, Valor As Decimal, Documento As String,
                       Aluno As String, Ano As Object, Turma As Object, TotalDoc As Decimal, Liquidado As Decimal, PorLiquidar As Decimal,
                       DataLiq As Date, NIF As String, IdAluno As Integer, Serie As String, TipoDoc As String, NC As Boolean, Anulado As Boolean,
                       IdDoc As String, NumeroDoc As Object, NumeroProcesso As String, LstDataRec As List(Of Date), CAE As String,
                       TaxaIvaProd As Object, ValorIvaProd As Object, Incobravel As Boolean)
            Me.Referencia = Referencia
            Me.Data = Data
            Me.Dias = Dias
            Me.Produto = Produto
            Me.Valor = Valor
            Me.Documento = Documento
            Me.Aluno = Aluno
            ' Ano, Turma and NumeroDoc accept raw Objects. Nothing becomes "" and anything else
            ' becomes its text, so document number 57 is stored as "57".
            Me.Ano = If(Ano Is Nothing, "", Ano.ToString)
            Me.Turma = If(Turma Is Nothing, "", Turma.ToString)
            Me.TotalDoc = TotalDoc
            Me.Liquidado = Liquidado
            Me.PorLiquidar = PorLiquidar
            Me.DataLiq = DataLiq
            Me.NIF = NIF
            Me.IdAluno = IdAluno
            Me.Serie = Serie
            Me.TipoDoc = TipoDoc
            Me.NC = NC
            Me.Anulado = Anulado
            Me.IdDoc = IdDoc
            Me.NumeroDoc = If(NumeroDoc Is Nothing, "", NumeroDoc.ToString)
            Me.NumeroProcesso = NumeroProcesso
            ' A Nothing receipt-date list becomes a new empty list, so LstDataRec can be
            ' enumerated without a null check. A list that is passed in is shared, not copied.
            Me.LstDataRec = If(LstDataRec, New List(Of Date))
            Me.CAE = CAE
            ' Takes the value only if IsNumeric accepts it. For example, 23 or "23" gives 23D,
            ' while Nothing or text such as "abc" gives 0D, so a missing rate reads as zero rather
            ' than failing.
            Me.TaxaIvaProd = If(IsNumeric(TaxaIvaProd), CDec(TaxaIvaProd), 0D)
            Me.ValorIvaProd = If(IsNumeric(ValorIvaProd), CDec(ValorIvaProd), 0D)
            Me.Incobravel = Incobravel
        End Sub
    End Class

    ''' <summary>Sales statistics maps.</summary>
    Public Class EstatisticaVendas

        ''' <summary>A statistics map (a grouping of sales).</summary>
        Public Class Mapa
            ''' <summary>
            ''' Numbering starts at 1. A Mapa built with the parameterless constructor has Tipo 0,
            ''' which is none of these members, and Codigo "".
            ''' </summary>
            Public Enum TipoMapa
                Produtos = 1
                Serie = 2
                Entidade = 3
                Familia = 4
            End Enum

            Public Property Codigo As String = ""
            Public Property Descricao As String = ""
            Public Property Tipo As TipoMapa

            Public Sub New()
            End Sub

            Public Sub New(Tipo As TipoMapa, Descricao As String)
                Me.Tipo = Tipo
                ' Codigo is the enum number as text, so TipoMapa.Familia gives "4".
                Me.Codigo = CInt(Tipo).ToString
                Me.Descricao = Descricao
            End Sub
        End Class

        ''' <summary>
        ''' Builds a new list on each call, always in the order 1 to 4, so a caller can change its
        ''' copy without affecting other callers.
        ''' </summary>
        Public Function GetMapas() As List(Of Mapa)
            Return New List(Of Mapa) From {
                New Mapa(Mapa.TipoMapa.Produtos, "Vendas por produto"),
                New Mapa(Mapa.TipoMapa.Serie, "Vendas por série"),
                New Mapa(Mapa.TipoMapa.Entidade, "Vendas por entidade"),
                New Mapa(Mapa.TipoMapa.Familia, "Vendas por família")}
        End Function
    End Class

    ''' <summary>Late-payment fine: between days DiaDe and DiaAte, a fixed amount or a rate.</summary>
    Public Class Multa
        Public Property Id As Integer
        ''' <summary>
        ''' DiaDe and DiaAte are Decimal and are not checked against each other in this type.
        ''' </summary>
        Public Property DiaDe As Decimal
        Public Property DiaAte As Decimal
        ''' <summary>The fine is a fixed amount (otherwise a rate on the amount owed).</summary>
        Public Property ByMontante As Boolean
        ''' <summary>
        ''' Both Montante and Taxa are held. This type does not clear the one that ByMontante does
        ''' not select.
        ''' </summary>
        Public Property Montante As Decimal
        Public Property Taxa As Decimal
    End Class

    ''' <summary>Invoicing log record.</summary>
    Public Class FacLog
        Public Property FKUtilizador As Integer
        Public Property log As String = ""
    End Class

    ''' <summary>
    ''' Invoicing product. The same type for all screens and services.
    ''' </summary>
    Public Class Artigos

        ''' <summary>Student discount type that applies to the product (column TipoDesc).</summary>
        Public Class TipoDesconto
            ''' <summary>
            ''' Decimal constants so they compare directly with the Decimal TipoDesc. For example,
            ''' TipoDesc = TipoDesconto.Alimentacao holds when TipoDesc is 2.
            ''' </summary>
            Public Const Nenhum As Decimal = 0
            Public Const Mensalidade As Decimal = 1
            Public Const Alimentacao As Decimal = 2
        End Class

        Public Property Id As Integer
        Public Property Referencia As String = ""
        Public Property Descricao As String = ""
        Public Property Preco As Double
        Public Property Iva As Integer
        Public Property CodIva As String = ""
        Public Property IvaTexto As String = ""
        ''' <summary>
        ''' Both constructors set TaxaIva and IvaTexto from Iva: Iva 23 gives TaxaIva 23 (a boxed
        ''' Integer) and IvaTexto "23". Assigning Iva later through the property does not update
        ''' either of them.
        ''' </summary>
        Public Property TaxaIva As Object
        Public Property Unidade As String = "UN"
        Public Property IvaIncluido As Boolean
        Public Property Familia As String = ""
        Public Property SubFamilia As String = ""
        Public Property Anulado As Boolean
        Public Property MotivoIsencao As String = ""
        Public Property TipoDesc As Decimal
        Public Property IdPerfilFinanc As String = ""
        ''' <summary>
        ''' Neither constructor nor either Clone sets SupplierID, so it stays "" unless assigned.
        ''' </summary>
        Public Property SupplierID As String = ""

        Public Sub New()
        End Sub

        Public Sub New(Id As Integer, Referencia As String, Descricao As String, Preco As Double, Iva As Integer, CodIva As String,
                       Unidade As String, IvaIncluido As Boolean, Familia As String, SubFamilia As String, Anulado As Boolean,
                       MotivoIsencao As String, TipoDesc As Decimal, IdPerfilFinanc As String)
            Me.Id = Id
            Me.Referencia = Referencia
            Me.Descricao = Descricao
            Me.Preco = Preco
            Me.Iva = Iva
            Me.TaxaIva = Iva
            Me.IvaTexto = Iva.ToString
            Me.CodIva = CodIva
            Me.Unidade = Unidade
            Me.IvaIncluido = IvaIncluido
            Me.Familia = Familia
            Me.SubFamilia = SubFamilia
            Me.Anulado = Anulado
            Me.MotivoIsencao = MotivoIsencao
            Me.TipoDesc = TipoDesc
            Me.IdPerfilFinanc = IdPerfilFinanc
        End Sub

        ''' <summary>Copy of the product (to edit without touching the original).</summary>
        Public Function Clone() As Artigos
            ' A shallow copy of every property. Assigning a property on the copy leaves the
            ' original unchanged.
            Return DirectCast(Me.MemberwiseClone(), Artigos)
        End Function

        ''' <summary>
        ''' New invoicing product from a product of the outside program (ArtigoExterno):
        ''' copies reference, description, family, VAT, financial profile and price.
        ''' </summary>
        Public Shared Function Clone(ArtExterno As Object) As Artigos
            ' A Nothing source returns this default product: Unidade "UN" but IvaIncluido False,
            ' unlike a converted one.
            Dim Art As New Artigos
            If ArtExterno Is Nothing Then Return Art
            ' Every member read on ArtExterno is late-bound, resolved at run time. A missing
            ' member, or a value that CInt, CDbl or CBool cannot convert, raises an exception here
            ' instead of being caught at compile time.
            Art.Referencia = CStr(ArtExterno.Referencia)
            Art.Descricao = CStr(ArtExterno.Descricao)
            Art.Familia = CStr(ArtExterno.Familia)
            Art.CodIva = CStr(ArtExterno.CodIva)
            ' CInt rounds a fractional rate half to even, so 6.5 gives 6 and 23.5 gives 24.
            Art.Iva = CInt(ArtExterno.TaxaIva)
            Art.TaxaIva = Art.Iva
            Art.IvaTexto = Art.Iva.ToString
            Art.IdPerfilFinanc = CStr(ArtExterno.IdPerfilFinanc)
            Art.Preco = CDbl(ArtExterno.Preco)
            Art.Anulado = CBool(ArtExterno.Anulado)
            ' Unidade and IvaIncluido are fixed rather than read from the source. Id, SubFamilia,
            ' MotivoIsencao, TipoDesc and SupplierID keep their defaults.
            Art.Unidade = "UN"
            Art.IvaIncluido = True
            Return Art
        End Function

    End Class

    ''' <summary>Product family.</summary>
    Public Class Familias
        Public Property Familia As String = ""
        Public Property Descricao As String = ""
    End Class

    ''' <summary>Product subfamily.</summary>
    Public Class SubFamilias
        Public Property Familia As String = ""
        Public Property SubFamilia As String = ""
        Public Property Descricao As String = ""
    End Class

    ''' <summary>VAT code (rate and exemption reason).</summary>
    Public Class CodigosIVA
        Public Property CodIva As String = ""
        Public Property Descricao As String = ""
        Public Property Taxa As Integer
        Public Property TipoTaxa As String = ""
        Public Property CodigoMotivoIsencao As String = ""
        Public Property MotivoIsencao As String = ""
    End Class

    ''' <summary>User field of the invoicing program (an extra field of a table).</summary>
    Public Class CamposUtilizador
        Public Property Nome As String = ""
        Public Property Tabela As String = ""
        Public Property TipoDados As String = ""
        Public Property Descricao As String = ""
        ''' <summary>
        ''' Valor is untyped. Its content is whatever the caller passes, with TipoDados only held
        ''' alongside as text.
        ''' </summary>
        Public Property Valor As Object

        ''' <summary>
        ''' The only constructor, so every user field is built with all five values supplied at
        ''' once.
        ''' </summary>
        Public Sub New(Nome As String, Tabela As String, TipoDados As String, Descricao As String, Valor As Object)
            Me.Nome = Nome
            Me.Tabela = Tabela
            Me.TipoDados = TipoDados
            Me.Descricao = Descricao
            Me.Valor = Valor
        End Sub
    End Class

    ''' <summary>Identifier/name pair.</summary>
    Public Class NamedItem
        Public Property ID As String = ""
        Public Property Name As String = ""
    End Class

    ''' <summary>A staff member's permissions.</summary>
    Public Class FuncionarioPermissoes
        Public Property IdFuncionario As Integer
        Public Property Nome As String = ""
        ''' <summary>
        ''' Each staff member starts with an empty permission list, never Nothing.
        ''' </summary>
        Public Property Permissoes As New List(Of PermissaoFuncionario)
    End Class

    ''' <summary>A staff member's permission on a feature.</summary>
    Public Class PermissaoFuncionario
        Public Property Funcionalidade As TipoFuncionalidade
        ''' <summary>
        ''' Defaults to False, so a permission whose value is never set reads as not allowed.
        ''' </summary>
        Public Property Permite As Boolean
    End Class

End Namespace

Namespace ExternalServices.Domain.SAGE

    ''' <summary>Supplier of the SAGE program.</summary>
    Public Class Fornecedor
        ''' <summary>
        ''' Both values default to "", so an unset supplier reads as empty text.
        ''' </summary>
        Public Property SupplierID As String = ""
        Public Property OrganizationName As String = ""
    End Class

End Namespace
