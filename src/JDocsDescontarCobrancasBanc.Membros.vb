' Missing members of the JDocsDescontarCobrancasBanc class: CarregaDados reads again, for the client of
' the document to collect and between the chosen dates, the documents with an amount to deduct (credit
' notes and advances, not annulled, with an amount pending). A grid click prints the document or updates
' the chosen totals. DocumentosParaDescontar also serves JCriarRemBancariaDocs.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Partial Public Class JDocsDescontarCobrancasBanc

    ''' <summary>
    ''' Credit notes and advances of the given clients (by NIF), not annulled and with an amount
    ''' pending, dated between dataInicio and dataFim.
    ''' </summary>
    Friend Shared Function DocumentosParaDescontar(acesso As AcessoServico, nifs As List(Of String), dataInicio As Date, dataFim As Date) As List(Of DocumentosHistorico)
        Dim resultado As New List(Of DocumentosHistorico)
        If acesso Is Nothing OrElse acesso.TipoDocs Is Nothing OrElse nifs Is Nothing OrElse nifs.Count = 0 Then Return resultado
        Dim tiposDescontar = {TipoDoc.NotaCredito, TipoDoc.Nota_de_Credito, TipoDoc.NotasDeCredito, TipoDoc.Notas_de_Credito_de_Clientes,
                              TipoDoc.AdiantamentoCliente, TipoDoc.Adiantamento_de_Cliente, TipoDoc.AdiantamentoRecibo,
                              TipoDoc.RecibosAdiantamento, TipoDoc.RecibosDeAdiantamento}
        Dim codigos = acesso.TipoDocs.FindAll(Function(x) tiposDescontar.Contains(x.TipoIdent)).Select(Function(x) x.CodTipoDoc).Distinct().ToList()
        If codigos.Count = 0 Then Return resultado

        Dim ws As New Global.Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(acesso)
        Dim filtro As New DadosFiltro(nifs.Distinct().ToList(), True, codigos, New List(Of String)) With {.DataInicio = dataInicio, .DataFim = dataFim}
        Dim msg As String = ""
        Dim lista = ws.GetDocumentosHistorico(msg, filtro)
        If lista Is Nothing Then
            If Not String.IsNullOrEmpty(msg) Then Throw New Exception(msg)
            Return resultado
        End If
        Return lista.FindAll(Function(h) h IsNot Nothing AndAlso Not h.Anulado AndAlso h.ValorPendente <> 0 AndAlso
                                         h.DataDoc.Date >= dataInicio.Date AndAlso h.DataDoc.Date <= dataFim.Date)
    End Function

    Private Sub CarregaDados()
        Try
            Dim nif = If(_docVerificar IsNot Nothing AndAlso _docVerificar.Cliente IsNot Nothing, _docVerificar.Cliente.Nif, "")
            If String.IsNullOrWhiteSpace(nif) Then
                _listaDocumentos = New List(Of DocumentosHistorico)
                Exit Sub
            End If
            _listaDocumentos = DocumentosParaDescontar(_dadosAcesso, New List(Of String) From {nif}, _dataInicio, _dataFim)
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString()
        End Try
    End Sub

    Private Sub DGDocumentos_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs)
        If e.RowIndex < 0 OrElse e.RowIndex >= DGDocumentos.Rows.Count Then Exit Sub
        Dim info = TryCast(DGDocumentos.Rows(e.RowIndex).Tag, DocumentosHistorico)
        If info Is Nothing Then Exit Sub
        _linhaSelecionada = info

        If e.ColumnIndex = dgImgImprimir.Index Then
            Dim codRecibos = _dadosAcesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.Recibo).Select(Function(x) x.CodTipoDoc).ToList()
            If codRecibos.Contains(info.TipoDoc) Then
                ImprimirRecibo(info)
            Else
                ImprimirDoc(info)
            End If
        ElseIf e.ColumnIndex = dgChkSelDoc.Index Then
            CalculaTotais()
        End If
    End Sub

End Class
