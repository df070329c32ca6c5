' Membro em falta da classe JRelacaoDocumentosMultas (ligado em New a DGDocumentos.CellClick):
' escolher uma linha guarda-a; a imagem imprime a multa da linha.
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
