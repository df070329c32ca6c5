' Tipos de dados do programa: Faturacao.DBASE.Models (configuração de produtos por ciclo, taxas de desconto, repetições de planos)
' e Faturacao.DBASE.FicheiroSEPA. Só os membros que os ecrãs (src/) usam.
Imports System.Collections.Generic
Imports Faturacao.ExternalServices.Domain

Namespace DBASE

    ''' <summary>
    ''' Ficheiro SEPA gerado para uma remessa de cobranças por débito direto.
    ''' </summary>
    Public Class FicheiroSEPA
        Public Property Id As Integer
        ''' <summary>Identificador da mensagem SEPA (GrpHdr/MsgId).</summary>
        Public Property MsgId As String = ""
        Public Property NomeFicheiro As String = ""
        Public Property DataCriacao As Date
    End Class

End Namespace

Namespace DBASE.Models

    ''' <summary>
    ''' Configuração do produto a faturar por nível de ensino (ciclo) e tipo de refeição/escalão do SIGE.
    ''' </summary>
    Public Class ConfProdutoCiclo
        Public Property ID As Integer
        Public Property IdNivel As Integer
        Public Property IdProduto As Integer
        Public Property ValorMaximo As Double
        ''' <summary>Id do tipo de refeição do SIGE (quando o agrupamento é por tipo de refeição).</summary>
        Public Property IdTipoRefeicao As Long = -1
        ''' <summary>Id do escalão do SIGE (quando o agrupamento é por escalão).</summary>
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

        ''' <summary>Id do SIGE guardado para o agrupamento indicado.</summary>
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

        ''' <summary>Chave nível de ensino + id do agrupamento (tipo de refeição ou escalão).</summary>
        Public Shared Function GetKeyCicloTipoRefeicao(IdNivel As Integer, IdAgrupamento As String) As String
            Return IdNivel.ToString & "_" & IdAgrupamento
        End Function
    End Class

    ''' <summary>
    ''' Repetição de um plano de atividades: quantas vezes (NumRepeticoes) leva a aplicar outro plano (FkPlanoRepeticao).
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
    ''' Tipo de taxa de desconto de alunos num ano letivo (percentagens sobre alimentação e mensalidade).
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
