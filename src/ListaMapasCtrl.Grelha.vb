' Missing member of the ListaMapasCtrl class: fills the grid with the maps of ListaMapas (one row per map,
' with the print image; the row keeps the InfoMapas in Tag).
Imports Faturacao.ExternalServices.WebServiceFaturacao.Mapas

Partial Public Class ListaMapasCtrl

    Private Sub PopulateGrid()
        Dim imgImprimir = MyResources.GetIcon(MyResourcesIcons.printer)
        DGMapas.Rows.Clear()
        If ListaMapas Is Nothing Then Exit Sub
        For Each mapa As MapasBase.InfoMapas In ListaMapas
            If mapa Is Nothing Then Continue For
            Dim i = DGMapas.Rows.Add(mapa.Descricao, imgImprimir)
            DGMapas.Rows(i).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            DGMapas.Rows(i).Tag = mapa
        Next
    End Sub

End Class
