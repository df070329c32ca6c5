' The product's back end (replaces the Faturacao library): Faturacao.Helpers.WebAPIAtualizacao, IFTHENHELPER and ERVMZHelper.
' Uploads a new version (zip) to the web service's address and reads the version log;
' generates Multibanco references (entity/sub-entity reference algorithm) for documents.
Imports System.Net
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Servicos

Namespace Helpers

    ''' <summary>
    ''' Both methods build their target from a caller-supplied base address plus a fixed relative
    ''' path. Neither method throws to the caller: a missing address, a missing file or any
    ''' exception becomes Success = False with a Portuguese message. On success, Message is set to
    ''' an empty string.
    ''' </summary>
    Public Class WebAPIAtualizacao

        ''' <summary>Version described in an update's file.</summary>
        Public Class Versao
            ''' <summary>
            ''' Both properties default to an empty string rather than Nothing, so readers can
            ''' compare them to "" without a null check.
            ''' </summary>
            Public Property NumVersao As String = ""
            Public Property Config As String = ""
        End Class

        ''' <summary>
        ''' Joins the base and the path with exactly one separator: trailing slashes on the base are
        ''' stripped before "/" is added, so a base ending in "/" or "//" gives the same result as
        ''' one without. A Nothing base yields "/" followed by the path.
        ''' </summary>
        Private Shared Function Endereco(url As String, caminho As String) As String
            Return If(url, "").TrimEnd("/"c) & "/" & caminho
        End Function

        ''' <summary>Sends the file (zip of the new version) to the service at the given address.</summary>
        Public Function EnviarFicheiro(ficheiro As String, url As String) As ServerRequest(Of String)
            Dim ret As New ServerRequest(Of String)()
            ' The address is checked before the file, so with both missing the caller sees only
            ' the address message.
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
                ' WebClient.UploadFile posts the file as a multipart form body and blocks until
                ' the service answers. The Using block disposes the client even when the upload
                ' throws.
                Using wc As New WebClient()
                    Dim resposta = wc.UploadFile(Endereco(url, "api/Atualizacao/EnviarFicheiro"), "POST", ficheiro)
                    ret.Success = True
                    ' The response bytes are decoded as UTF-8 whatever charset the service
                    ' declares, and the decoded text is handed back unchanged in Dados.
                    ret.Dados = Text.Encoding.UTF8.GetString(resposta)
                    ret.Message = ""
                End Using
            Catch ex As Exception
                ' Dados stays at its default here. Callers should test Success before reading it.
                ret.Success = False
                ret.Message = "Erro a enviar o ficheiro: " & ex.Message
            End Try
            Return ret
        End Function

        ''' <summary>Reads the log of versions installed on the service.</summary>
        Public Function GetLogVersao(url As String) As ServerRequest(Of String)
            Dim ret As New ServerRequest(Of String)()
            If String.IsNullOrWhiteSpace(url) Then
                ret.Success = False
                ret.Message = "O endereço do serviço não está definido"
                Return ret
            End If
            Try
                Using wc As New WebClient()
                    ' The encoding is set before the download so DownloadString decodes the log as
                    ' UTF-8 and Portuguese accents survive.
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

    ''' <summary>Multibanco references (entity/sub-entity) of documents, kept in ws_referencias_mb.</summary>
    Public Module IFTHENHELPER

        ''' <summary>9-digit reference: sub-entity (3) + id (4) + 2 check digits computed from the entity and the amount.</summary>
        Friend Function CalculaReferencia(entidade As String, subEntidade As String, id As Integer, valor As Decimal) As String
            ' Right keeps the last N characters after left-padding with zeros. A short value is
            ' zero-filled and a long value loses its leading characters, so entity 123, sub-entity
            ' "7" and id 12345 become "00123", "007" and "2345".
            Dim sub3 = Right("000" & subEntidade, 3)
            Dim id4 = Right("0000" & (id Mod 10000).ToString(), 4)
            ' The amount is converted to cents with Math.Round's default banker's rounding. So
            ' 12.5 becomes "00001250", and 0.125 gives 12.5 cents, which rounds to 12.
            Dim valor8 = Right("00000000" & CLng(Math.Round(valor * 100D)).ToString(), 8)
            ' The 5 + 3 + 4 + 8 digits give exactly 20 characters, one for each weight below. Any
            ' non-digit character, such as a minus sign, makes CInt throw.
            Dim cadeia = Right("00000" & entidade, 5) & sub3 & id4 & valor8
            Dim pesos = {51, 73, 17, 89, 38, 62, 45, 53, 15, 50, 5, 49, 34, 81, 76, 27, 90, 9, 30, 3}
            Dim soma = 0
            For i = 0 To cadeia.Length - 1
                soma += CInt(cadeia(i).ToString()) * pesos(i)
            Next
            ' soma Mod 97 lies in 0..96, so the check value lies in 2..98. ToString("00") always
            ' produces two digits, and the result is 3 + 4 + 2 = 9 characters.
            Dim controlo = 98 - (soma Mod 97)
            Return sub3 & id4 & controlo.ToString("00")
        End Function

        ''' <summary>
        ''' Reads one setting by key from ws_config on the given connection. A missing row gives "",
        ''' which the callers treat as "not configured".
        ''' </summary>
        Private Function Config(cnn As String, chave As String) As String
            Dim v = BaseDados.Escalar(cnn, "SELECT valor FROM ws_config WHERE chave = @p0", chave)
            Return If(v Is Nothing, "", v.ToString())
        End Function

        ''' <summary>
        ''' Cancelling before inserting matters: the new row is not yet present, so it cannot be
        ''' cancelled. Rows already paid or cancelled are left alone.
        ''' </summary>
        Private Sub Grava(cnn As String, idDoc As String, entidade As String, referencia As String, valor As Decimal, dataLimite As Date?,
                          gateway As String, utilizador As String)
            ' One active reference per document: the previous one is cancelled.
            BaseDados.X(cnn, "UPDATE ws_referencias_mb SET cancelada = true WHERE id_doc = @p0 AND NOT paga AND NOT cancelada", idDoc)
            ' Only the date part of dataLimite is stored, and an absent limit is written as
            ' Nothing. A Nothing utilizador is stored as "".
            BaseDados.X(cnn, "INSERT INTO ws_referencias_mb (id_doc, entidade, referencia, valor, data_limite, gateway, utilizador) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
              idDoc, entidade, referencia, valor, If(dataLimite.HasValue, CObj(dataLimite.Value.Date), Nothing), gateway, If(utilizador, ""))
        End Sub

        ''' <summary>
        ''' An empty table gives 1. The number is read before the insert in Grava and is used only
        ''' inside the reference, where CalculaReferencia reduces it modulo 10000.
        ''' </summary>
        Private Function ProximoId(cnn As String) As Integer
            Dim v = BaseDados.Escalar(cnn, "SELECT COALESCE(max(id), 0) + 1 FROM ws_referencias_mb")
            Return CInt(v)
        End Function

        ''' <summary>Generates a document's IFTHENPAY reference (entity and sub-entity from the program's settings).</summary>
        Public Sub GeraReferencia(cnn As String, idDoc As String, numDoc As String, valor As Decimal, dataDoc As Object, serie As String,
                                  utilizador As String, Optional dataLimite As Object = Nothing)
            ' Entity and sub-entity from the IfThenPay configuration (API.V2.IFTHENPAYConfigAPI); without it, those of the invoicing program.
            Dim entidade As String = ""
            Dim subEnt As String = ""
            ' The type is looked up by name in this assembly, case-insensitively and without
            ' throwing. If no such type exists, entity and sub-entity come only from ws_config.
            Dim tipoCfg = GetType(IFTHENHELPER).Assembly.GetType("Faturacao.API.V2.IFTHENPAYConfigAPI", False, True)
            If tipoCfg IsNot Nothing Then
                ' The configuration class is built with the connection string as its sole
                ' constructor argument, and its Get method is called late-bound.
                Dim cfg As Object = CallByName(Activator.CreateInstance(tipoCfg, cnn), "Get", CallType.Method)
                ' "Enidade" is the exact property name read from the configuration object.
                entidade = LeTexto(cfg, "Enidade")
                subEnt = LeTexto(cfg, "Subentidade")
            End If
            ' Each value falls back to ws_config on its own, so the entity can come from the
            ' configuration object while the sub-entity comes from ws_config.
            If entidade = "" Then entidade = Config(cnn, "IfThenPayEntidade")
            If subEnt = "" Then subEnt = Config(cnn, "IfThenPaySubEntidade")
            If entidade = "" OrElse subEnt = "" Then Throw New InvalidOperationException("A entidade/subentidade IFTHENPAY não está configurada")
            Dim referencia = CalculaReferencia(entidade, subEnt, ProximoId(cnn), valor)
            ' dataLimite arrives as Object and is converted with CDate. Anything CDate cannot
            ' convert throws here, after the reference has been computed but before anything is
            ' saved.
            Grava(cnn, idDoc, entidade, referencia, valor, If(dataLimite Is Nothing, CType(Nothing, Date?), CDate(dataLimite)), "IFTHENPAY", utilizador)
        End Sub

        ''' <summary>Generates the Mozambique payment reference (the given entity or the configured one).</summary>
        Public Sub GeraReferenciaMZ(cnn As String, idDoc As String, numDoc As String, valor As Decimal, dataDoc As Object, serie As String,
                                    idTipo As Integer, utilizador As String, Optional dataLimite As Object = Nothing, Optional entidade As String = "")
            ' The fallback entity is read through ERVMZHelper on the default connection, not on
            ' cnn.
            If String.IsNullOrEmpty(entidade) Then entidade = ERVMZHelper.EntidadeDaData1()
            If String.IsNullOrEmpty(entidade) Then Throw New InvalidOperationException("A entidade de pagamento não está configurada")
            Dim subEnt = Config(cnn, "EntidadeMZSubEntidade")
            ' An unset sub-entity becomes "0", which CalculaReferencia pads to "000".
            If subEnt = "" Then subEnt = "0"
            Dim referencia = CalculaReferencia(entidade, subEnt, ProximoId(cnn), valor)
            Grava(cnn, idDoc, entidade, referencia, valor, If(dataLimite Is Nothing, CType(Nothing, Date?), CDate(dataLimite)), "MZ", utilizador)
        End Sub

    End Module

    ''' <summary>Payment entity data (Mozambique).</summary>
    Public Module ERVMZHelper

        ''' <summary>Configured payment entity (ws_config: EntidadeMZ).</summary>
        Public Function EntidadeDaData1() As String
            ' Always uses CnnPorDefeito(), whatever connection the caller is working with.
            Dim v = BaseDados.Escalar(CnnPorDefeito(), "SELECT valor FROM ws_config WHERE chave = @p0", "EntidadeMZ")
            Return If(v Is Nothing, "", v.ToString())
        End Function

    End Module

End Namespace
