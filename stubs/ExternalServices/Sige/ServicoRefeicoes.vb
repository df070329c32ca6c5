' Stands in for the school's meal service (SIGE), the web service that Faturacao.Services.SIGEservice calls at the
' address SIGE3Url of the access data. The demo data point that address at sige://localhost/, and App.config
' (system.net/webRequestModules) hands the "sige" scheme to this class, so the calls are answered in the same
' process from the demo tables of stubs/Host/escola.sql: meal types (sige_agrupamentos) and the meals booked and
' consumed per student and day (sige_refeicoes).
Imports System.IO
Imports System.Net
Imports Faturacao.ExternalServices.BdExterna
Imports Faturacao.ExternalServices.WebServiceFaturacao.Familias

Namespace ExternalServices.RefeicoesSIGE

    ''' <summary>Creates the requests to the meal service's addresses.</summary>
    Public Class ServicoRefeicoes
        Implements IWebRequestCreate

        Public Function Create(uri As Uri) As WebRequest Implements IWebRequestCreate.Create
            Return New Pedido(uri)
        End Function

        ''' <summary>The JSON answer of the service's API: api/agrupamentos/{grouping} (id -> description) and
        ''' api/refeicoes?ano=&amp;mes=&amp;diaInicio=&amp;diaFim= (meals per student and meal type in those days).</summary>
        Friend Shared Function Responde(uri As Uri) As String
            Dim caminho = uri.AbsolutePath.TrimEnd("/"c)
            If caminho.Contains("/api/agrupamentos/") Then
                Dim agrupamento = Uri.UnescapeDataString(caminho.Substring(caminho.LastIndexOf("/"c) + 1))
                Dim dt = BdQ("SELECT id, descricao FROM sige_agrupamentos WHERE agrupamento = @a ORDER BY id", Par("a", agrupamento))
                Return ServiceStack.Text.JsonSerializer.SerializeToString(dt.Rows.Cast(Of DataRow).ToDictionary(Function(r) CLng(LeI(r, "id")), Function(r) LeS(r, "descricao")))
            End If
            If caminho.EndsWith("/api/refeicoes") Then
                Dim q = Web.HttpUtility.ParseQueryString(uri.Query)
                Dim dt = BdQ("SELECT processo, id_tipo_refeicao, com_multa, count(*) FILTER (WHERE marcada) AS marcadas, count(*) FILTER (WHERE consumida) AS consumidas " &
                             "FROM sige_refeicoes WHERE data BETWEEN @i AND @f GROUP BY processo, id_tipo_refeicao, com_multa ORDER BY processo, id_tipo_refeicao",
                             Par("i", New Date(CInt(q("ano")), CInt(q("mes")), CInt(q("diaInicio")))), Par("f", New Date(CInt(q("ano")), CInt(q("mes")), CInt(q("diaFim")))))
                Return ServiceStack.Text.JsonSerializer.SerializeToString(dt.Rows.Cast(Of DataRow).Select(Function(r) New RefeicoesConsumidas With {
                    .processo = LeS(r, "processo"), .Marcadas = LeI(r, "marcadas"), .consumidas = LeI(r, "consumidas"), .ComMulta = LeB(r, "com_multa"),
                    .IdAgrupamentoRefeicao = LeS(r, "id_tipo_refeicao")}).ToList())
            End If
            Throw New WebException("Endereço desconhecido no SIGE: " & uri.AbsolutePath, WebExceptionStatus.ProtocolError)
        End Function

        ''' <summary>A request to the service: answered when its response is asked for.</summary>
        Private Class Pedido
            Inherits WebRequest

            Private ReadOnly _uri As Uri

            Public Sub New(uri As Uri)
                _uri = uri
            End Sub

            Public Overrides ReadOnly Property RequestUri As Uri
                Get
                    Return _uri
                End Get
            End Property

            Public Overrides Property Method As String = "GET"
            Public Overrides Property Headers As New WebHeaderCollection()
            Public Overrides Property Credentials As ICredentials
            Public Overrides Property Proxy As IWebProxy
            Public Overrides Property ContentType As String

            Public Overrides Function GetResponse() As WebResponse
                Return New Resposta(_uri, Text.Encoding.UTF8.GetBytes(Responde(_uri)))
            End Function
        End Class

        ''' <summary>The service's JSON answer.</summary>
        Private Class Resposta
            Inherits WebResponse

            Private ReadOnly _uri As Uri
            Private ReadOnly _corpo As Byte()

            Public Sub New(uri As Uri, corpo As Byte())
                _uri = uri
                _corpo = corpo
            End Sub

            Public Overrides Function GetResponseStream() As Stream
                Return New MemoryStream(_corpo)
            End Function

            Public Overrides Property ContentLength As Long
                Get
                    Return _corpo.Length
                End Get
                Set(value As Long)
                End Set
            End Property

            Public Overrides Property ContentType As String
                Get
                    Return "application/json; charset=utf-8"
                End Get
                Set(value As String)
                End Set
            End Property

            Public Overrides ReadOnly Property Headers As WebHeaderCollection
                Get
                    Return New WebHeaderCollection()
                End Get
            End Property

            Public Overrides ReadOnly Property ResponseUri As Uri
                Get
                    Return _uri
                End Get
            End Property
        End Class

    End Class

End Namespace
