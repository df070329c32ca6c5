' The program's data types: Faturacao.DBASE.Models.Multibanco (settings of the reference payment services and the log of
' payments received). Only the members the screens (src/) use.
Imports ServiceStack.Text

Namespace DBASE.Models.Multibanco

    ''' <summary>
    ''' Setting of a payment service (Eupago, IfThenPay, IZIpay): the service's own data goes as JSON (JsonModel)
    ''' and Classname names the class of that data.
    ''' </summary>
    Public Class ConfigMultibanco
        Public Property ID As Integer
        Public Property Servicename As String = ""
        Public Property Classname As String = ""
        Public Property JsonModel As String = ""
        Public Property Ativo As Boolean

        ''' <summary>Stores the service's data in JsonModel (and the class name in Classname).</summary>
        Public Sub SerializeModel(Modelo As Object)
            If Modelo Is Nothing Then
                JsonModel = ""
                Exit Sub
            End If
            JsonModel = JsonSerializer.SerializeToString(Modelo, Modelo.GetType())
            Classname = Modelo.GetType().Name
        End Sub
    End Class

    ''' <summary>Eupago service data.</summary>
    Public Class EupagoConfig
        Public Property APIKey As String = ""
        Public Property ClientId As String = ""
        Public Property ClientSecret As String = ""
        Public Property Entidade As String = ""
    End Class

    ''' <summary>Record of a reference payment received (or of the error in handling it).</summary>
    Public Class LogPagamentoMB
        Public Property ID As Integer
        Public Property Referencia As String = ""
        Public Property Valor As Decimal
        Public Property DtHrPagamento As Date?
        Public Property Erro As String = ""
        Public Property IDdoc As String
        Public Property DescricaoDoc As String
        Public Property CreatedOn As Date
    End Class

End Namespace
