' Back end do produto (substitui a biblioteca Faturacao): Faturacao.Reporting.Liquidacao.
' Cabeçalho de uma liquidação (recibo) tal como o programa de faturação a devolve: documento, cliente, modo de pagamento e valor.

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
