' Replaces the external (certified) invoicing program: documents service (issue, annulment, receipts, history, printing, SAF-T).
Imports Faturacao.ExternalServices.BdExterna
Imports System.Net
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao

Namespace ExternalServices.WebServiceFaturacao.Documentos

#Region "Tipos do serviço de documentos"

    ''' <summary>Document annulled or finished (nothing pending).</summary>
    Public Class EstadoDocumento
        Public Property IdCabecDoc As String
    End Class

    ''' <summary>Economic activity code.</summary>
    Public Class InfoCAE
        Public Property Codigo As String
        Public Property Nome As String
    End Class

    ''' <summary>Pending documents of a paying guardian, per student.</summary>
    Public Class ResponsavelDocumentoPendente
        Public Property Resp As New DadosResponsavel
        Public Property ListaAlunosDoc As New List(Of AlunoDocumento)

        Public Class DadosResponsavel
            Public Property Nif As String
            Public Property NomeResponsavel As String
            Public Property Email As String
        End Class

        Public Class AlunoDocumento
            Public Property NumProcAluno As String
            Public Property NomeAluno As String
            Public Property Documento As DocumentosPendentes
        End Class
    End Class

    ''' <summary>Note on a document.</summary>
    Public Class ObservacaoDocumento
        Public Property IdDoc As String
        Public Property Observacao As String
    End Class

    ''' <summary>Notes on the external program's documents.</summary>
    Public Class DocumentosObservacoesService
        Public Sub New(cnn As String)
        End Sub

        Public Function GetObservacoes(idDoc As Object) As ObservacaoDocumento
            Dim id = If(idDoc Is Nothing, "", idDoc.ToString())
            Dim dt = BdQ("SELECT observacao FROM ws_observacoes WHERE id_doc = @id", Par("id", id))
            Dim o As New ObservacaoDocumento With {.IdDoc = id, .Observacao = ""}
            If dt.Rows.Count > 0 Then o.Observacao = LeS(dt.Rows(0), "observacao")
            Return o
        End Function

        Public Sub SaveObservacao(obs As ObservacaoDocumento)
            If obs Is Nothing OrElse String.IsNullOrEmpty(obs.IdDoc) Then Exit Sub
            BdX("INSERT INTO ws_observacoes (id_doc, observacao) VALUES (@id, @o) ON CONFLICT (id_doc) DO UPDATE SET observacao = EXCLUDED.observacao",
              Par("id", obs.IdDoc), Par("o", If(obs.Observacao, "")))
        End Sub
    End Class

    ''' <summary>Object helpers.</summary>
    Public Module Objects
        ''' <summary>Deep copy of an object (by serialization).</summary>
        Public Function DeepClone(Of T)(obj As T) As T
            If obj Is Nothing Then Return obj
            Dim json = ServiceStack.Text.JsonSerializer.SerializeToString(obj, obj.GetType())
            Return CType(ServiceStack.Text.JsonSerializer.DeserializeFromString(json, obj.GetType()), T)
        End Function
    End Module

    ''' <summary>Service answers.</summary>
    Friend Module Respostas
        Friend Function Resposta(Of T)(dados As T, sucesso As Boolean, msg As String, Optional estado As HttpStatusCode = HttpStatusCode.OK) As APIResponse(Of T)
            Dim r As New APIResponse(Of T)()
            r.Dados = dados
            r.Success = sucesso
            r.Message = If(msg, "")
            r.StatusCode = If(sucesso, estado, If(estado = HttpStatusCode.OK, HttpStatusCode.BadRequest, estado))
            Return r
        End Function
    End Module

#End Region

    ''' <summary>
    ''' Base of the documents service: document printing.
    ''' </summary>
    Public Class DocumentosBaseV2

        Protected ReadOnly Acesso As Object

        Public Sub New(acesso As Object)
            Me.Acesso = acesso
        End Sub

        ''' <summary>PDF of the document.</summary>
        Public Overloads Function ImprimirDocumentos(doc As Documento, papelA5 As Boolean, comLogotipo As Boolean, textoIBAN As String, cnn As String,
                                                     idVia As Integer, taxaCambio As Double, ByRef msgErro As String) As Byte()
            msgErro = ""
            Try
                If doc Is Nothing Then msgErro = "Documento não indicado." : Return Nothing
                Dim completo As Documento = Nothing
                If Not String.IsNullOrEmpty(doc.IDdoc) Then completo = MotorFaturacao.Le(doc.IDdoc)
                If completo Is Nothing AndAlso Not IsNothing(doc.Numero) AndAlso IsNumeric(doc.Numero) Then
                    completo = MotorFaturacao.LePorNumero(doc.TipoDocumento, doc.Serie, CInt(doc.Numero))
                End If
                If completo Is Nothing Then msgErro = "O documento não existe no programa de faturação." : Return Nothing
                Return ImpressaoDocumentos.Documento(completo.IDdoc, papelA5, comLogotipo, textoIBAN, idVia)
            Catch ex As Exception
                msgErro = ex.Message
                Return Nothing
            End Try
        End Function

        ''' <summary>PDF of the document given by its identifier.</summary>
        Public Overloads Function ImprimirDocumentos(idDoc As String, tipoDoc As String, detalhado As Boolean, automatico As Boolean, textoIBAN As String,
                                                     cnn As String, idVia As Object, taxaCambio As Object, ByRef msgErro As String, Optional extra As String = "") As Byte()
            msgErro = ""
            Try
                If MotorFaturacao.Le(idDoc) Is Nothing Then msgErro = "O documento não existe no programa de faturação." : Return Nothing
                Return ImpressaoDocumentos.Documento(idDoc, False, True, textoIBAN, MotorFaturacao.Inteiro(idVia))
            Catch ex As Exception
                msgErro = ex.Message
                Return Nothing
            End Try
        End Function

        ''' <summary>PDF of a receipt.</summary>
        Public Function ImprimirRecibo(recibo As Recibos, papelA5 As Boolean, comLogotipo As Boolean, idVia As Integer) As Byte()
            If recibo Is Nothing Then Return Nothing
            Dim id As String = If(recibo.Id, "")
            If MotorFaturacao.Le(id) Is Nothing AndAlso Not IsNothing(recibo.Numero) AndAlso IsNumeric(recibo.Numero) Then
                Dim d = MotorFaturacao.LePorNumero(MotorFaturacao.Texto(recibo.TipoDoc), MotorFaturacao.Texto(recibo.Serie), CInt(recibo.Numero))
                If d IsNot Nothing Then id = d.IDdoc
            End If
            If MotorFaturacao.Le(id) Is Nothing Then Return Nothing
            Return ImpressaoDocumentos.Documento(id, papelA5, comLogotipo, "", idVia)
        End Function

        ''' <summary>SAF-T (PT) file of the period's documents (or receipts).</summary>
        Public Function CriarSAFT(dataInicio As Date, dataFim As Date, tipo As Integer, ByRef msg As String, ByRef nomeFicheiro As String,
                                  Optional saftRecibos As Boolean = False) As Byte()
            msg = ""
            Try
                Return FicheiroSAFT.Cria(dataInicio, dataFim, tipo, saftRecibos, nomeFicheiro)
            Catch ex As Exception
                msg = ex.Message
                Return Nothing
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Documents service of the external invoicing program.
    ''' </summary>
    Public Class WsFaturacaoDocumentosV2
        Inherits DocumentosBaseV2

        Public Sub New(acesso As Object)
            MyBase.New(acesso)
        End Sub

#Region "Emissão"

        Public Function CriaDocumento(doc As Documento, cnn As String, utilizador As String) As APIResponse(Of Documento)
            ' While issuing, the program marks the school as "processing sales documents".
            Dim nifEscola = MotorFaturacao.Texto(Membro(Acesso, "Nif"))
            Try
                BdX("INSERT INTO ws_processamento (nif_escola, inicio, utilizador) VALUES (@n, now(), @u) ON CONFLICT (nif_escola) DO UPDATE SET inicio = now(), utilizador = EXCLUDED.utilizador",
                    Par("n", nifEscola), Par("u", If(utilizador, "")))
                Dim msg As String = ""
                ' A document of one of the school's payment-note types is issued as a payment note.
                Dim acessoEscola = TryCast(Acesso, AcessoServico)
                If doc IsNot Nothing AndAlso acessoEscola IsNot Nothing AndAlso acessoEscola.GetTiposDocs(New List(Of TipoDoc) From {TipoDoc.NotaPagamento}).Contains(If(doc.TipoDocumento, "")) Then doc.NotaPagamento = True
                Dim novo = MotorFaturacao.Emite(doc, utilizador, msg)
                If novo Is Nothing Then Return Resposta(Of Documento)(Nothing, False, msg)
                Return Resposta(novo, True, "")
            Catch ex As Exception
                Return Resposta(Of Documento)(Nothing, False, ex.Message, HttpStatusCode.InternalServerError)
            Finally
                Try
                    BdX("DELETE FROM ws_processamento WHERE nif_escola = @n", Par("n", nifEscola))
                Catch
                End Try
            End Try
        End Function

        ''' <summary>Creates a pending document (for example a debit note or an opening balance), with the given CAE or note.</summary>
        Public Function CriaPendente(doc As Documento, caeOuObs As String) As Documento
            Dim msg As String = ""
            If doc IsNot Nothing AndAlso Not String.IsNullOrEmpty(caeOuObs) AndAlso String.IsNullOrEmpty(doc.CAE) AndAlso IsNumeric(caeOuObs) Then
                doc.CAE = caeOuObs
            ElseIf doc IsNot Nothing AndAlso Not String.IsNullOrEmpty(caeOuObs) AndAlso String.IsNullOrEmpty(doc.Obs) Then
                doc.Obs = caeOuObs
            End If
            ' With no series given, the document goes in the type's first active series valid on the document date.
            If doc IsNot Nothing AndAlso String.IsNullOrEmpty(doc.Serie) Then
                Dim series = BdQ("SELECT serie FROM ws_series WHERE tipo_doc = @t AND NOT inativa AND @d BETWEEN data_inicial AND data_final ORDER BY serie LIMIT 1",
                                 Par("t", If(doc.TipoDocumento, "")), Par("d", doc.DataDoc.Date))
                If series.Rows.Count > 0 Then doc.Serie = LeS(series.Rows(0), "serie")
            End If
            Dim novo = MotorFaturacao.Emite(doc, "", msg)
            If novo Is Nothing Then Throw New ApplicationException(msg)
            ' A pending credit (an imported NC, say) stays open in the current account, as a pending debit does.
            BdX("UPDATE ws_documentos SET valor_pendente = total_documento WHERE id_doc = @id AND natureza = 'C'", Par("id", novo.IDdoc))
            Return MotorFaturacao.Le(novo.IDdoc)
        End Function

        ''' <summary>Treasury document (advance received), credited to the client.</summary>
        Public Function CriaDocumentoTesouraria(doc As Documento, ByRef msg As String) As Documento
            msg = ""
            Try
                Return MotorFaturacao.Emite(doc, "", msg)
            Catch ex As Exception
                msg = ex.Message
                Return Nothing
            End Try
        End Function

        Public Function CriaRecibo(docs As List(Of Documento), modoPag As String, serie As String, tipoDoc As String, ByRef msg As String,
                                   contaBancaria As String, dataDoc As Date, utilizador As String, obs As String, numCheque As String,
                                   bancoCheque As String, idBanco As String) As Documento
            Try
                Return MotorFaturacao.CriaRecibo(docs, modoPag, serie, tipoDoc, msg, contaBancaria, dataDoc, utilizador, obs, numCheque, bancoCheque, idBanco)
            Catch ex As Exception
                msg = ex.Message
                Return Nothing
            End Try
        End Function

        ''' <summary>Reversal of a receipt: creates the reversal document (given type, series and date) and restores the settled pending amounts.</summary>
        Public Function EstornarRecibo(recibo As Object) As APIResponse(Of Documento)
            Try
                Dim idRecibo = MotorFaturacao.Texto(Membro(recibo, "IDdoc"))
                Dim orig = MotorFaturacao.Le(idRecibo)
                If orig Is Nothing Then Return Resposta(Of Documento)(Nothing, False, "Recibo não encontrado", HttpStatusCode.NotFound)
                If CBool(orig.Anulado) Then Return Resposta(Of Documento)(Nothing, False, "O recibo está anulado.")
                Dim jaEstornado = BdQ("SELECT estornado FROM ws_documentos WHERE id_doc = @id", Par("id", idRecibo))
                If LeB(jaEstornado.Rows(0), "estornado") Then Return Resposta(Of Documento)(Nothing, False, "O recibo já foi estornado.")

                Dim novo As New Documento()
                novo.TipoDocumento = MotorFaturacao.Texto(Membro(recibo, "TipoDocumento"))
                novo.Serie = MotorFaturacao.Texto(Membro(recibo, "Serie"))
                Dim dataDoc = Membro(recibo, "DataDoc")
                novo.DataDoc = If(dataDoc Is Nothing OrElse Not IsDate(dataDoc), Date.Today, CDate(dataDoc))
                novo.Cliente = orig.Cliente
                novo.Obs = "Estorno do recibo " & MotorFaturacao.Descricao(orig)
                novo.LinhasDoc = New List(Of LinhasDocumento)
                Dim l As New LinhasDocumento()
                l.Descricao = "Estorno do recibo " & MotorFaturacao.Descricao(orig)
                l.Quantidade = 1
                l.Valor = CDec(orig.TotalDocumento)
                novo.LinhasDoc.Add(l)

                Dim msg As String = ""
                Dim criado = MotorFaturacao.Emite(novo, "", msg)
                If criado Is Nothing Then Return Resposta(Of Documento)(Nothing, False, msg)
                ' The reversal is not pending: it restores the pending amount of the documents the receipt settled
                BdX("UPDATE ws_documentos SET valor_pendente = 0 WHERE id_doc = @id", Par("id", criado.IDdoc))
                Dim liq = BdQ("SELECT id_linha, id_doc, valor_recebido FROM ws_liquidacoes WHERE id_recibo = @id AND NOT anulada", Par("id", idRecibo))
                For Each r As DataRow In liq.Rows
                    BdX("UPDATE ws_documentos SET valor_pendente = valor_pendente + @v, data_atualizacao = now() WHERE id_doc = @d", Par("v", LeD(r, "valor_recebido")), Par("d", LeS(r, "id_doc")))
                    BdX("UPDATE ws_liquidacoes SET anulada = true WHERE id_linha = @l", Par("l", LeI(r, "id_linha")))
                Next
                BdX("UPDATE ws_documentos SET estornado = true, id_doc_estorno = @e, data_atualizacao = now() WHERE id_doc = @id", Par("e", criado.IDdoc), Par("id", idRecibo))
                Return Resposta(MotorFaturacao.Le(criado.IDdoc), True, "")
            Catch ex As Exception
                Return Resposta(Of Documento)(Nothing, False, ex.Message, HttpStatusCode.InternalServerError)
            End Try
        End Function

#End Region

#Region "Anulação"

        Public Function AnulaDoc(idDoc As String, ByRef msg As String) As Boolean
            Try
                Return MotorFaturacao.Anula(idDoc, msg)
            Catch ex As Exception
                msg = ex.Message
                Return False
            End Try
        End Function

        Public Function AnulaNotaLancamento(idDoc As String, ByRef msg As String) As Boolean
            Return AnulaDoc(idDoc, msg)
        End Function

        ''' <summary>Only the last receipt of the series can be annulled. The others are reversed.</summary>
        Public Function AnularRecibo(recibo As Object, ByRef msg As String) As Boolean
            Dim id = MotorFaturacao.Texto(Membro(recibo, "IDdoc"))
            If BdQ("SELECT 1 FROM ws_documentos d JOIN ws_documentos o ON o.tipo_doc = d.tipo_doc AND o.serie = d.serie AND o.numero > d.numero WHERE d.id_doc = @id", Par("id", id)).Rows.Count > 0 Then
                msg = "Não é permitido estornar um documento que não seja o último da série correspondente."
                Return False
            End If
            Return AnulaDoc(id, msg)
        End Function

        ''' <summary>True if the document was already included in an exported SAF-T file.</summary>
        Public Function DocumentoExportadoSAFT(idDoc As String) As APIResponse(Of Boolean)
            Try
                Dim dt = BdQ("SELECT exportado_saft FROM ws_documentos WHERE id_doc = @id", Par("id", If(idDoc, "")))
                If dt.Rows.Count = 0 Then Return Resposta(False, False, "O documento não existe no programa de faturação.", HttpStatusCode.NotFound)
                Return Resposta(LeB(dt.Rows(0), "exportado_saft"), True, "")
            Catch ex As Exception
                Return Resposta(False, False, ex.Message, HttpStatusCode.InternalServerError)
            End Try
        End Function

#End Region

#Region "Consultas"

        ''' <summary>Documents annulled or with nothing pending (all, or the given ones).</summary>
        Public Overloads Function GetDocsAnuladosOuTerminados(ByRef msg As String) As List(Of EstadoDocumento)
            Return EstadosDocs(Nothing, msg)
        End Function

        ''' <summary>Of the given documents, those annulled or with nothing pending.</summary>
        Public Overloads Function GetDocsAnuladosOuTerminados(ids As IEnumerable(Of String), ByRef msg As String) As List(Of EstadoDocumento)
            Return EstadosDocs(If(ids, New List(Of String)), msg)
        End Function

        Protected Function EstadosDocs(ids As IEnumerable(Of String), ByRef msg As String) As List(Of EstadoDocumento)
            msg = ""
            Dim lst As New List(Of EstadoDocumento)
            Try
                Dim sql = "SELECT id_doc FROM ws_documentos WHERE natureza = 'D' AND (anulado OR valor_pendente = 0)"
                Dim dt As DataTable
                If ids Is Nothing Then
                    dt = BdQ(sql)
                Else
                    dt = BdQ(sql & " AND id_doc = ANY(@ids)", Par("ids", ids.Select(Function(x) CStr(x)).ToArray()))
                End If
                For Each r As DataRow In dt.Rows
                    lst.Add(New EstadoDocumento With {.IdCabecDoc = LeS(r, "id_doc")})
                Next
            Catch ex As Exception
                msg = ex.Message
            End Try
            Return lst
        End Function

        ''' <summary>Document history by filter (entities, dates, types, identifiers).</summary>
        Public Function GetDocumentosHistorico(ByRef msg As String, filtro As DadosFiltro) As List(Of DocumentosHistorico)
            msg = ""
            Try
                Return ConsultasDocumentos.Historico(filtro)
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of DocumentosHistorico)
            End Try
        End Function

        ''' <summary>Structured current account of the filter's clients.</summary>
        Public Function GetContaCorrente(ByRef msg As String, filtro As DadosFiltro) As List(Of MilaLia.Reporting.ContaCorrenteEstruturada)
            msg = ""
            Try
                Return ConsultasDocumentos.ContaCorrente(filtro)
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of MilaLia.Reporting.ContaCorrenteEstruturada)
            End Try
        End Function

        ''' <summary>Statement of the current account documents of an entity (empty: all) in the period.</summary>
        Public Function GetExtratoDocumentosContaCorrente(codEntidade As String, dataInicio As Date, dataFim As Date, ByRef msg As String,
                                                          soPendentes As Boolean, incluiAnulados As Boolean) As List(Of ExtratoDocumentosContaCorrente)
            msg = ""
            Try
                Return ConsultasDocumentos.Extrato(codEntidade, dataInicio, dataFim, soPendentes, incluiAnulados)
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of ExtratoDocumentosContaCorrente)
            End Try
        End Function

        ''' <summary>All settlement lines (receipts and the documents they settle).</summary>
        Public Function GetLinhasLiquidacoes(ByRef msg As String) As List(Of LinhasLiquidacao)
            msg = ""
            Try
                Return ConsultasDocumentos.LinhasLiquidacao(Nothing)
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of LinhasLiquidacao)
            End Try
        End Function

        ''' <summary>Current pending amount of the given documents.</summary>
        Public Function ValorPendente(ids As List(Of String), comProprioERP As Boolean, ByRef msg As String) As List(Of Global.Faturacao.DBASE.Enumerados.ValorPendente)
            msg = ""
            Dim lst As New List(Of Global.Faturacao.DBASE.Enumerados.ValorPendente)
            Try
                If ids Is Nothing OrElse ids.Count = 0 Then Return lst
                Dim dt = BdQ("SELECT id_doc, valor_pendente, total_documento FROM ws_documentos WHERE id_doc = ANY(@ids)", Par("ids", ids.Where(Function(x) x IsNot Nothing).ToArray()))
                For Each r As DataRow In dt.Rows
                    Dim v As New Global.Faturacao.DBASE.Enumerados.ValorPendente()
                    v.IDDoc = LeS(r, "id_doc")
                    v.Pendente = LeD(r, "valor_pendente")
                    v.TotalDocumento = LeD(r, "total_documento")
                    lst.Add(v)
                Next
            Catch ex As Exception
                msg = ex.Message
            End Try
            Return lst
        End Function

        ''' <summary>
        ''' Lines of the period's non-annulled internal requisitions (type REQ): one per item, with the client (the student by
        ''' code, which is the process number) and the document.
        ''' </summary>
        Public Function GetRequisicoes(ByRef msg As String, dataInicio As Date, dataFim As Date) As List(Of Familias.DocRequisicoes)
            msg = ""
            Dim lst As New List(Of Familias.DocRequisicoes)
            Try
                Dim dt = BdQ("SELECT d.tipo_doc, d.serie, d.numero, d.cod_entidade, d.nome_cliente, l.artigo, l.descricao, l.total_linha " &
                             "FROM ws_documentos d JOIN ws_linhas_documento l ON l.id_doc = d.id_doc AND NOT l.linha_comentario " &
                             "WHERE d.tipo_doc = 'REQ' AND NOT d.anulado AND d.data_doc BETWEEN @di AND @df ORDER BY d.data_doc, d.numero, l.num_linha",
                             Par("di", dataInicio.Date), Par("df", dataFim.Date))
                For Each r As DataRow In dt.Rows
                    lst.Add(New Familias.DocRequisicoes With {
                        .Artigo = If(LeS(r, "artigo") = "", Nothing, LeS(r, "artigo")), .NomeArtigo = LeS(r, "descricao"),
                        .Entidade = LeS(r, "cod_entidade"), .Nome = LeS(r, "nome_cliente"),
                        .NomeDoc = LeS(r, "tipo_doc") & " " & LeS(r, "serie") & "/" & LeI(r, "numero"), .TotalLinha = CDbl(LeD(r, "total_linha"))})
                Next
            Catch ex As Exception
                msg = ex.Message
                Return Nothing
            End Try
            Return lst
        End Function

        ''' <summary>Date of the last document of each given type and series.</summary>
        Public Function DaUltimaDataDocumento(ByRef msg As String, series As IEnumerable, tipoDoc As String) As List(Of DataUltimoDocumento)
            msg = ""
            Dim lst As New List(Of DataUltimoDocumento)
            Try
                For Each ds In If(series, New List(Of Object))
                    Dim serie = MotorFaturacao.Texto(Membro(ds, "Serie"))
                    Dim tipo = MotorFaturacao.Texto(Membro(ds, "TipoDoc"))
                    If tipo = "" Then tipo = tipoDoc
                    Dim dt = BdQ("SELECT max(data_doc) AS data FROM ws_documentos WHERE tipo_doc = @t AND serie = @s", Par("t", If(tipo, "")), Par("s", serie))
                    Dim u As New DataUltimoDocumento()
                    u.Serie = serie
                    u.Data = If(dt.Rows(0).IsNull("data"), "", LeDt(dt.Rows(0), "data").ToString("dd-MM-yyyy"))
                    lst.Add(u)
                Next
            Catch ex As Exception
                msg = ex.Message
            End Try
            Return lst
        End Function

        ''' <summary>Self-settlement (AUL) document type of the invoice/receipt: the type given, when the program has it as a settlement (receipt) type.</summary>
        Public Function DataTipoDocumentoAUL(tipoDoc As String) As APIResponse(Of String)
            Try
                Dim dt = BdQ("SELECT tipo_doc FROM ws_tipos_doc WHERE tipo_doc = @t AND liquidacao", Par("t", If(tipoDoc, "")))
                If dt.Rows.Count = 0 Then Return Resposta(Of String)(Nothing, False, "O tipo de documento '" & tipoDoc & "' não é um recibo no programa de faturação.")
                Return Resposta(LeS(dt.Rows(0), "tipo_doc"), True, "")
            Catch ex As Exception
                Return Resposta(Of String)(Nothing, False, ex.Message)
            End Try
        End Function

#End Region

#Region "Tabelas"

        Public Function GetCAE(ByRef msg As String) As List(Of String)
            msg = ""
            Try
                Return BdQ("SELECT codigo FROM ws_cae ORDER BY codigo").Rows.Cast(Of DataRow).Select(Function(r) LeS(r, "codigo")).ToList()
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of String)
            End Try
        End Function

        Public Function GravaCAE(cae As InfoCAE) As APIResponse(Of Boolean)
            Try
                If cae Is Nothing OrElse String.IsNullOrWhiteSpace(cae.Codigo) Then Return Resposta(False, False, "O código do CAE é obrigatório.")
                BdX("INSERT INTO ws_cae (codigo, nome) VALUES (@c, @n) ON CONFLICT (codigo) DO UPDATE SET nome = EXCLUDED.nome",
                  Par("c", cae.Codigo.Trim()), Par("n", If(cae.Nome, "")))
                Return Resposta(True, True, "")
            Catch ex As Exception
                Return Resposta(False, False, ex.Message)
            End Try
        End Function

        Public Function GetModosPagamento(ByRef msg As String, Optional incluiInativos As Boolean = False) As List(Of ModosPagamento)
            msg = ""
            Dim lst As New List(Of ModosPagamento)
            Try
                Dim dt = BdQ("SELECT cod_mov, descricao, tipo FROM ws_modos_pagamento WHERE @todos OR NOT inativo ORDER BY cod_mov", Par("todos", incluiInativos))
                For Each r As DataRow In dt.Rows
                    Dim m As New ModosPagamento()
                    m.CodMov = LeS(r, "cod_mov")
                    m.Desc = LeS(r, "descricao")
                    m.Tipo = LeI(r, "tipo")
                    lst.Add(m)
                Next
            Catch ex As Exception
                msg = ex.Message
            End Try
            Return lst
        End Function

        Public Function GetContasBancarias(ByRef msg As String) As List(Of ContasBancarias)
            msg = ""
            Dim lst As New List(Of ContasBancarias)
            Try
                Dim dt = BdQ("SELECT id_banco, conta, descricao FROM ws_contas_bancarias ORDER BY id_banco, conta")
                For Each r As DataRow In dt.Rows
                    Dim c As New ContasBancarias()
                    c.Conta = LeS(r, "conta")
                    c.Descr = LeS(r, "descricao")
                    c.IdBanco = LeS(r, "id_banco")
                    lst.Add(c)
                Next
            Catch ex As Exception
                msg = ex.Message
            End Try
            Return lst
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Documents service, version 3: series and their communication to the AT, current account types, countries, credited lines.
    ''' </summary>
    Public Class WsFaturacaoDocumentosV3
        Inherits WsFaturacaoDocumentosV2

        Public Sub New(acesso As Object)
            MyBase.New(acesso)
        End Sub

        ''' <summary>Whether the program is issuing sales documents for the school (the processing mark).</summary>
        Public Function VerificarSeEstaAProcessarDocumentosVenda(nifEscola As String) As Boolean
            ' A mark left behind for more than an hour does not block.
            Dim dt = BdQ("SELECT 1 FROM ws_processamento WHERE nif_escola = @n AND inicio > now() - interval '1 hour'", Par("n", If(nifEscola, "")))
            Return dt.Rows.Count > 0
        End Function

        Public Function GetPaises() As APIResponse(Of Dictionary(Of String, String))
            Try
                Dim dc As New Dictionary(Of String, String)
                For Each r As DataRow In BdQ("SELECT codigo, nome FROM ws_paises ORDER BY nome").Rows
                    dc(LeS(r, "codigo")) = LeS(r, "nome")
                Next
                Return Resposta(dc, True, "")
            Catch ex As Exception
                Return Resposta(Of Dictionary(Of String, String))(Nothing, False, ex.Message)
            End Try
        End Function

        Public Function GetCasasDecimaisArredondamento() As APIResponse(Of Integer)
            Try
                Return Resposta(CInt(Config("CasasDecimaisArredondamento", "2")), True, "")
            Catch ex As Exception
                Return Resposta(0, False, ex.Message)
            End Try
        End Function

        ''' <summary>Lines of the given documents already credited by credit notes, each named by its credit note (TipoDoc, Serie, NumDoc).</summary>
        Public Function GetLinhasForamTranformadas(ids As List(Of String)) As APIResponse(Of List(Of LinhaPendentes))
            Try
                Dim lst As New List(Of LinhaPendentes)
                If ids Is Nothing OrElse ids.Count = 0 Then Return Resposta(lst, True, "")
                Dim dt = BdQ("SELECT l.*, nc.tipo_doc, nc.serie, nc.numero, o.cod_entidade, o.nif FROM ws_linhas_documento l " &
                           "JOIN ws_documentos nc ON nc.id_doc = l.id_doc AND NOT nc.anulado AND nc.natureza = 'C' " &
                           "JOIN ws_documentos o ON o.id_doc = l.id_doc_origem WHERE l.id_doc_origem = ANY(@ids)", Par("ids", ids.ToArray()))
                For Each r As DataRow In dt.Rows
                    Dim lp As New LinhaPendentes()
                    lp.IdDoc = LeS(r, "id_doc_origem")
                    lp.Descricao = LeS(r, "descricao")
                    lp.Referencia = LeS(r, "artigo")
                    lp.Entidade = LeS(r, "cod_entidade")
                    lp.NIF = LeS(r, "nif")
                    lp.TipoDoc = LeS(r, "tipo_doc")
                    lp.Serie = LeS(r, "serie")
                    lp.NumDoc = LeI(r, "numero").ToString()
                    lp.TaxaIva = LeD(r, "taxa_iva")
                    lp.TotalLinha = LeD(r, "total_linha")
                    lp.ValorIva = LeD(r, "valor_iva")
                    lp.ValorTotal = LeD(r, "total_linha")
                    lst.Add(lp)
                Next
                Return Resposta(lst, True, "")
            Catch ex As Exception
                Return Resposta(Of List(Of LinhaPendentes))(Nothing, False, ex.Message)
            End Try
        End Function

        ''' <summary>Receipts that settled the given document (or the documents in the list).</summary>
        Public Function GetLiquidacoesDocumento(idDoc As String, ids As List(Of String)) As List(Of Global.Faturacao.DBASE.Models.Documentos.DocumentoRecibo)
            Return ConsultasDocumentos.RecibosDoDocumento(idDoc, ids)
        End Function

        ''' <summary>Amounts received per entity in the period (annual income statement).</summary>
        Public Function GetDeclaracaoRendimentosAnual(filtro As DadosFiltro) As APIResponse(Of DeclaracaoRendimentos)
            Try
                Return Resposta(ConsultasDocumentos.DeclaracaoRendimentos(filtro), True, "")
            Catch ex As Exception
                Return Resposta(Of DeclaracaoRendimentos)(Nothing, False, ex.Message)
            End Try
        End Function

        Public Function GravaModoPagamento(modo As ModosPagamento) As APIResponse(Of ModosPagamento)
            Try
                If modo Is Nothing OrElse String.IsNullOrWhiteSpace(modo.CodMov) Then Return Resposta(Of ModosPagamento)(Nothing, False, "O código do modo de pagamento é obrigatório.")
                BdX("INSERT INTO ws_modos_pagamento (cod_mov, descricao, tipo) VALUES (@c, @d, @t) ON CONFLICT (cod_mov) DO UPDATE SET descricao = EXCLUDED.descricao, tipo = EXCLUDED.tipo",
                  Par("c", modo.CodMov.Trim()), Par("d", If(modo.Desc, "")), Par("t", modo.Tipo))
                Return Resposta(modo, True, "")
            Catch ex As Exception
                Return Resposta(Of ModosPagamento)(Nothing, False, ex.Message)
            End Try
        End Function

        ''' <summary>Current account document type (Dados empty when there is none).</summary>
        Public Function GetTipoDocContaCorrente(tipoDoc As String) As APIResponse(Of TipoDocNatureza)
            Try
                Dim dt = BdQ("SELECT * FROM ws_tipos_doc WHERE tipo_doc = @t", Par("t", If(tipoDoc, "")))
                If dt.Rows.Count = 0 Then Return Resposta(Of TipoDocNatureza)(Nothing, True, "")
                Dim r = dt.Rows(0)
                Dim t As New TipoDocNatureza()
                t.Documento = LeS(r, "tipo_doc")
                t.TipoDocumento = LeS(r, "tipo_doc")
                t.Descricao = LeS(r, "descricao")
                t.Natureza = LeS(r, "natureza").Trim()
                t.Clientes = LeB(r, "clientes")
                t.OutrosDevedores = LeB(r, "outros_devedores")
                Return Resposta(t, True, "")
            Catch ex As Exception
                Return Resposta(Of TipoDocNatureza)(Nothing, False, ex.Message)
            End Try
        End Function

        Public Function GravaTipoDocContaCorrente(tipo As TipoDocNatureza) As APIResponse(Of Boolean)
            Try
                Dim cod = If(String.IsNullOrEmpty(tipo.Documento), tipo.TipoDocumento, tipo.Documento)
                If String.IsNullOrWhiteSpace(cod) Then Return Resposta(False, False, "O código do tipo de documento é obrigatório.")
                Dim nat = If(String.IsNullOrEmpty(tipo.Natureza), "D", tipo.Natureza.Substring(0, 1).ToUpper())
                BdX("INSERT INTO ws_tipos_doc (tipo_doc, descricao, natureza, liquidacao, clientes, outros_devedores) VALUES (@t, @d, @n, false, @c, @o) " &
                  "ON CONFLICT (tipo_doc) DO UPDATE SET descricao = EXCLUDED.descricao, natureza = EXCLUDED.natureza, clientes = EXCLUDED.clientes, outros_devedores = EXCLUDED.outros_devedores",
                  Par("t", cod.Trim()), Par("d", If(tipo.Descricao, "")), Par("n", nat), Par("c", tipo.Clientes), Par("o", tipo.OutrosDevedores))
                Return Resposta(True, True, "")
            Catch ex As Exception
                Return Resposta(False, False, ex.Message)
            End Try
        End Function

#Region "Comunicação das séries à AT"

        Public Function SaveCredenciasComunicacaoSerie(cred As Object) As APIResponse(Of String)
            Try
                Dim utilizador = MotorFaturacao.Texto(If(Membro(cred, "Utilizador"), Membro(cred, "Username")))
                GravaConfig("ATSerieUtilizador", utilizador)
                GravaConfig("ATSeriePassword", MotorFaturacao.Texto(If(Membro(cred, "Password"), Membro(cred, "PassWord"))))
                Return Resposta("Credenciais gravadas.", True, "")
            Catch ex As Exception
                Return Resposta(Of String)(Nothing, False, ex.Message)
            End Try
        End Function

        ''' <summary>Communicates the series to the AT (the AT service is replaced: it answers with a validation code derived from what was sent).</summary>
        Public Function ComunicarSeries(series As IEnumerable, utilizador As String, senha As String) As APIResponse(Of List(Of SeriesDocs))
            Try
                Dim lst = ComunicacaoSeriesAT.Comunica(series, utilizador, senha)
                Return Resposta(lst, True, "")
            Catch ex As Exception
                Return Resposta(Of List(Of SeriesDocs))(Nothing, False, ex.Message, HttpStatusCode.ServiceUnavailable)
            End Try
        End Function

        Public Function GetComunicacaoSeries(dataInicio As Date, dataFim As Date) As APIResponse(Of List(Of SeriesDocs))
            Try
                Return Resposta(ComunicacaoSeriesAT.Lista(dataInicio, dataFim), True, "")
            Catch ex As Exception
                Return Resposta(Of List(Of SeriesDocs))(Nothing, False, ex.Message)
            End Try
        End Function

#End Region

    End Class

End Namespace
