' Missing member of the JExtratoContaCorrente class: the document type + series key, in the format of
' the keys of DocumentosGeralService.GetHashSerieConfig ("TIPO|SERIE").
Partial Public Class JExtratoContaCorrente

    Private Shared Function CriaChave(tipoDoc As String, serie As String) As String
        Return If(tipoDoc, "").Trim() & "|" & If(serie, "").Trim()
    End Function

End Class
