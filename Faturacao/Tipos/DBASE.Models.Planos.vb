' The program's data types: Faturacao.DBASE.Models.Planos (payment plans: sets of product lines applied to
' the students' agendas, with the series to use). Only the members the screens (src/) use.
Imports System.Collections.Generic
Imports System.Linq
Imports Faturacao.ExternalServices.Domain

Namespace DBASE.Models.Planos

    ''' <summary>
    ''' Payment plan of a school year: the lines (products and dates) to apply to the agendas and the series of each document type.
    ''' </summary>
    Public Class PlanoPagamento
        Public Property Id As Integer
        Public Property Nome As String = ""
        Public Property AnoLetivo As Integer
        Public Property CriadoEm As Date = Date.Now
        Public Property LinhasPlano As New List(Of LinhasPlano)
        ''' <summary>Series to use for each document type (when the default series are not used).</summary>
        Public Property LstTiposSeries As New List(Of SeriesDocs)
        Public Property UsarOutrasSeries As Boolean

        Public Sub New()
        End Sub

        Public Sub New(Id As Integer, Nome As String, AnoLetivo As Integer, LinhasPlano As List(Of LinhasPlano))
            Me.Id = Id
            Me.Nome = Nome
            Me.AnoLetivo = AnoLetivo
            Me.LinhasPlano = If(LinhasPlano, New List(Of LinhasPlano))
        End Sub

        ''' <summary>
        ''' Marks all lines for a credit note at the given rate (percentage):
        ''' the credit note amount is Valor x Taxa / 100, rounded to 2 places.
        ''' </summary>
        Public Sub AplicaDescontoParaNotaDeCredito(Taxa As Decimal)
            For Each Linha In LinhasPlano
                Linha.NotaCredito = True
                Linha.TxDescontoNC = CDbl(Taxa)
                Linha.ValorNC = CDbl(Math.Round(CDec(Linha.Valor) * Taxa / 100D, 2, MidpointRounding.AwayFromZero))
            Next
        End Sub

        ''' <summary>
        ''' Fills LstTiposSeries with the default series of each configured sales document type:
        ''' for each type, the first series in force today (or, if none is in force, the type's first).
        ''' Without a series list (Nothing), the access data's series are used.
        ''' </summary>
        Public Sub SetTiposSeriesDefault(CnnIdent As String, Series As List(Of SeriesDocs))
            Dim Acesso As AcessoServico = AcessoServico.Carregar(CnnIdent)
            If Series Is Nothing Then Series = AcessoServico.CarregarSeries(CnnIdent)
            If Series Is Nothing Then Series = New List(Of SeriesDocs)
            Dim TiposVenda As IEnumerable(Of String) = If(Acesso Is Nothing, Series.Select(Function(s) s.TipoDoc).Distinct(),
                                                          Acesso.GetTiposDocsFaturas().Concat(Acesso.GetTiposDocsFaturasRecibo()).Distinct())
            LstTiposSeries = New List(Of SeriesDocs)
            Dim Hoje = Date.Today
            For Each Tipo In TiposVenda
                Dim DoTipo = Series.FindAll(Function(s) s.TipoDoc = Tipo)
                If DoTipo.Count = 0 Then Continue For
                Dim Escolhida = DoTipo.Find(Function(s) s.DataInicial <= Hoje AndAlso s.DataFinal >= Hoje)
                If Escolhida Is Nothing Then Escolhida = DoTipo(0)
                LstTiposSeries.Add(Escolhida.Copia())
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Line of a payment plan: a product to invoice on a date, with amount, discount and credit note amount.
    ''' </summary>
    Public Class LinhasPlano
        Public Property ID As Integer
        Public Property IdPlano As Integer
        Public Property IdProduto As Integer
        Public Property NomeProduto As String = ""
        Public Property Referencia As String = ""
        Public Property Descricao As String = ""
        Public Property Iva As Integer
        Public Property DataFaturacaoEsperada As Date
        Public Property AplicavelAte As Date
        ''' <summary>Price before discount.</summary>
        Public Property PrSD As Double
        ''' <summary>Discount as a percentage.</summary>
        Public Property Desconto As Double
        Public Property Valor As Double
        Public Property NotaCredito As Boolean
        Public Property NotaDebito As Boolean
        Public Property DataPrevNC As Date = New Date(1900, 1, 1)
        Public Property TxDescontoNC As Double
        Public Property ValorNC As Double
    End Class

End Namespace
