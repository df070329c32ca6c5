' Missing member of the JOpcoesEstatisticas class: lists the school's sales document types
' ("code - description"), all checked.
Imports Faturacao.ExternalServices.Domain

Partial Public Class JOpcoesEstatisticas

    Private Sub PreencheTiposDoc()
        ' Cleared first, so calling this again does not add the types a second time.
        chkLstTiposDoc.Items.Clear()
        Dim acesso = New Global.Faturacao.API.V1.AcessoAoServico(CnnIdent).Get(1)
        If acesso Is Nothing OrElse acesso.TipoDocs Is Nothing Then Exit Sub
        ' Null entries, non-sales modules and blank codes are skipped; sorting by code puts "FR"
        ' before "FT".
        For Each t In acesso.TipoDocs.Where(Function(x) x IsNot Nothing AndAlso x.Modulo = ModuloFaturacao.Venda AndAlso Not String.IsNullOrWhiteSpace(x.CodTipoDoc)).
                                       OrderBy(Function(x) x.CodTipoDoc)
            Dim i = chkLstTiposDoc.Items.Add(t.CodTipoDoc & " - " & t.Descr)
            chkLstTiposDoc.SetItemChecked(i, True)
        Next
        ' The master box is ticked only when at least one type was added.
        chkMarcarTipos.Checked = chkLstTiposDoc.Items.Count > 0
    End Sub

End Class
