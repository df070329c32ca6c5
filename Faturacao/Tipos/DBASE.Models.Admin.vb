' Tipos de dados do programa: Faturacao.DBASE.Models.Admin e Faturacao.DBASE.Enumerados.
' Só os membros que os ecrãs (src/) usam.
Imports System.Collections.Generic
Imports Faturacao.DBASE.Models.Documentos

Namespace DBASE.Models.Admin

    ''' <summary>Recibo guardado com as suas linhas.</summary>
    Public Class ReciboLinhas
        Public Property Recibo As DocumentoDeLiquidacao
        Public Property Linhas As New List(Of LinhaDocumentoDeLiquidacao)
    End Class

End Namespace

Namespace DBASE.Enumerados

    ''' <summary>Valor pendente de um documento.</summary>
    Public Class ValorPendente
        Public Property IDDoc As String = ""
        Public Property TotalDocumento As Decimal
        Public Property Pendente As Decimal
    End Class

End Namespace
