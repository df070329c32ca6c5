' Missing members of the DocumentosSeries class: FillTipos fills the grid with the access data's
' document types (description, type, default series and the actions). Clicking the images picks
' the series, edits the type, edits the map settings or deletes the type.
Imports Gizmox.WebGUI.Forms
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain

Partial Public Class DocumentosSeries

    ''' <summary>
    ''' Rebuilds the grid from Ac.TipoDocs, and each row keeps its ConfigTipoDoc in Tag so the click
    ''' handler can act on it without another lookup.
    ''' </summary>
    Private Sub FillTipos()
        Dim imgEditar = MyResources.GetIcon(MyResourcesIcons.lapis)
        Dim imgEditarTipo = MyResources.GetIcon(MyResourcesIcons.ValidarDoc)
        Dim imgConfig = MyResources.GetIcon(MyResourcesIcons.Config)
        Dim imgRemover = MyResources.GetIcon(MyResourcesIcons.delete)

        ' The rows are cleared before the null check, so with no access data or no types the grid
        ' ends up empty rather than showing the previous rows.
        DGTipoDocs.Rows.Clear()
        If Ac Is Nothing OrElse Ac.TipoDocs Is Nothing Then Exit Sub
        For Each info In Ac.TipoDocs
            ' Null entries are skipped, so the grid can have fewer rows than the list.
            If info Is Nothing Then Continue For
            Dim i = DGTipoDocs.Rows.Add(info.Descr, info.Tipo, info.SeriePorDefeito, imgEditar, imgEditarTipo, imgConfig, imgRemover)
            Dim row = DGTipoDocs.Rows(i)
            row.Cells(dgImgEditar.Index).ToolTipText = "Escolher a série"
            row.Cells(dgImgEditarTipo.Index).ToolTipText = "Editar o tipo de documento"
            row.Cells(dgImgConfig.Index).ToolTipText = "Definições dos mapas"
            row.Cells(dgImgRemover.Index).ToolTipText = "Eliminar"
            row.Tag = info
        Next
        DGTipoDocs.Update()
    End Sub

    Private Sub DGTipoDocs_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs)
        ' Header clicks arrive with row index -1 and are ignored, as are rows whose Tag is not a
        ' ConfigTipoDoc.
        If e.RowIndex < 0 OrElse e.RowIndex >= DGTipoDocs.Rows.Count Then Exit Sub
        Dim row = DGTipoDocs.Rows(e.RowIndex)
        Dim info = TryCast(row.Tag, ConfigTipoDoc)
        If info Is Nothing Then Exit Sub

        Select Case e.ColumnIndex
            Case dgImgEditar.Index
                ' The type is kept in TipoDocSerieEscolhido before the dialog opens, and
                ' EscolheuSerie is wired only to this dialog.
                TipoDocSerieEscolhido = info
                Dim dlg As New JSeries()
                dlg.PopulateForm(info.CodTipoDoc, info.CodTipoDoc, False, info)
                AddHandler dlg.EscolheuSerie, AddressOf EscolheuSerie
                dlg.ShowDialog()

            Case dgImgEditarTipo.Index
                ' Choosing a series is open to every user, but editing the type, editing the map
                ' settings and deleting all need UtInovar.
                If Not UtInovar Then Exit Sub
                Dim f As New JEditarTipoDocumentos()
                f.PopulateForm(Ac, info)
                AddHandler f.GravouDados, AddressOf gravouTipoDocumento
                f.ShowDialog()

            Case dgImgConfig.Index
                If Not UtInovar Then Exit Sub
                Dim f As New JEditarDefinicoesTipoDocumentos()
                f.PopulateForm(Ac, info)
                AddHandler f.GravouDados, AddressOf gravouTipoDocumento
                f.ShowDialog()

            Case dgImgRemover.Index
                If Not UtInovar Then Exit Sub
                ' The lambda captures this row and type, so the delete runs on what the user
                ' confirmed.
                MyMsg.YN("Eliminar o tipo de documento " & info.Descr & "?", Sub() EliminarTipoDoc(info, row))
        End Select
    End Sub

End Class
