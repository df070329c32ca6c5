' The program's data types: Faturacao.ExternalServices.Domain, the part on access to the invoicing service
' (AcessoServico with document types, e-mails, series, payment methods, bank accounts) and that setting's enums.
' Only the members the screens (src/) use.
Imports System.Collections.Generic
Imports System.Linq
Imports Faturacao.ExternalServices

Namespace ExternalServices.Domain

    ''' <summary>Invoicing module a document type belongs to.</summary>
    Public Enum ModuloFaturacao
        Nenhum = 0
        Venda = 1
        Vendas = 1
        Recibo = 2
        Escola = 3
    End Enum

    ''' <summary>How students' discounts apply in a school year.</summary>
    Public Enum TipoDescontoAplicacao
        PorPlano = 0
        PorPlanoUnico = 1
        PorTabela = 2
        Tabela = 2
    End Enum

    ''' <summary>A user's access profile to the program's entries.</summary>
    Public Enum TipoPerfilAcesso
        SemAcesso = 0
        AcessoTotal = 1
    End Enum

    ''' <summary>Features with per-staff permissions.</summary>
    Public Enum TipoFuncionalidade
        EmitirFa = 1
        AnularFa = 2
        AnularFac = 3
        EmitirNc = 4
        AnularNc = 5
        EmitirRc = 6
        AnularRc = 7
        AnularDocumento = 8
        NotasCredito = 9
        NotasDebito = 10
        FaturacaoNotasDeCredito = 11
        FaturacaoNotasEDeLancamento = 12
        FaturacaoVendas_AnularFatura = 13
        FaturacaoVendas_AnularRecibo = 14
        fac_notasDeLancamento = 15
        Consultas_Liquidacoes = 16
    End Enum

    ''' <summary>Grouping of SIGE meals in invoicing: by meal type or by bracket.</summary>
    Public Enum AgrupamentoRefeicoesSIGE
        TipoRefeicao = 0
        Escalao = 1
    End Enum

    ''' <summary>Titles and descriptions of the SIGE meal groupings.</summary>
    Public Module AgrupamentosRefeicoesSIGE

        Public ReadOnly Property GetDcAgrupamentos As Dictionary(Of AgrupamentoRefeicoesSIGE, String)
            Get
                Return New Dictionary(Of AgrupamentoRefeicoesSIGE, String) From {
                    {AgrupamentoRefeicoesSIGE.TipoRefeicao, "Por tipo de refeição"},
                    {AgrupamentoRefeicoesSIGE.Escalao, "Por escalão"}}
            End Get
        End Property

        Public Function GetTitulo(Agrupamento As AgrupamentoRefeicoesSIGE) As String
            If Agrupamento = AgrupamentoRefeicoesSIGE.Escalao Then Return "Escalão"
            Return "Tipo de refeição"
        End Function

        Public Function GetDescricao(Agrupamento As AgrupamentoRefeicoesSIGE) As String
            If Agrupamento = AgrupamentoRefeicoesSIGE.Escalao Then Return "escalão"
            Return "tipo de refeição"
        End Function

    End Module

    ''' <summary>Service access records (AcessoAoServico.Get(Tipo)).</summary>
    Public Class AcessosServicos
        Public Enum Tipo
            Tabelas = 1
        End Enum
    End Class

    ''' <summary>
    ''' The school's access data for the invoicing service and its settings: the service's address and credentials,
    ''' document types, e-mails, series, pre-enrolments, payments, SIGE.
    ''' </summary>
    Partial Public Class AcessoServico

        Public Property Id As Integer
        Public Property Nif As String = ""
        Public Property Secret As String = ""
        Public Property SecretAlt As String = ""
        Public Property WsUrl As String = ""
        Public Property UrlFaturar As String = ""
        Public Property UrlImprimir As String = ""
        Public Property Username As String = ""
        Public Property Password As String = ""
        Public Property UsaProdutosExternos As Boolean
        Public Property UsaFaturacaoPublica As Boolean
        Public Property EndPoint_Alunos As String = ""

        ' Document types
        Public Property TipoDocs As New List(Of ConfigTipoDoc)
        Public Property TipoDocsCC As New List(Of TipoDocNatureza)
        Public Property TipoConfEmail As New List(Of ConfigTipoDocEmail)
        Public Property TipoDocPorDefeito As String = ""
        Public Property OcultarTipoFAC_RGC As Boolean
        Public Property UsaDocsAdiantamentos As Boolean

        ' E-mail
        Public Property EmailEscola As String = ""
        Public Property EmailCopia As String = ""
        Public Property EmailLogin As String = ""
        Public Property EmailPass As String = ""
        Public Property EmailPorta As String = ""
        Public Property EmailSMTP As String = ""
        Public Property EmailSSL As Boolean
        Public Property EnviaEmailRespDoc As Boolean
        Public Property AssuntoAvisosFat As String = ""
        Public Property MsgAvisosFat As String = ""
        Public Property OutrasNotasAvisosFat As String = ""
        Public Property AssuntoContaCorrente As String = ""
        Public Property MsgEmailCC As String = ""
        Public Property AssuntoDocsPend As String = ""
        Public Property MsgEmaiDocsPend As String = ""
        Public Property AssuntoDocsRecib As String = ""
        Public Property MsgEmaiDocsRecib As String = ""
        Public Property AssuntoDocsVenda As String = ""
        Public Property MsgEmaiDocsVenda As String = ""

        ' Documents
        Public Property MostraNumProcDocs As Boolean
        Public Property MostrarAnoTurmaDocs As Boolean
        Public Property NaoIncluirObsRespNoDoc As Boolean
        Public Property ExigirContaBancariaNoDoc As Boolean
        Public Property UsarProcessoCodCliente As Boolean
        Public Property GeraCobrancaDD As Boolean
        Public Property IBANdedicado As String = ""
        Public Property UtilizaIBANdedicado As Boolean

        ' Pre-enrolments
        Public Property UsaReferenciasPreInsc As Boolean
        Public Property TipoDocPreInsc As String = ""
        Public Property SeriePreInsc As String = ""
        Public Property ModoPagPreInsc As String = ""
        Public Property IdProdPreInsc As Integer

        ' Payments (MB Way, IZIpay) and reporting series to the AT
        Public Property MBWayAtivo As Boolean
        Public Property MBwayKey As String = ""
        Public Property IZIativo As Boolean
        Public Property IZIappId As String = ""
        Public Property IZIappSecret As String = ""
        Public Property IZIentidade As String = ""
        Public Property IZIsubEntidade As String = ""
        Public Property ATserieUser As String = ""
        Public Property ATseriePass As String = ""

        ' SIGE (meals)
        Public Property SIGE3Url As String = ""
        Public Property SincRefeiMarcadasSIGE As Boolean
        Public Property AgrupamentoRefeicoesSIGE As AgrupamentoRefeicoesSIGE

        ''' <summary>
        ''' Discount application type of each school year, stored as the text "year=value;year=value"
        ''' (see GetTipoDescAplicAnoLetivo / SetDescAplicAnoLetivo).
        ''' </summary>
        Public Property DescAplicAnosLetivos As String = ""

        Public Sub New()
        End Sub

        Public Sub New(Id As Integer, Nif As String, Secret As String, WsUrl As String, UsaProdutosExternos As Boolean, UsaFaturacaoPublica As Boolean)
            Me.Id = Id
            Me.Nif = Nif
            Me.Secret = Secret
            Me.WsUrl = WsUrl
            Me.UsaProdutosExternos = UsaProdutosExternos
            Me.UsaFaturacaoPublica = UsaFaturacaoPublica
        End Sub

#Region "Tipos de documento"

        ' Groups of document type identities.
        Private Shared ReadOnly IdentFaturas As TipoDoc() = {TipoDoc.Fatura, TipoDoc.FaturaSimplificada}
        Private Shared ReadOnly IdentFaturasRecibo As TipoDoc() = {TipoDoc.FaturaRecibo, TipoDoc.FaturaRecibo_Credito}
        Private Shared ReadOnly IdentNotasCredito As TipoDoc() = {TipoDoc.NotaCredito, TipoDoc.NotaDeCreditoCTSIMP, TipoDoc.NotaCreditoRecibo}
        Private Shared ReadOnly IdentNotasDebito As TipoDoc() = {TipoDoc.NotaDebito}
        Private Shared ReadOnly IdentProformas As TipoDoc() = {TipoDoc.Prof, TipoDoc.PedidoOrcamento, TipoDoc.PedidoOrcamentoCVY}

        ''' <summary>Codes of the configured document types whose identity is in the list (no list: all).</summary>
        Public Function GetTiposDocs(Optional Tipos As List(Of TipoDoc) = Nothing) As HashSet(Of String)
            Dim Res As New HashSet(Of String)
            For Each Cfg In TiposDocsOuVazio()
                If Tipos Is Nothing OrElse Tipos.Contains(Cfg.TipoIdent) Then Res.Add(Cfg.CodTipoDoc)
            Next
            Return Res
        End Function

        ''' <summary>Codes of the invoice document types (invoices and simplified invoices).</summary>
        Public Function GetTiposDocsFaturas() As HashSet(Of String)
            Return GetTiposDocs(IdentFaturas.ToList())
        End Function

        Public Function GetTiposDocsFaturasRecibo() As HashSet(Of String)
            Return GetTiposDocs(IdentFaturasRecibo.ToList())
        End Function

        Public Function GetTiposDocsNotaCredito() As HashSet(Of String)
            Return GetTiposDocs(IdentNotasCredito.ToList())
        End Function

        Public Function GetTiposDocsNotaDebito() As HashSet(Of String)
            Return GetTiposDocs(IdentNotasDebito.ToList())
        End Function

        Public Function GetTiposDocsProformas() As HashSet(Of String)
            Return GetTiposDocs(IdentProformas.ToList())
        End Function

        ''' <summary>Codes of the sales document types: invoices, invoice-receipts and debit notes.</summary>
        Public Function GetTiposDocsVendas() As HashSet(Of String)
            Return GetTiposDocs(IdentFaturas.Concat(IdentFaturasRecibo).Concat(IdentNotasDebito).ToList())
        End Function

        ''' <summary>Configured document types (code and description) whose identity is in the list.</summary>
        Public Function GetTiposDocsInfo(Tipos As List(Of TipoDoc)) As List(Of ConfigTipoDoc)
            Return TiposDocsOuVazio().FindAll(Function(x) Tipos Is Nothing OrElse Tipos.Contains(x.TipoIdent))
        End Function

        ''' <summary>Code of the first configured document type with this identity (an active one first); "" if none.</summary>
        Public Function GetPrimeiroTipoDoc(Tipo As TipoDoc) As String
            Dim Lista = TiposDocsOuVazio().FindAll(Function(x) x.TipoIdent = Tipo)
            If Lista.Count = 0 Then Return ""
            Dim Ativo = Lista.Find(Function(x) x.Ativo)
            Return If(Ativo, Lista(0)).CodTipoDoc
        End Function

        Private Function TiposDocsOuVazio() As List(Of ConfigTipoDoc)
            If TipoDocs Is Nothing Then TipoDocs = New List(Of ConfigTipoDoc)
            Return TipoDocs
        End Function

        ' TipoDocumento of the sales types: 1 = collectable by direct debit, 2 = payable by Multibanco, 0 = neither (JDadosFaturar compares it with 1 and 2).
        ''' <summary>
        ''' Document types of a new setting: the types the invoicing program knows,
        ''' with the identity, module and nature of each.
        ''' </summary>
        Public Shared Function TiposDocsPorDefeito() As List(Of ConfigTipoDoc)
            Return New List(Of ConfigTipoDoc) From {
                New ConfigTipoDoc("FA", "Fatura", "FA", "1", ModuloFaturacao.Venda, TipoDoc.Fatura, "D", True),
                New ConfigTipoDoc("FS", "Fatura Simplificada", "FS", "0", ModuloFaturacao.Venda, TipoDoc.FaturaSimplificada, "D", True),
                New ConfigTipoDoc("FR", "Fatura-Recibo", "FR", "2", ModuloFaturacao.Venda, TipoDoc.FaturaRecibo, "D", True),
                New ConfigTipoDoc("ND", "Nota de Débito", "ND", "0", ModuloFaturacao.Venda, TipoDoc.NotaDebito, "D", True),
                New ConfigTipoDoc("NC", "Nota de Crédito", "NC", "0", ModuloFaturacao.Venda, TipoDoc.NotaCredito, "C", True),
                New ConfigTipoDoc("FAD", "Fatura de Adiantamento", "FAD", "0", ModuloFaturacao.Venda, TipoDoc.Adiantamentos, "D", True),
                New ConfigTipoDoc("PF", "Pró-Forma", "PF", "PF", ModuloFaturacao.Escola, TipoDoc.Prof, "D", True),
                New ConfigTipoDoc("REC", "Recibo", "REC", "REC", ModuloFaturacao.Recibo, TipoDoc.Recibo, "C", True),
                New ConfigTipoDoc("RA", "Recibo de Adiantamento", "RA", "RA", ModuloFaturacao.Recibo, TipoDoc.RecibosAdiantamento, "C", True),
                New ConfigTipoDoc("NL", "Nota de Lançamento", "NL", "0", ModuloFaturacao.Venda, TipoDoc.Documentos_de_terceiros, "D", True)}
        End Function

        ''' <summary>Current-account document types of a new setting (pending documents entered by hand), with the nature of each.</summary>
        Public Shared Function TiposDocsCCPorDefeito() As List(Of TipoDocNatureza)
            Return New List(Of TipoDocNatureza) From {
                New TipoDocNatureza With {.Documento = "NL", .Descricao = "Nota de Lançamento", .TipoDocumento = "NL", .Natureza = "D"},
                New TipoDocNatureza With {.Documento = "ND", .Descricao = "Nota de Débito", .TipoDocumento = "ND", .Natureza = "D"},
                New TipoDocNatureza With {.Documento = "NC", .Descricao = "Nota de Crédito", .TipoDocumento = "NC", .Natureza = "C"}}
        End Function

#End Region

#Region "Descontos por ano letivo"

        Private Function LeDescAplic() As Dictionary(Of Integer, TipoDescontoAplicacao)
            Dim Dc As New Dictionary(Of Integer, TipoDescontoAplicacao)
            If String.IsNullOrEmpty(DescAplicAnosLetivos) Then Return Dc
            For Each Par In DescAplicAnosLetivos.Split(";"c)
                Dim Partes = Par.Split("="c)
                Dim Ano, Valor As Integer
                If Partes.Length = 2 AndAlso Integer.TryParse(Partes(0), Ano) AndAlso Integer.TryParse(Partes(1), Valor) Then
                    Dc(Ano) = CType(Valor, TipoDescontoAplicacao)
                End If
            Next
            Return Dc
        End Function

        ''' <summary>Discount application type of the school year (default: per plan).</summary>
        Public Function GetTipoDescAplicAnoLetivo(AnoLetivo As Integer) As TipoDescontoAplicacao
            Dim Dc = LeDescAplic()
            If Dc.ContainsKey(AnoLetivo) Then Return Dc(AnoLetivo)
            Return TipoDescontoAplicacao.PorPlano
        End Function

        Public Sub SetDescAplicAnoLetivo(AnoLetivo As Integer, Tipo As TipoDescontoAplicacao)
            Dim Dc = LeDescAplic()
            Dc(AnoLetivo) = Tipo
            DescAplicAnosLetivos = String.Join(";", Dc.OrderBy(Function(x) x.Key).Select(Function(x) x.Key.ToString & "=" & CInt(x.Value).ToString))
        End Sub

#End Region

    End Class

    ''' <summary>Setting of one of the school's document types.</summary>
    Public Class ConfigTipoDoc
        ''' <summary>Document type code (e.g. "FA").</summary>
        Public Property CodTipoDoc As String = ""
        Public Property Descr As String = ""
        ''' <summary>Type (the code shown in the school's lists; empty uses the code).</summary>
        Public Property Tipo As String = ""
        ''' <summary>The type's code in the invoicing program.</summary>
        Public Property TipoDocumento As String = ""
        Public Property Modulo As ModuloFaturacao
        Public Property TipoIdent As TipoDoc
        ''' <summary>"D" debit or "C" credit.</summary>
        Public Property Natureza As String = "D"
        Public Property Ativo As Boolean = True
        ''' <summary>Series used by default for this document type.</summary>
        Public Property SeriePorDefeito As String = ""
        ''' <summary>Documents of this type stay out of the sales list (they are receipts).</summary>
        Public Property TipoDocRec As Boolean
        ' Map settings
        Public Property EscondeDadosEmpresaMapa As Boolean
        Public Property MostraDebitoMapa As Boolean
        Public Property MsgParaMapas As String = ""

        Public Sub New()
        End Sub

        Public Sub New(CodTipoDoc As String, Descr As String, Tipo As String, TipoDocumento As String, Modulo As ModuloFaturacao,
                       TipoIdent As TipoDoc, Natureza As String, Ativo As Boolean)
            Me.CodTipoDoc = CodTipoDoc
            Me.Descr = Descr
            Me.Tipo = Tipo
            Me.TipoDocumento = TipoDocumento
            Me.Modulo = Modulo
            Me.TipoIdent = TipoIdent
            Me.Natureza = Natureza
            Me.Ativo = Ativo
        End Sub

        ''' <summary>Is the given document type and is an invoice (invoice, simplified or invoice-receipt).</summary>
        Public Function IsFactura(Codigo As String) As Boolean
            Return CodTipoDoc = Codigo AndAlso
                (TipoIdent = TipoDoc.Fatura OrElse TipoIdent = TipoDoc.FaturaSimplificada OrElse
                 TipoIdent = TipoDoc.FaturaRecibo OrElse TipoIdent = TipoDoc.FaturaRecibo_Credito)
        End Function

        ''' <summary>Is the given document type and moves money (receipts and payments).</summary>
        Public Function IsBanco(Codigo As String) As Boolean
            Return CodTipoDoc = Codigo AndAlso
                (TipoIdent = TipoDoc.Recibo OrElse TipoIdent = TipoDoc.RecibosAdiantamento OrElse
                 TipoIdent = TipoDoc.RG OrElse TipoIdent = TipoDoc.FP OrElse TipoIdent = TipoDoc.ReciboSimplificado)
        End Function
    End Class

    ''' <summary>Subject and message of the e-mail that sends a document type.</summary>
    Public Class ConfigTipoDocEmail
        Public Property TipoDoc As TipoDoc
        Public Property Assunto As String = ""
        Public Property Mensagem As String = ""

        Public Sub New()
        End Sub

        Public Sub New(TipoDoc As TipoDoc, Assunto As String, Mensagem As String)
            Me.TipoDoc = TipoDoc
            Me.Assunto = Assunto
            Me.Mensagem = Mensagem
        End Sub
    End Class

    ''' <summary>Current-account document type and its nature ("D" debit, "C" credit).</summary>
    Public Class TipoDocNatureza
        Public Property Documento As String = ""
        Public Property Descricao As String = ""
        Public Property TipoDocumento As String = ""
        Public Property Natureza As String = "D"
        Public Property Clientes As Boolean = True
        Public Property OutrosDevedores As Boolean
    End Class

    ''' <summary>The school's general invoicing settings.</summary>
    Public Class ConfiguracoesGerais
        Public Property ModoPagPorDefeito As String = ""
        Public Property LstIBANs As New List(Of InfoIban)
        ''' <summary>Bank account of each payment method.</summary>
        Public Property MovsBanc As New List(Of MovimentoBancConta)
        ''' <summary>Invoices can be cancelled only in the month they were issued.</summary>
        Public Property PermitirAnularFASoNoMes As Boolean
        ''' <summary>Order of the payment methods in the lists (codes).</summary>
        Public Property OrdModoPag As New List(Of String)
        ''' <summary>Payment methods left out of the lists (codes).</summary>
        Public Property ModosPagOcultar As New List(Of String)
        ''' <summary>Decimal places for rounding (Nothing: the program's).</summary>
        Public Property DecArred As Integer?
    End Class

    ''' <summary>IBAN (and bank) shown on the documents.</summary>
    Public Class InfoIban
        Public Property Iban As String = ""
        Public Property Banco As String = ""

        Public Sub New()
        End Sub

        Public Sub New(Iban As String, Banco As String)
            Me.Iban = Iban
            Me.Banco = Banco
        End Sub
    End Class

    ''' <summary>Bank account linked to a payment method (movement).</summary>
    Public Class MovimentoBancConta
        Public Property CodMov As String = ""
        Public Property ContaBanc As String = ""
        Public Property CodTipoDoc As String = ""

        Public Sub New()
        End Sub

        Public Sub New(CodMov As String, ContaBanc As String)
            Me.CodMov = CodMov
            Me.ContaBanc = ContaBanc
        End Sub
    End Class

    ''' <summary>Payment method of the invoicing program.</summary>
    Public Class ModosPagamento
        Public Property CodMov As String = ""
        Public Property Desc As String = ""
        Public Property ContaBanc As String = ""
        ''' <summary>Type of the method (0 cash, 1 cheque, 2 transfer, 3 Multibanco, 4 direct debit, 5 MB Way); 1 shows the cheque fields.</summary>
        Public Property Tipo As Integer

        Public Sub New()
        End Sub

        Public Sub New(CodMov As String, Desc As String, ContaBanc As String)
            Me.CodMov = CodMov
            Me.Desc = Desc
            Me.ContaBanc = ContaBanc
        End Sub
    End Class

    ''' <summary>Bank account of the invoicing program (an account at a bank).</summary>
    Public Class ContasBancarias
        Public Property IdBanco As String = ""
        Public Property Conta As String = ""
        Public Property Descr As String = ""

        Private Const Separador As String = "|"

        ''' <summary>Account identifier for lists: bank and account together ("bank|account").</summary>
        Public Function GetId(Optional Acesso As AcessoServico = Nothing) As String
            Return IdBanco & Separador & Conta
        End Function

        Public Shared Function GetIdBancoFromHash(Hash As String) As String
            If String.IsNullOrEmpty(Hash) Then Return ""
            Dim i = Hash.IndexOf(Separador)
            Return If(i < 0, "", Hash.Substring(0, i))
        End Function

        Public Shared Function GetIdContaFromHash(Hash As String) As String
            If String.IsNullOrEmpty(Hash) Then Return ""
            Dim i = Hash.IndexOf(Separador)
            Return If(i < 0, Hash, Hash.Substring(i + 1))
        End Function
    End Class

    ''' <summary>Series of a document type, with the state of its reporting to the AT.</summary>
    Public Class SeriesDocs

        ''' <summary>State of the series' reporting to the AT.</summary>
        Public Enum EstadoComunicacao
            NaoComunicada = 0
            Comunicada = 1
            Anulada = 2
            Finalizada = 3
            ComErro = 4
        End Enum

        Public Property IdExterno As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property Descricao As String = ""
        Public Property DescricaoSerie As String = ""
        Public Property DescricaoFiscal As String = ""
        Public Property DataInicial As Date
        Public Property DataFinal As Date
        Public Property Inativa As Boolean
        Public Property CAEsugerido As String = ""
        Public Property Modulo As String = ""
        Public Property CodigoAT As String = ""
        Public Property EstadoCom As EstadoComunicacao
        Public Property RespostaComAT As String = ""

        Public Shared Function GetEstadosComunicacao() As Dictionary(Of EstadoComunicacao, String)
            Return New Dictionary(Of EstadoComunicacao, String) From {
                {EstadoComunicacao.NaoComunicada, "Não comunicada"},
                {EstadoComunicacao.Comunicada, "Comunicada"},
                {EstadoComunicacao.Anulada, "Anulada"},
                {EstadoComunicacao.Finalizada, "Finalizada"},
                {EstadoComunicacao.ComErro, "Com erro"}}
        End Function

        Public Function GetDescricaoEstadoComunicacao() As String
            Dim Dc = GetEstadosComunicacao()
            Return If(Dc.ContainsKey(EstadoCom), Dc(EstadoCom), "")
        End Function

        ''' <summary>Copy of the series (to link it to a plan without sharing the object).</summary>
        Public Function Copia() As SeriesDocs
            Return DirectCast(Me.MemberwiseClone(), SeriesDocs)
        End Function
    End Class

    ''' <summary>Series to report to the AT.</summary>
    Public Class DocSerie
        Public Property IdExterno As String = ""
        Public Property TipoDoc As String = ""
        Public Property TipoDocInovar As String = ""
        Public Property Serie As String = ""
        Public Property DataInicio As Date
        Public Property Modulo As String = ""
    End Class

    ''' <summary>Date (and series) of the last document of a type.</summary>
    Public Class DataUltimoDocumento
        Public Property Serie As String = ""
        Public Property Data As String = ""
    End Class

End Namespace
