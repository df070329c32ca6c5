' The program's data types: Faturacao.DBASE.Models.Agenda (a student's yearly plan of charges and its lines).
' Only the members the screens (src/) use.
Imports System.Collections.Generic
Imports Faturacao.ExternalServices.Domain

Namespace DBASE.Models.Agenda

    ''' <summary>
    ''' A student's agenda for a school year: the yearly plan of charges, invoiced to the given NIF.
    ''' </summary>
    Public Class Agenda
        Public Property ID As Integer
        Public Property AnoLetivo As Integer
        Public Property IdAluno As Integer
        Public Property NIF As String = ""
        Public Property NumProcesso As String = ""
        ''' <summary>Discount rate type given to the student (0 = none).</summary>
        Public Property IdDesconto As Integer
        ''' <summary>Frequency of the charges (monthly, quarterly, ...), as in Utils.PreencheComboPeriodicidade.</summary>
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
    ''' Agenda line with the student it belongs to.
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
    ''' A line of a student's agenda: a product to invoice on a date, with amount, discount and VAT,
    ''' and the documents (invoice, credit note, debit note, pro forma) that already refer to it.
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
        ''' <summary>Final amount of the line (after discount).</summary>
        Public Property Valor As Double
        ''' <summary>Discount as a percentage.</summary>
        Public Property Desconto As Double
        ''' <summary>Price before discount.</summary>
        Public Property PrSD As Double
        Public Property PrecoUnitario As Double
        Public Property Quantidade As Double = 1
        Public Property QuantVariavel As Boolean
        ''' <summary>Document (invoice) that invoiced the line; empty if not invoiced yet.</summary>
        Public Property IDdoc As String = ""
        Public Property DescricaoDocumento As String = ""
        Public Property IdLinha As Integer
        ' Credit note
        Public Property NC As Boolean
        Public Property DataPrevNC As Date = New Date(1900, 1, 1)
        Public Property IdDocNC As String = ""
        Public Property DescrNC As String = ""
        Public Property ValorNC As Double
        Public Property TxDescontoNC As Double
        ' Debit note
        ''' <summary>The line is for a debit note (set where a note's own line is made).</summary>
        Public Property ND As Boolean
        Public Property IdDocND As String = ""
        Public Property DescrND As String = ""
        Public Property IdDocProForma As String = ""
        Public Property PlanoRemovido As Boolean
        Public Property LinhaGuid As String = ""
        Public Property CreatedBy As String = ""
        Public Property Obs As String = ""

        ''' <summary>Same as IdProduto (the name used when invoicing by product).</summary>
        Public ReadOnly Property IdArtigo As Integer
            Get
                Return IdProduto
            End Get
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ID As Integer, AgendaID As Integer, IdResponsavel As Integer, IdProduto As Integer, NomeProd As String, Descricao As String,
                       Referencia As String, Iva As Integer, DataFaturacaoEsperada As Date, Valor As Double, IdPlano As Integer, DataAplicavel As Date,
                       Desconto As Double, IDdoc As String, PrSD As Double, Quantidade As Double, NC As Boolean, ValorNC As Double,
                       DescricaoDocumento As String, DataPrevNC As Date, ND As Boolean, IdDocNC As String, DescrNC As String, TxDescontoNC As Double,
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
            Me.DescricaoDocumento = DescricaoDocumento
            Me.DataPrevNC = DataPrevNC
            Me.NC = NC
            Me.ND = ND
            Me.IdDocNC = IdDocNC
            Me.DescrNC = DescrNC
            Me.ValorNC = ValorNC
            Me.TxDescontoNC = TxDescontoNC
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
        ''' Copy of the line. With ManterIds = False the copy is a new line: no ID, no document
        ''' (invoice, credit/debit note, pro forma) and a new LinhaGuid; it keeps the document's
        ''' description (DescricaoDocumento), which JEscolherLinhas names in its warning.
        ''' </summary>
        Public Function Clone(ManterIds As Boolean) As LinhaAgenda
            Dim Copia = DirectCast(Me.MemberwiseClone(), LinhaAgenda)
            If Not ManterIds Then
                Copia.ID = 0
                Copia.IdLinha = 0
                Copia.IDdoc = ""
                Copia.IdDocNC = ""
                Copia.IdDocND = ""
                Copia.IdDocProForma = ""
                Copia.LinhaGuid = Guid.NewGuid().ToString()
            End If
            Return Copia
        End Function

        ''' <summary>
        ''' Computes the final amount of a variable-quantity line: quantity x unit price,
        ''' less the discount (Desconto as a percentage of CemPorCento), rounding each step to 2 places.
        ''' The price before discount (PrSD) becomes the unit price.
        ''' Example: 3 x 12,50 = 37,50; with a 10% discount (3,75) it is 33,75.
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
        ''' Document line (for credit/debit notes) from this agenda line.
        ''' With UsaQuantidades and a variable-quantity line, it takes the quantity and unit price;
        ''' otherwise quantity 1 and the line's amount.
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

        ''' <summary>Days left until the expected invoicing date (negative if it has passed).</summary>
        Public Function DaDiasAteFaturacaoEsperada() As Integer
            Return CInt((DataFaturacaoEsperada.Date - Date.Today).TotalDays)
        End Function
    End Class

End Namespace
