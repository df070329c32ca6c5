' Tipos de dados do programa no espaço de nomes Faturacao: as remessas bancárias (débitos diretos SEPA).
' Só os membros que os ecrãs (src/) usam.
Imports System.Collections.Generic

''' <summary>
''' Linha de uma remessa bancária (cobrança por débito direto de um documento).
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

    ''' <summary>Nome do documento de origem, por exemplo "FA 2024/15".</summary>
    Public ReadOnly Property GetNomeDocOrigem As String
        Get
            Return String.Format("{0} {1}/{2}", TipoDocOrig, SerieOrig, NumeroOrig)
        End Get
    End Property
End Class

''' <summary>
''' Remessa bancária (ficheiro de cobranças por débito direto).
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
