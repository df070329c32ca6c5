' The program's data types in the Faturacao namespace: bank collections (SEPA direct debits).
' Only the members the screens (src/) use.
Imports System.Collections.Generic

''' <summary>
''' Line of a bank collection (direct-debit collection of a document).
''' </summary>
Public Class LinhasRemessasBanc
    Public Property IdRemessa As Integer
    Public Property IDDocOrig As String = ""
    Public Property TipoDocOrig As String = ""
    Public Property SerieOrig As String = ""
    Public Property NumeroOrig As Integer
    Public Property Referencia As String = ""
    Public Property Mandato As String = ""
    Public Property IBAN As String = ""
    Public Property SwiftBIC As String = ""
    Public Property NIF As String = ""
    Public Property NomeCliente As String = ""
    Public Property TotalDocumento As Double
    Public Property EstadoCobranca As String = ""
    Public Property CodigoReversao As String = ""
    Public Property DescricaoReversao As String = ""

    ''' <summary>Name of the source document, e.g. "FA 2024/15".</summary>
    Public ReadOnly Property GetNomeDocOrigem As String
        Get
            Return String.Format("{0} {1}/{2}", TipoDocOrig, SerieOrig, NumeroOrig)
        End Get
    End Property
End Class

''' <summary>
''' Bank collection (file of direct-debit collections).
''' </summary>
Public Class RemessaBancaria
    Public Property Id As Integer
    Public Property IdFicheiro As Integer
    Public Property DataRemessa As Date
    Public Property DataCobranca As Date
    Public Property ValorTotal As Double
    Public Property LinhasRem As New List(Of LinhasRemessasBanc)
    Public Property ReExportar As Boolean
    Public Property FoiReExportado As Boolean
    Public Property TotalmenteRejeitada As Boolean
    Public Property RespCodigoMsgCabecalho As String = ""
    Public Property RespMsgCabecalho As String = ""
End Class
