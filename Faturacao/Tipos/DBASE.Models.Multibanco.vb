' Tipos de dados do programa: Faturacao.DBASE.Models.Multibanco (configuração dos serviços de pagamento por referência e registo dos
' pagamentos recebidos). Só os membros que os ecrãs (src/) usam.
Imports ServiceStack.Text

Namespace DBASE.Models.Multibanco

    ''' <summary>
    ''' Configuração de um serviço de pagamentos (Eupago, IfThenPay, IZIpay): os dados próprios do serviço vão em JSON (JsonModel)
    ''' e Classname diz a classe desses dados.
    ''' </summary>
    Public Class ConfigMultibanco
        Public Property ID As Integer
        Public Property Servicename As String = ""
        Public Property Classname As String = ""
        Public Property JsonModel As String = ""
        Public Property Ativo As Boolean

        ''' <summary>Guarda em JsonModel os dados do serviço (e em Classname o nome da classe).</summary>
        Public Sub SerializeModel(Modelo As Object)
            If Modelo Is Nothing Then
                JsonModel = ""
                Exit Sub
            End If
            JsonModel = JsonSerializer.SerializeToString(Modelo, Modelo.GetType())
            Classname = Modelo.GetType().Name
        End Sub
    End Class

    ''' <summary>Dados do serviço Eupago.</summary>
    Public Class EupagoConfig
        Public Property APIKey As String = ""
        Public Property ClientId As String = ""
        Public Property ClientSecret As String = ""
        Public Property Entidade As String = ""
    End Class

    ''' <summary>Registo de um pagamento por referência recebido (ou do erro ao tratá-lo).</summary>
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
