' The product's back end (replaces the Faturacao library): Faturacao.Reporting.Liquidacao.
' Header of a settlement (receipt) as the invoicing program returns it: document, client, payment method and amount.

Namespace Reporting

    Public Class Liquidacao
        Public Property IdRecibo As String = ""
        Public Property TipoDoc As String = ""
        Public Property Serie As String = ""
        Public Property NumDoc As Object
        Public Property DataDoc As Object
        Public Property DataIntro As Object
        Public Property DataAtualizacao As Object
        Public Property Entidade As Object
        Public Property NIF As Object
        Public Property NomeCli As Object
        Public Property ModoPag As Object
        Public Property Obs As Object
        Public Property Valor As Double
    End Class

End Namespace
