' The program's data types: Faturacao.DBASE.Models.Admin and Faturacao.DBASE.Enumerados.
' Only the members the screens (src/) use.
Imports System.Collections.Generic
Imports Faturacao.DBASE.Models.Documentos

Namespace DBASE.Models.Admin

    ''' <summary>Stored receipt with its lines.</summary>
    Public Class ReciboLinhas
        Public Property Recibo As DocumentoDeLiquidacao
        Public Property Linhas As New List(Of LinhaDocumentoDeLiquidacao)
    End Class

End Namespace

Namespace DBASE.Enumerados

    ''' <summary>Pending amount of a document.</summary>
    Public Class ValorPendente
        Public Property IDDoc As String = ""
        Public Property TotalDocumento As Decimal
        Public Property Pendente As Decimal
    End Class

End Namespace
