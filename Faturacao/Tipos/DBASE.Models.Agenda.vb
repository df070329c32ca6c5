' Tipos de dados do programa: Faturacao.DBASE.Models.Agenda (a agenda anual de cobranças de um aluno e as suas linhas).
' Só os membros que os ecrãs (src/) usam.
Imports System.Collections.Generic
Imports Faturacao.ExternalServices.Domain

Namespace DBASE.Models.Agenda

    ''' <summary>
    ''' Agenda de um aluno num ano letivo: o plano anual de cobranças, faturado ao NIF indicado.
    ''' </summary>
    Public Class Agenda
        Public Property ID As Integer
        Public Property AnoLetivo As Integer
        Public Property IdAluno As Integer
        Public Property NIF As String = ""
        Public Property NumProcesso As String = ""
        ''' <summary>Tipo de taxa de desconto aplicada ao aluno (0 = nenhum).</summary>
        Public Property IdDesconto As Integer
        ''' <summary>Periodicidade das cobranças (mensal, trimestral, ...), como em Utils.PreencheComboPeriodicidade.</summary>
        Public Property Periodicidade As Integer

        Public Sub New()
        End Sub

        Public Sub New(ID As Integer, AnoLetivo As Integer, IdAluno As Integer, NIF As String)
            Me.ID = ID
            Me.AnoLetivo = AnoLetivo
            Me.IdAluno = IdAluno
            Me.NIF = NIF
        End Sub
    End Class

    ''' <summary>
    ''' Linha de agenda com o aluno a que pertence.
    ''' </summary>
    Public Class InfoLinhaAgenda
        Public Property IdAluno As Integer
        Public Property LinhaAgenda As LinhaAgenda

        Public Sub New()
        End Sub

        Public Sub New(IdAluno As Integer, LinhaAgenda As LinhaAgenda)
            Me.IdAluno = IdAluno
            Me.LinhaAgenda = LinhaAgenda
        End Sub
    End Class

    ''' <summary>
    ''' Linha da agenda de um aluno: um produto a faturar numa data, com valor, desconto e IVA,
    ''' e os documentos (fatura, nota de crédito, nota de débito, pró-forma) que já a referem.
    ''' </summary>
    Public Class LinhaAgenda
        Public Property ID As Integer
        Public Property AgendaID As Integer
        Public Property IdResponsavel As Integer
        Public Property IdProduto As Integer
        Public Property IdPlano As Integer
        Public Property NomeProd As String = ""
        Public Property Descricao As String = ""
        Public Property Referencia As String = ""
        Public Property Iva As Integer
        Public Property DataFaturacaoEsperada As Date
        Public Property DataAplicavel As Date
        ''' <summary>Valor final da linha (depois do desconto).</summary>
        Public Property Valor As Double
        ''' <summary>Desconto em percentagem.</summary>
        Public Property Desconto As Double
        ''' <summary>Preço sem desconto.</summary>
        Public Property PrSD As Double
        Public Property PrecoUnitario As Double
        Public Property Quantidade As Double = 1
        Public Property QuantVariavel As Boolean
        Public Property Isento As Boolean
        Public Property ValorAplicado As Double
        ''' <summary>Documento (fatura) que faturou a linha; vazio se ainda não foi faturada.</summary>
        Public Property IDdoc As String = ""
        Public Property DescricaoDocumento As String = ""
        Public Property IdLinha As Integer
        ' Nota de crédito
        Public Property NC As Boolean
        Public Property DataPrevNC As Date = New Date(1900, 1, 1)
        Public Property IdDocNC As String = ""
        Public Property DescrNC As String = ""
        Public Property ValorNC As Double
        Public Property TxDescontoNC As Double
        ' Nota de débito
        Public Property IdDocND As String = ""
        Public Property DescrND As String = ""
        Public Property IdDocProForma As String = ""
        Public Property PlanoRemovido As Boolean
        Public Property LinhaGuid As String = ""
        Public Property CreatedBy As String = ""
        Public Property Obs As String = ""

        ''' <summary>Igual a IdProduto (nome usado na faturação por produtos).</summary>
        Public ReadOnly Property IdArtigo As Integer
            Get
                Return IdProduto
            End Get
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ID As Integer, AgendaID As Integer, IdResponsavel As Integer, IdProduto As Integer, NomeProd As String, Descricao As String,
                       Referencia As String, Iva As Integer, DataFaturacaoEsperada As Date, Valor As Double, IdPlano As Integer, DataAplicavel As Date,
                       Desconto As Double, IDdoc As String, PrSD As Double, Quantidade As Double, Isento As Boolean, ValorAplicado As Double,
                       DescricaoDocumento As String, DataPrevNC As Date, NC As Boolean, IdDocNC As String, DescrNC As String, ValorNC As Double,
                       PlanoRemovido As Boolean, IdDocND As String, DescrND As String, IdDocProForma As String, LinhaGuid As String,
                       CreatedBy As String, Obs As String, PrecoUnitario As Double, QuantVariavel As Boolean)
            Me.ID = ID
            Me.AgendaID = AgendaID
            Me.IdResponsavel = IdResponsavel
            Me.IdProduto = IdProduto
            Me.NomeProd = NomeProd
            Me.Descricao = Descricao
            Me.Referencia = Referencia
            Me.Iva = Iva
            Me.DataFaturacaoEsperada = DataFaturacaoEsperada
            Me.Valor = Valor
            Me.IdPlano = IdPlano
            Me.DataAplicavel = DataAplicavel
            Me.Desconto = Desconto
            Me.IDdoc = IDdoc
            Me.PrSD = PrSD
            Me.Quantidade = Quantidade
            Me.Isento = Isento
            Me.ValorAplicado = ValorAplicado
            Me.DescricaoDocumento = DescricaoDocumento
            Me.DataPrevNC = DataPrevNC
            Me.NC = NC
            Me.IdDocNC = IdDocNC
            Me.DescrNC = DescrNC
            Me.ValorNC = ValorNC
            Me.PlanoRemovido = PlanoRemovido
            Me.IdDocND = IdDocND
            Me.DescrND = DescrND
            Me.IdDocProForma = IdDocProForma
            Me.LinhaGuid = LinhaGuid
            Me.CreatedBy = CreatedBy
            Me.Obs = Obs
            Me.PrecoUnitario = PrecoUnitario
            Me.QuantVariavel = QuantVariavel
        End Sub

        ''' <summary>
        ''' Cópia da linha. Com ManterIds = False a cópia é uma linha nova: sem ID, sem documento
        ''' (fatura, nota de crédito/débito, pró-forma) e com um LinhaGuid novo.
        ''' </summary>
        Public Function Clone(ManterIds As Boolean) As LinhaAgenda
            Dim Copia = DirectCast(Me.MemberwiseClone(), LinhaAgenda)
            If Not ManterIds Then
                Copia.ID = 0
                Copia.IdLinha = 0
                Copia.IDdoc = ""
                Copia.DescricaoDocumento = ""
                Copia.IdDocNC = ""
                Copia.IdDocND = ""
                Copia.IdDocProForma = ""
                Copia.LinhaGuid = Guid.NewGuid().ToString()
            End If
            Return Copia
        End Function

        ''' <summary>
        ''' Calcula o valor final de uma linha de quantidade variável: quantidade x preço unitário,
        ''' menos o desconto (Desconto em percentagem de CemPorCento), arredondando cada passo a 2 casas;
        ''' o preço sem desconto (PrSD) fica o preço unitário.
        ''' Exemplo: 3 x 12,50 = 37,50; com 10% de desconto (3,75) fica 33,75.
        ''' </summary>
        Public Sub CalculaValorFinalQuantidadeVariavel(CemPorCento As Integer)
            Dim PrecoTotal As Decimal = Math.Round(CDec(Quantidade) * CDec(PrecoUnitario), 2, MidpointRounding.AwayFromZero)
            Me.PrSD = PrecoUnitario
            If Desconto > 0 AndAlso CemPorCento <> 0 Then
                Dim ValorDesconto As Decimal = Math.Round(PrecoTotal * (CDec(Desconto) / CemPorCento), 2, MidpointRounding.AwayFromZero)
                PrecoTotal = Math.Round(PrecoTotal - ValorDesconto, 2, MidpointRounding.AwayFromZero)
            End If
            Me.Valor = CDbl(PrecoTotal)
        End Sub

        ''' <summary>
        ''' Linha de documento (para notas de crédito/débito) a partir desta linha de agenda.
        ''' Com UsaQuantidades e a linha de quantidade variável, leva quantidade e preço unitário;
        ''' senão vai com quantidade 1 e o valor da linha.
        ''' </summary>
        Public Function ConvertLinhaDocumento(Referencia As String, UsaQuantidades As Boolean) As LinhasDocumento
            Dim Linha As New LinhasDocumento
            Linha.Referencia = If(String.IsNullOrEmpty(Referencia), Me.Referencia, Referencia)
            Linha.Descricao = Me.Descricao
            Linha.Iva = Me.Iva
            Linha.TaxaIva = Me.Iva
            Linha.IvaIncluido = True
            Linha.IDDoc = Me.IDdoc
            Linha.RefLinhaAgenda = Me
            If UsaQuantidades AndAlso Me.QuantVariavel AndAlso Me.Quantidade <> 0 Then
                Linha.Quantidade = CDec(Me.Quantidade)
                Linha.PrSD = Math.Round(Me.Valor / Me.Quantidade, 4)
            Else
                Linha.Quantidade = 1
                Linha.PrSD = Me.Valor
            End If
            Linha.Desconto = 0
            Linha.Valor = CDec(Me.Valor)
            Return Linha
        End Function

        ''' <summary>Dias que faltam até à data de faturação esperada (negativo se já passou).</summary>
        Public Function DaDiasAteFaturacaoEsperada() As Integer
            Return CInt((DataFaturacaoEsperada.Date - Date.Today).TotalDays)
        End Function
    End Class

End Namespace
