' The program's data types: Faturacao.DBASE.Models (product per school level, discount rates, plan repetitions)
' and Faturacao.DBASE.FicheiroSEPA. Only the members the screens (src/) use.
Imports System.Collections.Generic
Imports Faturacao.ExternalServices.Domain

Namespace DBASE

    ''' <summary>
    ''' SEPA file generated for a collection of direct debits.
    ''' </summary>
    Public Class FicheiroSEPA
        Public Property Id As Integer
        ''' <summary>SEPA message identifier (GrpHdr/MsgId).</summary>
        Public Property MsgId As String = ""
        Public Property NomeFicheiro As String = ""
        Public Property DataCriacao As Date
    End Class

End Namespace

Namespace DBASE.Models

    ''' <summary>
    ''' Setting of the product to invoice per school level (cycle) and SIGE meal type/bracket.
    ''' </summary>
    Public Class ConfProdutoCiclo
        Public Property ID As Integer
        Public Property IdNivel As Integer
        Public Property IdProduto As Integer
        Public Property ValorMaximo As Double
        ''' <summary>SIGE meal type id (when grouping by meal type).</summary>
        Public Property IdTipoRefeicao As Long = -1
        ''' <summary>SIGE bracket id (when grouping by bracket).</summary>
        Public Property IdEscalao As Long = -1
        Public Property ComMulta As Boolean
        Public Property ValorMulta As Double

        Public Sub New()
        End Sub

        Public Sub New(ID As Integer, IdNivel As Integer, IdProduto As Integer, ValorMaximo As Double, IdTipoRefeicao As Long,
                       ComMulta As Boolean, ValorMulta As Double)
            Me.ID = ID
            Me.IdNivel = IdNivel
            Me.IdProduto = IdProduto
            Me.ValorMaximo = ValorMaximo
            Me.IdTipoRefeicao = IdTipoRefeicao
            Me.ComMulta = ComMulta
            Me.ValorMulta = ValorMulta
        End Sub

        ''' <summary>SIGE id kept for the given grouping.</summary>
        Public Function GetIdAgrupamento(Agrupamento As AgrupamentoRefeicoesSIGE) As Long
            If Agrupamento = AgrupamentoRefeicoesSIGE.Escalao Then Return IdEscalao
            Return IdTipoRefeicao
        End Function

        Public Sub SetIdAgrupamento(Agrupamento As AgrupamentoRefeicoesSIGE, Id As Long)
            If Agrupamento = AgrupamentoRefeicoesSIGE.Escalao Then
                IdEscalao = Id
            Else
                IdTipoRefeicao = Id
            End If
        End Sub

        ''' <summary>Key school level + grouping id (meal type or bracket).</summary>
        Public Shared Function GetKeyCicloTipoRefeicao(IdNivel As Integer, IdAgrupamento As String) As String
            Return IdNivel.ToString & "_" & IdAgrupamento
        End Function
    End Class

    ''' <summary>
    ''' Repetition of an activities plan: how many times (NumRepeticoes) it takes to apply another plan (FkPlanoRepeticao).
    ''' </summary>
    Public Class PlanoAtividadesRepeticoes
        Public Property ID As Integer
        Public Property NumRepeticoes As Integer
        Public Property FkPlano As Integer
        Public Property FkPlanoRepeticao As Integer

        Public Sub New()
        End Sub

        Public Sub New(ID As Integer, NumRepeticoes As Integer, FkPlano As Integer, FkPlanoRepeticao As Integer)
            Me.ID = ID
            Me.NumRepeticoes = NumRepeticoes
            Me.FkPlano = FkPlano
            Me.FkPlanoRepeticao = FkPlanoRepeticao
        End Sub
    End Class

    ''' <summary>
    ''' Students' discount rate type for a school year (percentages on meals and monthly fee).
    ''' </summary>
    Public Class TipoTaxaDesconto
        Public Property ID As Integer
        Public Property TaxaAlimentacao As Double
        Public Property TaxaMensalidade As Double
        Public Property Ativo As Boolean
        Public Property AnoLetivo As Integer

        Public Sub New()
        End Sub

        Public Sub New(ID As Integer, TaxaAlimentacao As Double, TaxaMensalidade As Double, Ativo As Boolean, AnoLetivo As Integer)
            Me.ID = ID
            Me.TaxaAlimentacao = TaxaAlimentacao
            Me.TaxaMensalidade = TaxaMensalidade
            Me.Ativo = Ativo
            Me.AnoLetivo = AnoLetivo
        End Sub

        Public Function GetDescricao() As String
            Return String.Format("Alimentação {0}% / Mensalidade {1}%", TaxaAlimentacao.ToString("0.##"), TaxaMensalidade.ToString("0.##"))
        End Function
    End Class

End Namespace
