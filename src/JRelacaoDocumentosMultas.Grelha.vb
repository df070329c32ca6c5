' Missing member of the JRelacaoDocumentosMultas class (wired in New to DGDocumentos.CellClick):
' choosing a row keeps it. The image prints the row's fine.
Imports Gizmox.WebGUI.Forms

Partial Public Class JRelacaoDocumentosMultas

    Private Sub DGDocumentos_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs)
        If e.RowIndex < 0 OrElse e.RowIndex >= DGDocumentos.Rows.Count Then Exit Sub
        Dim info = TryCast(DGDocumentos.Rows(e.RowIndex).Tag, InfoDocumentoAgenda)
        If info Is Nothing Then Exit Sub
        _LinhaSelecionada = info
        If e.ColumnIndex = dgImgImprimir.Index Then ImprimirDoc(info)
    End Sub

End Class
