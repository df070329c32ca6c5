' Tipos de dados do programa: Faturacao.DBASE.Models.Planos (planos de pagamento: conjunto de linhas de produtos que se aplicam
' às agendas dos alunos, com as séries a usar). Só os membros que os ecrãs (src/) usam.
Imports System.Collections.Generic
Imports System.Linq
Imports Faturacao.ExternalServices.Domain

Namespace DBASE.Models.Planos

    ''' <summary>
    ''' Plano de pagamento de um ano letivo: as linhas (produtos e datas) a aplicar nas agendas e as séries de cada tipo de documento.
    ''' </summary>
    Public Class PlanoPagamento
        Public Property Id As Integer
        Public Property Nome As String = ""
        Public Property AnoLetivo As Integer
        Public Property CriadoEm As Date = Date.Now
        Public Property LinhasPlano As New List(Of LinhasPlano)
        ''' <summary>Série a usar em cada tipo de documento (quando não usa as séries por defeito).</summary>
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
        ''' Marca todas as linhas para nota de crédito com a taxa indicada (percentagem):
        ''' o valor da nota de crédito é Valor x Taxa / 100, arredondado a 2 casas.
        ''' </summary>
        Public Sub AplicaDescontoParaNotaDeCredito(Taxa As Decimal)
            For Each Linha In LinhasPlano
                Linha.NotaCredito = True
                Linha.TxDescontoNC = CDbl(Taxa)
                Linha.ValorNC = CDbl(Math.Round(CDec(Linha.Valor) * Taxa / 100D, 2, MidpointRounding.AwayFromZero))
            Next
        End Sub

        ''' <summary>
        ''' Preenche LstTiposSeries com a série por defeito de cada tipo de documento de venda configurado:
        ''' para cada tipo, a primeira série em vigor na data de hoje (ou, se nenhuma estiver em vigor, a primeira do tipo).
        ''' Sem lista de séries (Nothing), usa as séries do acesso ao serviço.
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
    ''' Linha de um plano de pagamento: um produto a faturar numa data, com valor, desconto e o valor de nota de crédito.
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
        ''' <summary>Preço sem desconto.</summary>
        Public Property PrSD As Double
        ''' <summary>Desconto em percentagem.</summary>
        Public Property Desconto As Double
        Public Property Valor As Double
        Public Property NotaCredito As Boolean
        Public Property NotaDebito As Boolean
        Public Property DataPrevNC As Date = New Date(1900, 1, 1)
        Public Property TxDescontoNC As Double
        Public Property ValorNC As Double
    End Class

End Namespace
