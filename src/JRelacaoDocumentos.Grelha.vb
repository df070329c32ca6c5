' Missing member of the JRelacaoDocumentos class (wired in New to DGDocumentos.CellClick): choosing a
' row keeps it and enables the annul button by permission. The image prints the document (receipts
' through the receipts path).
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Partial Public Class JRelacaoDocumentos

    Private Sub DGDocumentos_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs)
        If e.RowIndex < 0 OrElse e.RowIndex >= DGDocumentos.Rows.Count Then Exit Sub
        Dim info = TryCast(DGDocumentos.Rows(e.RowIndex).Tag, InfoDocumentoAgenda)
        If info Is Nothing Then Exit Sub
        _LinhaSelecionada = info
        AlteraEstadoAcessoBotaoAnular(info)

        If e.ColumnIndex = dgImgImprimir.Index Then
            Dim codRecibos = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Recibo OrElse x.TipoIdent = TipoDoc.ReciboCVY OrElse
                                                                        x.TipoIdent = TipoDoc.ReciboSimplificado OrElse x.TipoIdent = TipoDoc.Adiantamento_de_Cliente).
                                                  Select(Function(x) x.CodTipoDoc).ToList()
            If codRecibos.Contains(info.Documento.TipoDoc) Then
                ImprimirRecibo(info)
            Else
                ImprimirDoc(info)
            End If
        End If
    End Sub

End Class
