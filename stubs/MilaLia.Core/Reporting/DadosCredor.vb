' Substitui MilaLia.Reporting.DadosCredor da framework MilaLia: os dados do credor SEPA impressos nos mandatos.
Namespace MilaLia.Reporting

    ''' <summary>Credor SEPA: nome e número de credor (o programa guarda também IBAN e BIC numa classe derivada).</summary>
    Public Class DadosCredor
        Public Property NomeCredor As String
        Public Property NumSEPA As String
    End Class

End Namespace
