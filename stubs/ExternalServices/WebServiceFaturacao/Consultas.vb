' Replaces the external (certified) invoicing program: document queries (history, pending, current account, statement, settlements).
Imports Faturacao.ExternalServices.BdExterna
Imports Faturacao.ExternalServices.Domain

Namespace ExternalServices.WebServiceFaturacao

    ''' <summary>Company (school) issuing the documents, as the external program keeps it.</summary>
    Public Class DadosEmpresa
        Public Property Nome As String
        Public Property Contribuinte As String
        Public Property Morada As String
        Public Property CodPostal As String
        Public Property Localidade As String
        Public Property Telefone As String
        Public Property Fax As String
        Public Property CapitalSocial As String
        Public Property MoedaCapitalSocial As String
        Public Property Conservatoria As String
        Public Property Matricula As String
        Public Property Logotipo As Byte()

        Friend Shared Function Atual() As DadosEmpresa
            Dim e As New DadosEmpresa()
            e.Nome = Config("NomeEmpresa")
            e.Contribuinte = Config("NifEmpresa")
            e.Morada = Config("MoradaEmpresa")
            e.CodPostal = Config("CodPostalEmpresa")
            e.Localidade = Config("LocalidadeEmpresa")
            e.Telefone = Config("TelefoneEmpresa")
            e.Fax = Config("FaxEmpresa")
            e.CapitalSocial = Config("CapitalSocialEmpresa")
            e.MoedaCapitalSocial = Config("Moeda", "EUR")
            e.Conservatoria = Config("ConservatoriaEmpresa")
            e.Matricula = Config("MatriculaEmpresa", e.Contribuinte)
            Dim logo = Config("LogotipoEmpresa")
            If logo <> "" Then e.Logotipo = Convert.FromBase64String(logo)
            Return e
        End Function
    End Class

    ''' <summary>Amounts received per entity in a period (income statement).</summary>
    Public Class DeclaracaoRendimentos
        Public Property Empresa As DadosEmpresa
        Public Property Dados As New List(Of Entidade)

        Public Class Entidade
            Public Property NIF As String
            Public Property Nome As String
            Public Property Total As Decimal
            Public Property Linhas As New List(Of Linha)
        End Class

        Public Class Linha
            Public Property Descricao As String
            Public Property Valor As Decimal
        End Class
    End Class

    ''' <summary>Reads the criteria of a DadosFiltro.</summary>
    Friend Class FiltroLido
        Public Entidades As List(Of String)
        Public Ids As List(Of String)
        Public Tipos As List(Of String)
        Public DataInicio As Date?
        Public DataFim As Date?
        Public PorDataRecibo As Boolean
        Public SoNaoAnulados As Boolean

        Friend Shared Function De(filtro As Object) As FiltroLido
            Dim f As New FiltroLido
            If filtro Is Nothing Then Return f
            f.Entidades = Lista(filtro, "LstEntidades", "ListaEntidades", "Entidades", "LstCodEntidades", "CodEntidades", "LstClientes")
            f.Ids = Lista(filtro, "LstIdsDoc", "ListaIdsDoc", "IdsDoc", "LstIdDocs")
            f.Tipos = Lista(filtro, "LstTiposDoc", "ListaTiposDoc", "TiposDoc", "LstTipoDocs", "LstTipoDoc")
            f.DataInicio = Data(filtro, "DataInicio", "DataInicial", "DataIni")
            f.DataFim = Data(filtro, "DataFim", "DataFinal")
            Dim tp = Primeiro(filtro, "TipoDataPesquisa", "DataPesquisa", "TipoData", "PesquisaPor")
            f.PorDataRecibo = tp IsNot Nothing AndAlso (tp.ToString() = "DataRecibo" OrElse tp.ToString() = "DataLiq")
            Dim na = Primeiro(filtro, "ApenasNaoAnulados", "SoNaoAnulados")
            f.SoNaoAnulados = na IsNot Nothing AndAlso CBool(na)
            Return f
        End Function

        Private Shared Function Primeiro(obj As Object, ParamArray nomes() As String) As Object
            For Each n In nomes
                Dim p = obj.GetType().GetProperty(n)
                If p IsNot Nothing Then Return p.GetValue(obj, Nothing)
                Dim c = obj.GetType().GetField(n)
                If c IsNot Nothing Then Return c.GetValue(obj)
            Next
            Return Nothing
        End Function

        Private Shared Function Lista(obj As Object, ParamArray nomes() As String) As List(Of String)
            Dim v = Primeiro(obj, nomes)
            If v Is Nothing Then Return Nothing
            Dim lst = CType(v, IEnumerable).Cast(Of Object).Where(Function(x) x IsNot Nothing).Select(Function(x) x.ToString()).ToList()
            If lst.Count = 0 Then Return Nothing
            Return lst
        End Function

        Private Shared Function Data(obj As Object, ParamArray nomes() As String) As Date?
            Dim v = Primeiro(obj, nomes)
            If v Is Nothing OrElse Not IsDate(v) Then Return Nothing
            Dim d = CDate(v)
            If d = Date.MinValue Then Return Nothing
            Return d
        End Function
    End Class

    ''' <summary>Queries of the external invoicing program.</summary>
    Friend NotInheritable Class ConsultasDocumentos

        ''' <summary>
        ''' A settlement (l) by a document (r) that is money received: a receipt (a settlement type) or an invoice-receipt, of
        ''' itself or of another document (a debit type that settles), not a credit note.
        ''' </summary>
        Friend Const Recebido As String = "r.tipo_doc IN (SELECT tipo_doc FROM ws_tipos_doc WHERE liquidacao OR natureza = 'D')"

        ''' <summary>
        ''' A document (d, of type t) that is a payment, as a receipt is: one of a debit type (an invoice-receipt) that settles
        ''' other documents than payment notes (an invoice-receipt that settles a payment note is the sale, the note not being one).
        ''' </summary>
        Friend Const Pagamento As String = "(t.natureza = 'D' AND EXISTS (SELECT 1 FROM ws_liquidacoes q JOIN ws_documentos o ON o.id_doc = q.id_doc " &
                                           "WHERE q.id_recibo = d.id_doc AND q.id_doc <> d.id_doc AND NOT o.nota_pagamento))"

        ''' <summary>
        ''' A document (d, of type t) that is a sale: not a settlement (receipt), a payment note, a receipt's reversal or a payment.
        ''' </summary>
        Friend Const Venda As String = "(NOT coalesce(t.liquidacao, false) AND NOT d.nota_pagamento AND NOT EXISTS (SELECT 1 FROM ws_documentos e " &
                                       "WHERE e.id_doc_estorno = d.id_doc) AND NOT " & Pagamento & ")"

        Private Sub New()
        End Sub

        ''' <summary>SQL condition and parameters of a document filter.</summary>
        Private Shared Function Condicao(f As FiltroLido, parametros As List(Of Object)) As String
            Dim sb As New Text.StringBuilder(" WHERE true")
            If f.SoNaoAnulados Then sb.Append(" AND NOT d.anulado")
            If f.Ids IsNot Nothing Then sb.Append(" AND d.id_doc = ANY(@ids)") : parametros.Add(Par("ids", f.Ids.ToArray()))
            If f.Entidades IsNot Nothing Then sb.Append(" AND (d.cod_entidade = ANY(@ents) OR d.nif = ANY(@ents))") : parametros.Add(Par("ents", f.Entidades.ToArray()))
            If f.Tipos IsNot Nothing Then sb.Append(" AND d.tipo_doc = ANY(@tipos)") : parametros.Add(Par("tipos", f.Tipos.ToArray()))
            Dim campoData = If(f.PorDataRecibo, "coalesce((SELECT max(r.data_doc) FROM ws_liquidacoes l JOIN ws_documentos r ON r.id_doc = l.id_recibo WHERE l.id_doc = d.id_doc AND NOT l.anulada), d.data_doc)", "d.data_doc")
            If f.DataInicio.HasValue Then sb.Append(" AND " & campoData & " >= @di") : parametros.Add(Par("di", f.DataInicio.Value.Date))
            If f.DataFim.HasValue Then sb.Append(" AND " & campoData & " <= @df") : parametros.Add(Par("df", f.DataFim.Value.Date))
            Return sb.ToString()
        End Function

        ' An invoice-receipt that pays other documents (and not itself) was paid on its own date.
        Friend Const DataLiq As String = "coalesce((SELECT max(r.data_doc) FROM ws_liquidacoes l JOIN ws_documentos r ON r.id_doc = l.id_recibo WHERE l.id_doc = d.id_doc AND NOT l.anulada AND NOT r.anulado), " &
                                         "CASE WHEN d.tipo_doc IN (SELECT tipo_doc FROM ws_tipos_doc WHERE natureza = 'D') AND EXISTS (SELECT 1 FROM ws_liquidacoes l WHERE l.id_recibo = d.id_doc AND NOT l.anulada) THEN d.data_doc END) AS data_liq"
        Private Const SqlDataLiq As String = DataLiq & ", " &
                                            "(SELECT m.referencia FROM ws_referencias_mb m WHERE m.id_doc = d.id_doc AND NOT m.cancelada ORDER BY m.id DESC LIMIT 1) AS referencia_mb_atual "

        Friend Shared Function Historico(filtro As Object) As List(Of DocumentosHistorico)
            Dim f = FiltroLido.De(filtro)
            Dim ps As New List(Of Object)
            Dim dt = BdQ("SELECT d.*, " & SqlDataLiq & "FROM ws_documentos d" & Condicao(f, ps) & " ORDER BY d.data_doc, d.tipo_doc, d.serie, d.numero", ps.ToArray())
            Dim lst As New List(Of DocumentosHistorico)
            For Each r As DataRow In dt.Rows
                Dim h As New DocumentosHistorico()
                h.Iddoc = LeS(r, "id_doc")
                h.TipoDoc = LeS(r, "tipo_doc")
                h.Serie = LeS(r, "serie")
                h.NumDoc = LeI(r, "numero").ToString()
                h.DataDoc = LeDt(r, "data_doc")
                h.DataVenc = LeDt(r, "data_vencimento")
                h.DataLiq = LeDt(r, "data_liq")
                h.DataIntroducao = LeDt(r, "data_gravacao")
                h.DataUltimaActualizacao = LeDt(r, "data_atualizacao")
                h.Entidade = LeS(r, "cod_entidade")
                h.NIF = LeS(r, "nif")
                h.NomeEnt = LeS(r, "nome_cliente")
                h.ModoPag = LeS(r, "modo_pag")
                h.CondPag = LeS(r, "cond_pag")
                h.CAE = LeS(r, "cae")
                h.Anulado = LeB(r, "anulado")
                h.ValorTotal = LeD(r, "total_documento")
                h.ValorPendente = LeD(r, "valor_pendente")
                h.ValorAPagar = LeD(r, "valor_pendente")
                h.ReferenciaMB = LeS(r, "referencia_mb_atual")
                Preenche(h, "Incobravel", LeB(r, "incobravel"))
                lst.Add(h)
            Next
            Return lst
        End Function

        ''' <summary>Pending documents (with an unsettled amount) of the given entities and period. With comCreditos, the pending
        ''' credits (natureza 'C', an imported NC say) come too, with negative amounts, as the current account settles them.</summary>
        Friend Shared Function Pendentes(codEntidade As String, nif As String, dataInicio As Date?, dataFim As Date?, Optional comCreditos As Boolean = False) As List(Of DocumentosPendentes)
            Dim sql = "SELECT d.* FROM ws_documentos d WHERE NOT d.anulado AND (d.natureza = 'D' OR @cred) AND d.valor_pendente > 0"
            Dim ps As New List(Of Object) From {Par("cred", comCreditos)}
            If Not String.IsNullOrEmpty(codEntidade) Then sql &= " AND d.cod_entidade = @cod" : ps.Add(Par("cod", codEntidade))
            If Not String.IsNullOrEmpty(nif) Then sql &= " AND d.nif = @nif" : ps.Add(Par("nif", nif))
            If dataInicio.HasValue AndAlso dataInicio.Value <> Date.MinValue Then sql &= " AND d.data_doc >= @di" : ps.Add(Par("di", dataInicio.Value.Date))
            If dataFim.HasValue AndAlso dataFim.Value <> Date.MinValue Then sql &= " AND d.data_doc <= @df" : ps.Add(Par("df", dataFim.Value.Date))
            Dim dt = BdQ(sql & " ORDER BY d.data_doc, d.tipo_doc, d.serie, d.numero", ps.ToArray())
            Dim lst As New List(Of DocumentosPendentes)
            Dim empresa = Config("NomeEmpresa")
            For Each r As DataRow In dt.Rows
                Dim p As New DocumentosPendentes()
                Dim sinal = If(LeS(r, "natureza") = "C", -1D, 1D)
                p.IdDoc = LeS(r, "id_doc")
                p.TipoDoc = LeS(r, "tipo_doc")
                p.Serie = LeS(r, "serie")
                p.Numero = LeI(r, "numero").ToString()
                p.Documento = LeS(r, "tipo_doc") & " " & LeS(r, "serie") & "/" & LeI(r, "numero").ToString()
                p.DataDoc = LeDt(r, "data_doc")
                p.DataVenc = LeDt(r, "data_vencimento")
                p.CodEntidade = LeS(r, "cod_entidade")
                p.Nif = LeS(r, "nif")
                p.NomeCliente = LeS(r, "nome_cliente")
                p.NomeEmpresa = empresa
                p.ModoPag = LeS(r, "modo_pag")
                p.Total = sinal * LeD(r, "total_documento")
                p.Pendente = sinal * LeD(r, "valor_pendente")
                p.ValorAPagar = sinal * LeD(r, "valor_pendente")
                p.Incobravel = LeB(r, "incobravel")
                lst.Add(p)
            Next
            Return lst
        End Function

        ''' <summary>Current account statement: debit and credit documents of an entity in the period.</summary>
        Friend Shared Function Extrato(codEntidade As String, dataInicio As Date, dataFim As Date, soPendentes As Boolean, incluiAnulados As Boolean) As List(Of ExtratoDocumentosContaCorrente)
            Dim sql = "SELECT d.*, " & SqlDataLiq & "FROM ws_documentos d WHERE d.data_doc BETWEEN @di AND @df"
            Dim ps As New List(Of Object) From {Par("di", dataInicio.Date), Par("df", dataFim.Date)}
            If Not String.IsNullOrEmpty(codEntidade) Then sql &= " AND (d.cod_entidade = @cod OR d.nif = @cod)" : ps.Add(Par("cod", codEntidade))
            If Not incluiAnulados Then sql &= " AND NOT d.anulado"
            If soPendentes Then sql &= " AND d.valor_pendente > 0"
            Dim dt = BdQ(sql & " ORDER BY d.data_doc, d.data_gravacao", ps.ToArray())
            Dim lst As New List(Of ExtratoDocumentosContaCorrente)
            For Each r As DataRow In dt.Rows
                Dim e As New ExtratoDocumentosContaCorrente()
                e.IdDoc = LeS(r, "id_doc")
                e.TipoDoc = LeS(r, "tipo_doc")
                e.Serie = LeS(r, "serie")
                e.Numero = LeI(r, "numero").ToString()
                e.Documento = LeS(r, "tipo_doc") & " " & LeS(r, "serie") & "/" & LeI(r, "numero").ToString()
                e.DataDoc = LeDt(r, "data_doc")
                e.DataVenc = LeDt(r, "data_vencimento")
                e.DataLiq = LeDt(r, "data_liq")
                e.CodEntidade = LeS(r, "cod_entidade")
                e.Nif = LeS(r, "nif")
                e.NIFFaturacao = LeS(r, "nif_faturacao")
                e.NomeCliente = LeS(r, "nome_cliente")
                e.Anulado = LeB(r, "anulado")
                e.Incobravel = LeB(r, "incobravel")
                e.Total = CDbl(LeD(r, "total_documento"))
                e.Pendente = LeD(r, "valor_pendente")
                e.ReferenciaMB = LeS(r, "referencia_mb_atual")
                lst.Add(e)
            Next
            Return lst
        End Function

        ''' <summary>Settlement lines (receipt → settled document), of all receipts or only the given ones.</summary>
        Friend Shared Function LinhasLiquidacao(idsRecibo As List(Of String)) As List(Of LinhasLiquidacao)
            Dim sql = "SELECT l.*, r.tipo_doc AS r_tipo, r.serie AS r_serie, r.numero AS r_numero, r.data_doc AS r_data, r.total_documento AS r_total, r.cod_entidade, " &
                      "o.tipo_doc AS o_tipo, o.serie AS o_serie, o.numero AS o_numero FROM ws_liquidacoes l " &
                      "JOIN ws_documentos r ON r.id_doc = l.id_recibo JOIN ws_documentos o ON o.id_doc = l.id_doc WHERE NOT l.anulada AND NOT r.anulado"
            Dim ps As New List(Of Object)
            If idsRecibo IsNot Nothing Then sql &= " AND l.id_recibo = ANY(@ids)" : ps.Add(Par("ids", idsRecibo.ToArray()))
            Dim dt = BdQ(sql & " ORDER BY r.data_doc, l.id_linha", ps.ToArray())
            Dim lst As New List(Of LinhasLiquidacao)
            For Each r As DataRow In dt.Rows
                Dim l As New LinhasLiquidacao()
                l.IdLinha = LeI(r, "id_linha")
                l.IdRecibo = LeS(r, "id_recibo")
                l.IdDoc = LeS(r, "id_doc")
                l.DataRecibo = LeDt(r, "r_data")
                l.Entidade = LeS(r, "cod_entidade")
                l.TipoDocOrig = LeS(r, "o_tipo")
                l.SerieOrig = LeS(r, "o_serie")
                l.NumDocOrig = LeI(r, "o_numero").ToString()
                l.ValorRecebido = LeD(r, "valor_recebido")
                l.ValorPendente = LeD(r, "valor_pendente")
                l.ValorRecibo = LeD(r, "r_total")
                lst.Add(l)
            Next
            Return lst
        End Function

        ''' <summary>Receipts (with their lines) that settled a document or the given documents.</summary>
        Friend Shared Function RecibosDoDocumento(idDoc As String, ids As List(Of String)) As List(Of Global.Faturacao.DBASE.Models.Documentos.DocumentoRecibo)
            Dim todos As New List(Of String)
            If Not String.IsNullOrEmpty(idDoc) Then todos.Add(idDoc)
            If ids IsNot Nothing Then todos.AddRange(ids)
            Dim lst As New List(Of Global.Faturacao.DBASE.Models.Documentos.DocumentoRecibo)
            If todos.Count = 0 Then Return lst
            Dim dt = BdQ("SELECT DISTINCT l.id_recibo FROM ws_liquidacoes l JOIN ws_documentos r ON r.id_doc = l.id_recibo WHERE NOT l.anulada AND NOT r.anulado AND l.id_doc = ANY(@ids)",
                       Par("ids", todos.ToArray()))
            For Each r As DataRow In dt.Rows
                Dim idRec = LeS(r, "id_recibo")
                Dim dr As New Global.Faturacao.DBASE.Models.Documentos.DocumentoRecibo()
                Dim rec = MotorFaturacao.Le(idRec)
                Dim liq = Activator.CreateInstance(GetType(Global.Faturacao.DBASE.Models.Documentos.DocumentoRecibo).GetProperty("Recibo").PropertyType)
                Preenche(liq, "IDdoc", rec.IDdoc)
                Preenche(liq, "IdDoc", rec.IDdoc)
                Preenche(liq, "TipoDoc", rec.TipoDocumento)
                Preenche(liq, "Serie", rec.Serie)
                Preenche(liq, "NumDoc", rec.Numero)
                Preenche(liq, "Numero", rec.Numero)
                Preenche(liq, "DataDoc", rec.DataDoc)
                Preenche(liq, "Total", rec.TotalDocumento)
                Preenche(liq, "TotalDocumento", rec.TotalDocumento)
                Preenche(liq, "CodEntidade", rec.Cliente.CodEntidade)
                Preenche(liq, "Nif", rec.Cliente.Nif)
                Preenche(liq, "IdRecibo", rec.IDdoc)
                Preenche(liq, "Valor", rec.TotalDocumento)
                Preenche(liq, "NIF", rec.Cliente.Nif)
                Preenche(liq, "Entidade", rec.Cliente.CodEntidade)
                Preenche(liq, "NomeCli", rec.Cliente.Nome)
                Preenche(liq, "ModoPag", rec.ModoPag)
                Preenche(liq, "Obs", rec.Obs)
                Dim drO As Object = dr
                drO.Recibo = liq
                dr.LinhaRecibo = LinhasLiquidacao(New List(Of String) From {idRec})
                lst.Add(dr)
            Next
            Return lst
        End Function

        ''' <summary>Sets a property's value, if the type has it.</summary>
        Friend Shared Sub Preenche(obj As Object, nome As String, valor As Object)
            Dim p = obj.GetType().GetProperty(nome)
            If p Is Nothing OrElse Not p.CanWrite Then Exit Sub
            Try
                Dim alvo = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                If valor Is Nothing Then p.SetValue(obj, Nothing, Nothing) : Exit Sub
                If alvo Is GetType(Object) OrElse alvo.IsInstanceOfType(valor) Then p.SetValue(obj, valor, Nothing) : Exit Sub
                p.SetValue(obj, Convert.ChangeType(valor, alvo), Nothing)
            Catch
            End Try
        End Sub

        ''' <summary>Current account per client: header with debit, credit and balance, and the detail lines.</summary>
        Friend Shared Function ContaCorrente(filtro As Object) As List(Of MilaLia.Reporting.ContaCorrenteEstruturada)
            Dim f = FiltroLido.De(filtro)
            Dim ps As New List(Of Object)
            ' A document of a type out of the current account (an invoice-receipt) that pays other documents is in it as a credit of what it paid.
            Dim dt = BdQ("SELECT * FROM (SELECT d.*, coalesce((SELECT t.conta_corrente FROM ws_tipos_doc t WHERE t.tipo_doc = d.tipo_doc), true) AS cc, " &
                        "(SELECT sum(l.valor_recebido) FROM ws_liquidacoes l WHERE l.id_recibo = d.id_doc AND l.id_doc <> d.id_doc AND NOT l.anulada) AS pago FROM ws_documentos d" &
                        Condicao(f, ps) & " AND NOT d.anulado) d WHERE d.cc OR d.pago > 0 ORDER BY d.nif, d.data_doc, d.data_gravacao", ps.ToArray())
            Dim lst As New List(Of MilaLia.Reporting.ContaCorrenteEstruturada)
            For Each grupo In dt.Rows.Cast(Of DataRow).GroupBy(Function(r) LeS(r, "cod_entidade"))
                Dim cc As Object = New MilaLia.Reporting.ContaCorrenteEstruturada()
                Dim cab = Membro(cc, "LinhaCabecalho")
                If cab Is Nothing Then
                    cab = Activator.CreateInstance(cc.GetType().GetProperty("LinhaCabecalho").PropertyType)
                    cc.GetType().GetProperty("LinhaCabecalho").SetValue(cc, cab, Nothing)
                End If
                Dim detalhe = Membro(cc, "LinhasDetalhe")
                If detalhe Is Nothing Then
                    detalhe = Activator.CreateInstance(cc.GetType().GetProperty("LinhasDetalhe").PropertyType)
                    cc.GetType().GetProperty("LinhasDetalhe").SetValue(cc, detalhe, Nothing)
                End If
                Dim tipoLinha = detalhe.GetType().GetGenericArguments()(0)
                Dim debito As Decimal = 0, credito As Decimal = 0
                Dim primeiro = grupo.First()
                For Each r In grupo
                    Dim l = Activator.CreateInstance(tipoLinha)
                    Dim pagaOutros = Not LeB(r, "cc")
                    Dim valor = If(pagaOutros, LeD(r, "pago"), LeD(r, "total_documento"))
                    Dim eCredito = pagaOutros OrElse LeS(r, "natureza").Trim() = "C"
                    If eCredito Then credito += valor Else debito += valor
                    Preenche(l, "IdDoc", LeS(r, "id_doc"))
                    Preenche(l, "TipoDoc", LeS(r, "tipo_doc"))
                    Preenche(l, "Serie", LeS(r, "serie"))
                    Preenche(l, "Numero", LeI(r, "numero").ToString())
                    Preenche(l, "Documento", LeS(r, "tipo_doc") & " " & LeS(r, "serie") & "/" & LeI(r, "numero").ToString())
                    Preenche(l, "DataDoc", LeDt(r, "data_doc"))
                    Preenche(l, "Debito", If(eCredito, 0D, valor))
                    Preenche(l, "Credito", If(eCredito, valor, 0D))
                    Preenche(l, "Saldo", debito - credito)
                    Preenche(l, "Obs", LeS(r, "obs"))
                    Preenche(l, "Incobravel", LeB(r, "incobravel"))
                    Preenche(l, "Pendente", LeD(r, "valor_pendente"))
                    CType(detalhe, IList).Add(l)
                Next
                Preenche(cab, "CodEntidade", LeS(primeiro, "cod_entidade"))
                Preenche(cab, "NifCliente", LeS(primeiro, "nif"))
                Preenche(cab, "NomeCliente", LeS(primeiro, "nome_cliente"))
                Preenche(cab, "Debito", debito)
                Preenche(cab, "Credito", credito)
                Preenche(cab, "Saldo", debito - credito)
                Preenche(cc, "DataDoc", LeDt(grupo.Last(), "data_doc"))
                lst.Add(CType(cc, MilaLia.Reporting.ContaCorrenteEstruturada))
            Next
            Return lst
        End Function

        ''' <summary>Amounts received (settled by a receipt or an invoice-receipt, not by a credit note) per entity in the period.</summary>
        Friend Shared Function DeclaracaoRendimentos(filtro As Object) As DeclaracaoRendimentos
            Dim f = FiltroLido.De(filtro)
            Dim sql = "SELECT o.nif, o.nome_cliente, ld.descricao, ld.total_linha, o.total_documento, l.valor_recebido " &
                      "FROM ws_liquidacoes l JOIN ws_documentos r ON r.id_doc = l.id_recibo JOIN ws_documentos o ON o.id_doc = l.id_doc " &
                      "JOIN ws_linhas_documento ld ON ld.id_doc = o.id_doc AND NOT ld.linha_comentario " &
                      "WHERE NOT l.anulada AND NOT r.anulado AND " & Recebido
            Dim ps As New List(Of Object)
            If f.Entidades IsNot Nothing Then sql &= " AND (o.cod_entidade = ANY(@ents) OR o.nif = ANY(@ents))" : ps.Add(Par("ents", f.Entidades.ToArray()))
            If f.DataInicio.HasValue Then sql &= " AND r.data_doc >= @di" : ps.Add(Par("di", f.DataInicio.Value.Date))
            If f.DataFim.HasValue Then sql &= " AND r.data_doc <= @df" : ps.Add(Par("df", f.DataFim.Value.Date))
            Dim dt = BdQ(sql & " ORDER BY o.nif", ps.ToArray())
            Dim res As New DeclaracaoRendimentos With {.Empresa = DadosEmpresa.Atual()}
            For Each g In dt.Rows.Cast(Of DataRow).GroupBy(Function(r) LeS(r, "nif"))
                Dim e As New DeclaracaoRendimentos.Entidade With {.NIF = g.Key, .Nome = LeS(g.First(), "nome_cliente")}
                For Each lg In g.GroupBy(Function(r) LeS(r, "descricao"))
                    ' Each line gets the share of the amount received in proportion to its weight in the document
                    Dim v = lg.Sum(Function(r) If(LeD(r, "total_documento") = 0, 0D, Arred(LeD(r, "valor_recebido") * LeD(r, "total_linha") / LeD(r, "total_documento"))))
                    e.Linhas.Add(New DeclaracaoRendimentos.Linha With {.Descricao = lg.Key, .Valor = v})
                Next
                e.Total = e.Linhas.Sum(Function(x) x.Valor)
                res.Dados.Add(e)
            Next
            Return res
        End Function

    End Class

End Namespace
