' Replaces the payment entities (IfThenPay, Eupago, IZIpay, MB Way): Multibanco references computed locally and payments recorded in the database.
Imports Faturacao.ExternalServices.BdExterna
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao

Namespace ExternalServices.Multibanco

    ''' <summary>IfThenPay settings (entity and subentity, for Multibanco and MB Way references).</summary>
    Public Class IFTHENPAYConfigNew
        Public Property APIKey As String = ""
        Public Property Entidade As String = ""
        Public Property Subentidade As String = ""
        Public Property Entidade2 As String = ""
        Public Property Subentidade2 As String = ""
    End Class

    ''' <summary>IZIpay settings.</summary>
    Public Class IZIpayConfig
        Public Property ClientId As String = ""
        Public Property ClientSecret As String = ""
        Public Property Entidade As String = ""
        Public Property SubEntidade As String = ""
    End Class

    ''' <summary>
    ''' Multibanco references of documents: creation, cancellation and payments received.
    ''' The payment entity is replaced: the reference is computed from the entity, subentity, document and amount
    ''' (modulo 97 check digits), and the payments are those recorded for the references created.
    ''' </summary>
    Public Class IReferenciasMultibanco

        Private ReadOnly _config As Object
        Private ReadOnly _entidade As String
        Private ReadOnly _subEntidade As String
        Private ReadOnly _gateway As String

        Public Sub New(config As Object)
            _config = config
            _entidade = MotorFaturacao.Texto(Membro(config, "Entidade")).Trim()
            _subEntidade = MotorFaturacao.Texto(If(Membro(config, "Subentidade"), Membro(config, "SubEntidade"))).Trim()
            ' Eupago has no subentity (it gives the references within its own entity): they are computed with subentity 0.
            If TypeOf config Is DBASE.Models.Multibanco.EupagoConfig Then _subEntidade = "0"
            _gateway = If(TypeOf config Is IZIpayConfig, "IZIPAY", If(TypeOf config Is DBASE.Models.Multibanco.EupagoConfig, "EUPAGO", "IFTHENPAY"))
        End Sub

        ''' <summary>Settings in use (the type tells the payment entity).</summary>
        Public Function GetObjectConfigStruct() As Object
            Return If(_config, New IFTHENPAYConfigNew())
        End Function

        Public ReadOnly Property ConfiguracaoValida As Boolean
            Get
                Return _entidade.Length = 5 AndAlso IsNumeric(_entidade) AndAlso _subEntidade.Length > 0 AndAlso _subEntidade.Length <= 3 AndAlso IsNumeric(_subEntidade)
            End Get
        End Property

        ''' <summary>Multibanco reference (9 digits): subentity, document identifier (4 digits) and check digits.</summary>
        Friend Shared Function CalculaReferencia(entidade As String, subEntidade As String, idPedido As Integer, valor As Decimal) As String
            Dim pesos = {3, 30, 9, 90, 27, 76, 81, 34, 49, 5, 50, 15, 53, 45, 62, 38, 89, 17, 73, 51}
            Dim ordem = (idPedido Mod 10000).ToString("0000")
            Dim cadeia = CInt(entidade).ToString("00000") & CInt(subEntidade).ToString("000") & ordem & CLng(Math.Round(valor * 100)).ToString("00000000")
            Dim soma = 0
            For i = 0 To 19
                soma += (AscW(cadeia(19 - i)) - AscW("0"c)) * pesos(i)
            Next
            Dim controlo = 98 - (soma Mod 97)
            Return CInt(subEntidade).ToString("000") & ordem & controlo.ToString("00")
        End Function

        ''' <summary>Creates the documents' references and returns the list of errors.</summary>
        Public Function CriaReferencias(docs As List(Of DocumentosHistorico), utilizador As String, progresso As Object) As APIResponse(Of List(Of String))
            Dim erros As New List(Of String)
            If Not ConfiguracaoValida Then
                erros.Add("A configuração da entidade de pagamento não é válida.")
                Return WebServiceFaturacao.Documentos.Respostas.Resposta(erros, False, erros(0))
            End If
            Dim n = 0
            Dim total = If(docs Is Nothing, 0, docs.Count)
            Try
                If progresso IsNot Nothing AndAlso Membro(progresso, "OnSetMinMax") IsNot Nothing Then progresso.OnSetMinMax.Invoke(0, total)
            Catch
            End Try
            For Each d In If(docs, New List(Of DocumentosHistorico))
                n += 1
                Try
                    Dim doc = MotorFaturacao.Le(d.Iddoc)
                    If doc Is Nothing Then erros.Add("O documento " & d.Iddoc & " não existe.") : Continue For
                    If CBool(doc.Anulado) Then erros.Add("O documento " & MotorFaturacao.Descricao(doc) & " está anulado.") : Continue For
                    If CDec(doc.ValorPendente) <= 0 Then erros.Add("O documento " & MotorFaturacao.Descricao(doc) & " não tem valor pendente.") : Continue For
                    Dim id = LeI(BdQ("SELECT nextval(pg_get_serial_sequence('ws_referencias_mb', 'id')) AS id").Rows(0), "id")
                    Dim ref = CalculaReferencia(_entidade, _subEntidade, id, CDec(doc.ValorPendente))
                    BdX("UPDATE ws_referencias_mb SET cancelada = true WHERE id_doc = @d AND NOT paga", Par("d", doc.IDdoc))
                    BdX("INSERT INTO ws_referencias_mb (id, id_doc, entidade, referencia, valor, data_limite, gateway, utilizador) VALUES (@id, @d, @e, @r, @v, @l, @g, @u)",
                      Par("id", id), Par("d", doc.IDdoc), Par("e", _entidade), Par("r", ref), Par("v", CDec(doc.ValorPendente)),
                      Par("l", If(doc.DataVencimento = Date.MinValue, Date.Today.AddDays(30), doc.DataVencimento)), Par("g", _gateway), Par("u", If(utilizador, "")))
                    BdX("UPDATE ws_documentos SET referencia_mb = @r WHERE id_doc = @d", Par("r", ref), Par("d", doc.IDdoc))
                Catch ex As Exception
                    erros.Add(d.Iddoc & ": " & ex.Message)
                End Try
                Try
                    If progresso IsNot Nothing AndAlso Membro(progresso, "OnReportProgress") IsNot Nothing Then progresso.OnReportProgress.Invoke(n, "", "Referência " & n & " de " & total)
                Catch
                End Try
            Next
            Return WebServiceFaturacao.Documentos.Respostas.Resposta(erros, erros.Count = 0, String.Join(vbNewLine, erros))
        End Function

        ''' <summary>Cancels a document's unpaid references.</summary>
        Public Sub CancelaReferenciaIdDoc(idDoc As String)
            BdX("UPDATE ws_referencias_mb SET cancelada = true WHERE id_doc = @d AND NOT paga", Par("d", If(idDoc, "")))
            BdX("UPDATE ws_documentos SET referencia_mb = '' WHERE id_doc = @d", Par("d", If(idDoc, "")))
        End Sub

        ''' <summary>
        ''' Takes the payments that the bank's side wrote into ws_pagamentos_mb: each one marks its (not cancelled)
        ''' reference as paid, with the payment's date and amount.
        ''' </summary>
        Friend Shared Sub RecebePagamentos()
            BdX("UPDATE ws_referencias_mb m SET paga = true, data_pagamento = p.data_pagamento, valor_pago = p.valor FROM ws_pagamentos_mb p " &
                "WHERE p.referencia = m.referencia AND NOT m.cancelada AND NOT m.paga")
        End Sub

                ''' <summary>Payments received in the period for the references created (documents still pending).</summary>
        Public Function GetListaPagamentosParaRecibo(dataInicio As Date, dataFim As Date, acesso As Object) As List(Of Global.Faturacao.Services.DadosMB)
            Dim lst As New List(Of Global.Faturacao.Services.DadosMB)
            RecebePagamentos()
            Dim dt = BdQ("SELECT m.*, d.tipo_doc, d.serie, d.numero, d.nif, d.nome_cliente, d.cod_entidade, d.valor_pendente FROM ws_referencias_mb m " &
                       "JOIN ws_documentos d ON d.id_doc = m.id_doc WHERE m.paga AND NOT d.anulado AND d.valor_pendente > 0 " &
                       "AND m.data_pagamento::date BETWEEN @di AND @df ORDER BY m.data_pagamento", Par("di", dataInicio.Date), Par("df", dataFim.Date))
            For Each r As DataRow In dt.Rows
                Dim mb As New Global.Faturacao.Services.DadosMB()
                WebServiceFaturacao.Clientes.ExtratoBancarioService.PreencheDadosMB(mb, MotorFaturacao.Le(LeS(r, "id_doc")), LeD(r, "valor_pago"), LeDt(r, "data_pagamento"), LeS(r, "referencia"))
                lst.Add(mb)
            Next
            Return lst
        End Function

    End Class

    ''' <summary>Starts the automatic reception of Multibanco payments (the payment entity's notifications).</summary>
    Public Module MultibancoAutoStart

        Public Event PagamentosRecebidos(pagamentos As List(Of IFThenpayAPIservice.Pagamento))

        Private _temporizador As Threading.Timer

        Public ReadOnly Property Iniciado As Boolean
            Get
                Return _temporizador IsNot Nothing
            End Get
        End Property

        ''' <summary>Checks every minute for received payments not yet handled.</summary>
        Public Sub Init()
            If _temporizador IsNot Nothing Then Exit Sub
            _temporizador = New Threading.Timer(Sub(x) Verifica(), Nothing, 0, 60000)
        End Sub

        Friend Sub Verifica()
            Try
                IReferenciasMultibanco.RecebePagamentos()
                Dim dt = BdQ("UPDATE ws_referencias_mb SET notificada = true WHERE paga AND NOT notificada RETURNING referencia, data_pagamento, valor_pago")
                If dt.Rows.Count = 0 Then Exit Sub
                Dim lst = dt.Rows.Cast(Of DataRow).Select(Function(r) New IFThenpayAPIservice.Pagamento With {
                    .Referencia = LeS(r, "referencia"), .DtHrPagamento = LeDt(r, "data_pagamento"), .Valor = LeD(r, "valor_pago")}).ToList()
                RaiseEvent PagamentosRecebidos(lst)
            Catch
                ' A failed check is tried again the next minute.
            End Try
        End Sub

    End Module

End Namespace

Namespace ExternalServices.Multibanco.IFThenpayAPIservice

    ''' <summary>Payment received on a reference.</summary>
    Public Class Pagamento
        Public Property Referencia As String
        Public Property DtHrPagamento As Date
        Public Property Valor As Decimal
    End Class

    ''' <summary>Answer of the students service (pre-enrolments).</summary>
    Public Class APIAlunosResponse(Of T)
        Public Property Message As String
        Public Property Value As T
    End Class

    ''' <summary>Multibanco references of applications (pre-enrolments).</summary>
    Public Class ReferenciaMBCandidaturaService
        ''' <summary>Marks the reference as paid (what the payment entity reports).</summary>
        Public Sub MarcarComoPago(referencia As String, dataHora As Date, utilizador As String)
            BdX("UPDATE ws_referencias_mb SET paga = true, data_pagamento = @d, valor_pago = CASE WHEN valor_pago = 0 THEN valor ELSE valor_pago END, utilizador = @u WHERE referencia = @r AND NOT cancelada",
              Par("d", If(dataHora = Date.MinValue, Now, dataHora)), Par("u", If(utilizador, "")), Par("r", If(referencia, "")))
        End Sub
    End Class

End Namespace

Namespace ExternalServices.IZIPay

    ''' <summary>
    ''' IZIpay service. IZIpay is replaced: the reference is computed locally from the configured entity and subentity.
    ''' </summary>
    Public Class IZIPayAPIService

        Private ReadOnly _aut As Autenticacao

        Public Sub New(aut As Autenticacao)
            _aut = aut
        End Sub

        Public Class Autenticacao
            Public Sub New(clientId As String, clientSecret As String)
                Me.ClientId = clientId
                Me.ClientSecret = clientSecret
            End Sub
            Public Property ClientId As String
            Public Property ClientSecret As String
        End Class

        Public Class DadosReferencia
            Public Property IdDoc As String
            Public Property TipoDoc As String
            Public Property Serie As String
            Public Property Numero As String
            Public Property Valor As Decimal
            Public Property DataExpiracao As Date

            Public Shared Function CriaDados(idDoc As String, tipoDoc As String, serie As String, numero As String, valor As Decimal, dataExpiracao As Date) As DadosReferencia
                Return New DadosReferencia With {.IdDoc = idDoc, .TipoDoc = tipoDoc, .Serie = serie, .Numero = numero, .Valor = valor, .DataExpiracao = dataExpiracao}
            End Function
        End Class

        Public Class ResultadoReferencia
            Public Property Entidade As String
            Public Property Referencia As String
            Public Property Valor As Decimal
            Public Property DataLimite As Date
        End Class

        Public Function CriarReferencia(dataDoc As Object, idDoc As String, serie As String, valor As Decimal, numero As String, dados As DadosReferencia, utilizador As String) As APIResponse(Of ResultadoReferencia)
            Try
                ' These credentials are only checked for being non-empty and are never sent
                ' anywhere afterwards, whereas the real IZIpay API authenticates them with its own
                ' servers, so wrong credentials that IZIpay would reject still get a reference in
                ' this stub.
                If _aut Is Nothing OrElse String.IsNullOrEmpty(_aut.ClientId) OrElse String.IsNullOrEmpty(_aut.ClientSecret) Then
                    Return WebServiceFaturacao.Documentos.Respostas.Resposta(Of ResultadoReferencia)(Nothing, False, "Credenciais da IZIpay em falta.", Net.HttpStatusCode.Unauthorized)
                End If
                Dim cfg As New Multibanco.IZIpayConfig With {.ClientId = _aut.ClientId, .ClientSecret = _aut.ClientSecret,
                    .Entidade = Config("IZIpayEntidade", "21800"), .SubEntidade = Config("IZIpaySubEntidade", "100")}
                Dim servico As New Multibanco.IReferenciasMultibanco(cfg)
                Dim h As New DocumentosHistorico() With {.Iddoc = idDoc}
                Dim r = servico.CriaReferencias(New List(Of DocumentosHistorico) From {h}, utilizador, Nothing)
                If Not r.Success Then Return WebServiceFaturacao.Documentos.Respostas.Resposta(Of ResultadoReferencia)(Nothing, False, r.Message)
                Dim dt = BdQ("SELECT * FROM ws_referencias_mb WHERE id_doc = @d AND NOT cancelada ORDER BY id DESC LIMIT 1", Par("d", idDoc))
                Dim row = dt.Rows(0)
                If dados IsNot Nothing AndAlso dados.DataExpiracao <> Date.MinValue Then
                    BdX("UPDATE ws_referencias_mb SET data_limite = @l WHERE id = @id", Par("l", dados.DataExpiracao.Date), Par("id", LeI(row, "id")))
                End If
                Return WebServiceFaturacao.Documentos.Respostas.Resposta(New ResultadoReferencia With {.Entidade = LeS(row, "entidade"), .Referencia = LeS(row, "referencia"),
                                                                      .Valor = LeD(row, "valor"), .DataLimite = If(dados Is Nothing, LeDt(row, "data_limite"), dados.DataExpiracao)}, True, "")
            Catch ex As Exception
                Return WebServiceFaturacao.Documentos.Respostas.Resposta(Of ResultadoReferencia)(Nothing, False, ex.Message, Net.HttpStatusCode.InternalServerError)
            End Try
        End Function

    End Class

End Namespace
