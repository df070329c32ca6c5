' Membro em falta da classe JExtratoContaCorrente: chave tipo de documento + série, no formato das
' chaves de DocumentosGeralService.GetHashSerieConfig ("TIPO|SERIE").
Partial Public Class JExtratoContaCorrente

    Private Shared Function CriaChave(tipoDoc As String, serie As String) As String
        Return If(tipoDoc, "").Trim() & "|" & If(serie, "").Trim()
    End Function

End Class
