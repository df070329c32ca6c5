' Missing member of the JRelacaoDocumentosV2 class (wired in New to DGDocumentos.CellClick): the image
' prints the row's document. Receipt module types take the receipts path.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Partial Public Class JRelacaoDocumentosV2

    Private Sub DGDocumentos_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs)
        If e.RowIndex < 0 OrElse e.RowIndex >= DGDocumentos.Rows.Count Then Exit Sub
        If e.ColumnIndex <> dgImgImprimir.Index Then Exit Sub
        Dim info = TryCast(DGDocumentos.Rows(e.RowIndex).Tag, DocumentosHistorico)
        If info Is Nothing Then Exit Sub

        Dim codRecibos = DadosAcesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.Recibo).Select(Function(x) x.CodTipoDoc).ToList()
        If codRecibos.Contains(info.TipoDoc) Then
            ImprimirRecibo(info)
        Else
            ImprimirDoc(info)
        End If
    End Sub

End Class
