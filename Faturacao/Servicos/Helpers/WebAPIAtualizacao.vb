' Back end do produto (substitui a biblioteca Faturacao): Faturacao.Helpers.WebAPIAtualizacao, IFTHENHELPER e ERVMZHelper.
' Envio de uma nova versão (zip) para o endereço do serviço web e leitura do log de versões;
' geração de referências Multibanco (algoritmo de referências de entidade/subentidade) para documentos.
Imports System.Net
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Servicos

Namespace Helpers

    Public Class WebAPIAtualizacao

        ''' <summary>Versão descrita no ficheiro de uma atualização.</summary>
        Public Class Versao
            Public Property NumVersao As String = ""
            Public Property Config As String = ""
        End Class

        Private Shared Function Endereco(url As String, caminho As String) As String
            Return If(url, "").TrimEnd("/"c) & "/" & caminho
        End Function

        ''' <summary>Envia o ficheiro (zip da nova versão) para o serviço no endereço indicado.</summary>
        Public Function EnviarFicheiro(ficheiro As String, url As String) As ServerRequest(Of String)
            Dim ret As New ServerRequest(Of String)()
            If String.IsNullOrWhiteSpace(url) Then
                ret.Success = False
                ret.Message = "O endereço do serviço não está definido"
                Return ret
            End If
            If Not IO.File.Exists(ficheiro) Then
                ret.Success = False
                ret.Message = "O ficheiro " & ficheiro & " não existe"
                Return ret
            End If
            Try
                Using wc As New WebClient()
                    Dim resposta = wc.UploadFile(Endereco(url, "api/Atualizacao/EnviarFicheiro"), "POST", ficheiro)
                    ret.Success = True
                    ret.Dados = Text.Encoding.UTF8.GetString(resposta)
                    ret.Message = ""
                End Using
            Catch ex As Exception
                ret.Success = False
                ret.Message = "Erro a enviar o ficheiro: " & ex.Message
            End Try
            Return ret
        End Function

        ''' <summary>Lê o log de versões instaladas no serviço.</summary>
        Public Function GetLogVersao(url As String) As ServerRequest(Of String)
            Dim ret As New ServerRequest(Of String)()
            If String.IsNullOrWhiteSpace(url) Then
                ret.Success = False
                ret.Message = "O endereço do serviço não está definido"
                Return ret
            End If
            Try
                Using wc As New WebClient()
                    wc.Encoding = Text.Encoding.UTF8
                    ret.Dados = wc.DownloadString(Endereco(url, "api/Atualizacao/LogVersao"))
                    ret.Success = True
                    ret.Message = ""
                End Using
            Catch ex As Exception
                ret.Success = False
                ret.Message = "Erro a ler o log de versões: " & ex.Message
            End Try
            Return ret
        End Function

    End Class

    ''' <summary>Referências Multibanco (entidade/subentidade) dos documentos, guardadas em ws_referencias_mb.</summary>
    Public Module IFTHENHELPER

        ''' <summary>Referência de 9 dígitos: subentidade (3) + id (4) + 2 dígitos de controlo calculados com a entidade e o valor.</summary>
        Friend Function CalculaReferencia(entidade As String, subEntidade As String, id As Integer, valor As Decimal) As String
            Dim sub3 = Right("000" & subEntidade, 3)
            Dim id4 = Right("0000" & (id Mod 10000).ToString(), 4)
            Dim valor8 = Right("00000000" & CLng(Math.Round(valor * 100D)).ToString(), 8)
            Dim cadeia = Right("00000" & entidade, 5) & sub3 & id4 & valor8
            Dim pesos = {51, 73, 17, 89, 38, 62, 45, 53, 15, 50, 5, 49, 34, 81, 76, 27, 90, 9, 30, 3}
            Dim soma = 0
            For i = 0 To cadeia.Length - 1
                soma += CInt(cadeia(i).ToString()) * pesos(i)
            Next
            Dim controlo = 98 - (soma Mod 97)
            Return sub3 & id4 & controlo.ToString("00")
        End Function

        Private Function Config(cnn As String, chave As String) As String
            Dim v = BaseDados.Escalar(cnn, "SELECT valor FROM ws_config WHERE chave = @p0", chave)
            Return If(v Is Nothing, "", v.ToString())
        End Function

        Private Sub Grava(cnn As String, idDoc As String, entidade As String, referencia As String, valor As Decimal, dataLimite As Date?,
                          gateway As String, utilizador As String)
            ' Uma referência ativa por documento: a anterior é cancelada.
            BaseDados.X(cnn, "UPDATE ws_referencias_mb SET cancelada = true WHERE id_doc = @p0 AND NOT paga AND NOT cancelada", idDoc)
            BaseDados.X(cnn, "INSERT INTO ws_referencias_mb (id_doc, entidade, referencia, valor, data_limite, gateway, utilizador) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
              idDoc, entidade, referencia, valor, If(dataLimite.HasValue, CObj(dataLimite.Value.Date), Nothing), gateway, If(utilizador, ""))
        End Sub

        Private Function ProximoId(cnn As String) As Integer
            Dim v = BaseDados.Escalar(cnn, "SELECT COALESCE(max(id), 0) + 1 FROM ws_referencias_mb")
            Return CInt(v)
        End Function

        ''' <summary>Gera a referência IFTHENPAY de um documento (entidade e subentidade das configurações do programa).</summary>
        Public Sub GeraReferencia(cnn As String, idDoc As String, numDoc As String, valor As Decimal, dataDoc As Object, serie As String,
                                  utilizador As String, Optional dataLimite As Object = Nothing)
            ' Entidade e subentidade da configuração IfThenPay (API.V2.IFTHENPAYConfigAPI); sem ela, as do programa de faturação.
            Dim entidade As String = ""
            Dim subEnt As String = ""
            Dim tipoCfg = GetType(IFTHENHELPER).Assembly.GetType("Faturacao.API.V2.IFTHENPAYConfigAPI", False, True)
            If tipoCfg IsNot Nothing Then
                Dim cfg As Object = CallByName(Activator.CreateInstance(tipoCfg, cnn), "Get", CallType.Method)
                entidade = LeTexto(cfg, "Enidade")
                subEnt = LeTexto(cfg, "Subentidade")
            End If
            If entidade = "" Then entidade = Config(cnn, "IfThenPayEntidade")
            If subEnt = "" Then subEnt = Config(cnn, "IfThenPaySubEntidade")
            If entidade = "" OrElse subEnt = "" Then Throw New InvalidOperationException("A entidade/subentidade IFTHENPAY não está configurada")
            Dim referencia = CalculaReferencia(entidade, subEnt, ProximoId(cnn), valor)
            Grava(cnn, idDoc, entidade, referencia, valor, If(dataLimite Is Nothing, CType(Nothing, Date?), CDate(dataLimite)), "IFTHENPAY", utilizador)
        End Sub

        ''' <summary>Gera a referência de pagamento de Moçambique (entidade indicada ou a das configurações).</summary>
        Public Sub GeraReferenciaMZ(cnn As String, idDoc As String, numDoc As String, valor As Decimal, dataDoc As Object, serie As String,
                                    idTipo As Integer, utilizador As String, Optional dataLimite As Object = Nothing, Optional entidade As String = "")
            If String.IsNullOrEmpty(entidade) Then entidade = ERVMZHelper.EntidadeDaData1()
            If String.IsNullOrEmpty(entidade) Then Throw New InvalidOperationException("A entidade de pagamento não está configurada")
            Dim subEnt = Config(cnn, "EntidadeMZSubEntidade")
            If subEnt = "" Then subEnt = "0"
            Dim referencia = CalculaReferencia(entidade, subEnt, ProximoId(cnn), valor)
            Grava(cnn, idDoc, entidade, referencia, valor, If(dataLimite Is Nothing, CType(Nothing, Date?), CDate(dataLimite)), "MZ", utilizador)
        End Sub

    End Module

    ''' <summary>Dados da entidade de pagamento (Moçambique).</summary>
    Public Module ERVMZHelper

        ''' <summary>Entidade de pagamento configurada (ws_config: EntidadeMZ).</summary>
        Public Function EntidadeDaData1() As String
            Dim v = BaseDados.Escalar(CnnPorDefeito(), "SELECT valor FROM ws_config WHERE chave = @p0", "EntidadeMZ")
            Return If(v Is Nothing, "", v.ToString())
        End Function

    End Module

End Namespace
