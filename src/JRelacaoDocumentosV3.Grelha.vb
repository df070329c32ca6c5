' Missing member of the JRelacaoDocumentosV3 class (wired in New to DGAgendasSemDoc.CellContentClick):
' the image prints the row's document. Receipt module types take the receipts path.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Models.Documentos

Partial Public Class JRelacaoDocumentosV3

    Private Sub DGAgendasSemDoc_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs)
        If e.RowIndex < 0 OrElse e.RowIndex >= DGAgendasSemDoc.Rows.Count Then Exit Sub
        If e.ColumnIndex <> dgAgendaImgImprimir.Index Then Exit Sub
        Dim relacao = TryCast(DGAgendasSemDoc.Rows(e.RowIndex).Tag, RelacaoAgendaDocumento)
        If relacao Is Nothing OrElse relacao.Doc Is Nothing Then Exit Sub

        Dim codRecibos = DadosAcesso.TipoDocs.FindAll(Function(x) x.Modulo = ModuloFaturacao.Recibo).Select(Function(x) x.CodTipoDoc).ToList()
        If codRecibos.Contains(relacao.Doc.TipoDoc) Then
            ImprimirRecibo(relacao.Doc)
        Else
            ImprimirDoc(relacao.Doc)
        End If
    End Sub

End Class
