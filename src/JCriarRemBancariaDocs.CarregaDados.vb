' Missing member of the JCriarRemBancariaDocs class: reads, for the clients of the documents to collect,
' the documents with an amount that can be deducted (JDocsDescontarCobrancasBanc.DocumentosParaDescontar).
Imports Faturacao.ExternalServices.Domain

Partial Public Class JCriarRemBancariaDocs

    Private Sub CarregaDados(dataInicio As Date, dataFim As Date, lista As List(Of Documento))
        _listaDocumentosHist = New List(Of DocumentosHistorico)
        Try
            Dim nifs = If(lista, New List(Of Documento)).Where(Function(d) d IsNot Nothing AndAlso d.Cliente IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(d.Cliente.Nif)).
                Select(Function(d) d.Cliente.Nif).Distinct().ToList()
            _listaDocumentosHist = JDocsDescontarCobrancasBanc.DocumentosParaDescontar(DadosAcesso, nifs, dataInicio, dataFim)
        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString()
        End Try
    End Sub

End Class
