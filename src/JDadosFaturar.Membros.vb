' Members of JDadosFaturar that the screen calls and that were missing from src: checking the series
' of the documents to issue (existence, validity on the document date and communication to the AT).
Imports MilaLia.Core
Imports Faturacao.ExternalServices.Domain

Partial Public Class JDadosFaturar

    ''' <summary>
    ''' Checks the series of each document to issue for its type and date (credit notes with the
    ''' credit notes' date, the others with the document date). Errors go to _LstErrosSeries and
    ''' lbErrosSeries; with MostrarErro they are also shown in a message.
    ''' </summary>
    Private Function SeriesValidas(Optional ByVal MostrarErro As Boolean = False) As Boolean
        _LstErrosSeries.Clear()
        If ListaDocs Is Nothing OrElse ListaDocs.Count = 0 Then Return True

        If _LstSeries Is Nothing Then
            _LstSeries = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent).GetListaSeries
        End If

        Dim HashNC As HashSet(Of String) = DadosAcesso.GetTiposDocsNotaCredito

        If DadosAcesso.TipoDocs.Count = 0 OrElse _LstSeries.Count = 0 Then
            _LstErrosSeries.Add("Não existem séries definidas para o ano " & DpDataDoc.Value.Year)
        Else
            For Each doc As Documento In ListaDocs
                Dim CodTipoDoc As String = If(String.IsNullOrEmpty(doc.TipoDocumento), doc.TipoDoc, doc.TipoDocumento)
                Dim Serie As String = doc.Serie
                Dim DataDoc As Date = If(HashNC.Contains(CodTipoDoc), DpDataNotaCredito.Value.Date, DpDataDoc.Value.Date)
                Dim Msg As String = ""

                Dim SerieDoc As SeriesDocs = _LstSeries.Find(Function(x) x.TipoDoc = CodTipoDoc AndAlso x.Serie = Serie)
                If SerieDoc Is Nothing OrElse Not (DataDoc >= SerieDoc.DataInicial.Date AndAlso DataDoc <= SerieDoc.DataFinal.Date) Then
                    Msg = "A série '" & Serie & "' não é válida para o tipo de documento " & CodTipoDoc
                Else
                    Dim TipoIdentTipDoc As Global.Faturacao.ExternalServices.TipoDoc = Global.Faturacao.ExternalServices.TipoDoc.Nenhum
                    Dim CfgTipoDoc As ConfigTipoDoc = DadosAcesso.TipoDocs.FirstOrDefault(Function(x) x.CodTipoDoc = CodTipoDoc)
                    If CfgTipoDoc IsNot Nothing Then TipoIdentTipDoc = CfgTipoDoc.TipoIdent
                    If DataDoc.Year >= 2023 AndAlso ApplicationHelper.ComunicaSerie(SessionHelper.NIFEscola, TipoIdentTipDoc) AndAlso String.IsNullOrEmpty(SerieDoc.CodigoAT) Then
                        Msg = "A série '" & Serie & "' não está comunicada para o tipo de documento " & CodTipoDoc
                    End If
                End If

                If Msg <> "" AndAlso Not _LstErrosSeries.Contains(Msg) Then _LstErrosSeries.Add(Msg)
            Next
        End If

        If _LstErrosSeries.Count = 0 Then Return True

        lbErrosSeries.Text = If(_LstErrosSeries.Count = 1, _LstErrosSeries(0), "Existem séries inválidas para a data do documento")
        If MostrarErro Then MyMsg.W(String.Join(vbCrLf, _LstErrosSeries))
        Return False
    End Function

End Class
