' Replaces the external (certified) invoicing program and the services around it: items, families, user fields,
' fines, SQL console and app pool, Primavera, SAGE and SIGE (the last ones as plain stand-ins).
Imports Faturacao.ExternalServices.BdExterna
Imports System.Net
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos

Namespace ExternalServices

    ''' <summary>Pending document liable to a late fine.</summary>
    Public Class DocumentoComMulta
        Public Property IdDoc As String
        Public Property Doc As String
        Public Property DataDoc As Date
        Public Property DiasAtraso As Integer
        Public Property Nif As String
        Public Property Nome As String
        Public Property NumProcesso As Integer
        Public Property IdAluno As Integer
        Public Property AnoCurricular As String
        Public Property Turma As String
        ''' <summary>Rate of a percentage fine as a fraction (0.10 for 10 %); TipoMulta is then "%".</summary>
        Public Property PerMulta As Decimal
        Public Property TipoMulta As String
        Public Property ValorEmDivida As String
        Public Property ValorMulta As String
        Public Property ValorTotalDivida As String
        Public Property TemMultaPendente As Boolean
        Public Property selec As Boolean
        Public Property LinhasPendentes As New List(Of LinhaPendente)

        Public Class LinhaPendente
            Public Property Descricao As String
            Public Property ValorTotal As Decimal
            Public Property TotalLinhaNotaDeCredito As Decimal
        End Class
    End Class

    ''' <summary>
    ''' Overdue unpaid documents, with the fine of their lateness bracket, and issue of the fines' debit notes.
    ''' The brackets come from the invoicing fines table (DiaDe, DiaAte, Taxa or Montante).
    ''' </summary>
    Public Class DocumentosPendentesParaMultaService

        Private ReadOnly _cnn As String
        Private ReadOnly _anoLetivo As Integer

        Public Sub New(cnn As String, anoLetivo As Integer)
            _cnn = cnn
            _anoLetivo = anoLetivo
        End Sub

        Private Class Escalao
            Public DiaDe As Integer
            Public DiaAte As Integer
            Public Taxa As Decimal
            Public Montante As Decimal
            Public PorMontante As Boolean
        End Class

        Private Function Escaloes() As List(Of Escalao)
            Dim lst As New List(Of Escalao)
            Try
                For Each r As DataRow In BdQ("SELECT * FROM multas ORDER BY 1").Rows
                    Dim e As New Escalao
                    For Each c As DataColumn In r.Table.Columns
                        Select Case c.ColumnName.ToLower()
                            Case "diade", "dia_de" : e.DiaDe = LeI(r, c.ColumnName)
                            Case "diaate", "dia_ate" : e.DiaAte = LeI(r, c.ColumnName)
                            Case "taxa" : e.Taxa = LeD(r, c.ColumnName)
                            Case "montante" : e.Montante = LeD(r, c.ColumnName)
                            Case "bymontante", "by_montante", "por_montante" : e.PorMontante = LeB(r, c.ColumnName)
                        End Select
                    Next
                    lst.Add(e)
                Next
            Catch
                ' Without a configured fines table there are no brackets.
            End Try
            Return lst
        End Function

        Public Function GetDocumentosPendentesComMulta(dataInicio As Date?, dataFim As Date?) As List(Of DocumentoComMulta)
            Dim res As New List(Of DocumentoComMulta)
            Dim esc = Escaloes()
            Dim multasPendentes = New HashSet(Of String)(BdQ("SELECT DISTINCT l.id_doc_origem FROM ws_linhas_documento l JOIN ws_documentos d ON d.id_doc = l.id_doc " &
                                                          "WHERE NOT d.anulado AND d.valor_pendente > 0 AND l.descricao LIKE 'Multa%'").Rows.Cast(Of DataRow).Select(Function(r) LeS(r, "id_doc_origem")))
            For Each p In ConsultasDocumentos.Pendentes(Nothing, Nothing, dataInicio, dataFim)
                Dim venc = BdQ("SELECT data_vencimento FROM ws_documentos WHERE id_doc = @id", Par("id", p.IdDoc))
                Dim dias = CInt((Date.Today - LeDt(venc.Rows(0), "data_vencimento").Date).TotalDays)
                If dias <= 0 Then Continue For
                Dim e = esc.FirstOrDefault(Function(x) dias >= x.DiaDe AndAlso (x.DiaAte = 0 OrElse dias <= x.DiaAte))
                Dim valorMulta As Decimal = 0
                Dim perc As Decimal = 0
                If e IsNot Nothing Then
                    If e.PorMontante Then valorMulta = e.Montante Else perc = e.Taxa / 100D : valorMulta = Arred(CDec(p.Pendente) * e.Taxa / 100D)
                End If
                Dim m As New DocumentoComMulta With {.IdDoc = p.IdDoc, .Doc = p.Documento, .DataDoc = p.DataDoc, .DiasAtraso = dias, .Nif = p.Nif, .Nome = p.NomeCliente,
                    .PerMulta = perc, .TipoMulta = If(e Is Nothing, "", If(e.PorMontante, "Montante", "%")), .ValorEmDivida = CDec(p.Pendente).ToString("0.00"),
                    .ValorMulta = valorMulta.ToString("0.00"), .ValorTotalDivida = (CDec(p.Pendente) + valorMulta).ToString("0.00"), .TemMultaPendente = multasPendentes.Contains(p.IdDoc)}
                Dim cli = BdQ("SELECT num_processo, id_aluno FROM ws_clientes WHERE cod_entidade = @c", Par("c", p.CodEntidade))
                If cli.Rows.Count > 0 Then m.NumProcesso = LeI(cli.Rows(0), "num_processo") : m.IdAluno = LeI(cli.Rows(0), "id_aluno")
                For Each l In MotorFaturacao.LeLinhas(p.IdDoc).Where(Function(x) Not x.LinhaComentario)
                    Dim c = MotorFaturacao.CalculaLinha(l)
                    m.LinhasPendentes.Add(New DocumentoComMulta.LinhaPendente With {.Descricao = c.Descricao, .ValorTotal = c.Total})
                Next
                res.Add(m)
            Next
            Return res
        End Function

        ''' <summary>
        ''' Issues one fine debit note per selected document and returns each one's result
        ''' (a list of ExternalServices.Domain.ResultadosFaturacao).
        ''' </summary>
        Public Function CriarMultas(serie As String, docs As List(Of DocumentoComMulta), utilizador As String, tipoDoc As String) As Object
            Dim tipoRes = GetType(DocumentoComMulta).Assembly.GetType("Faturacao.ExternalServices.Domain.ResultadosFaturacao")
            Dim res = CType(Activator.CreateInstance(GetType(List(Of )).MakeGenericType(If(tipoRes, GetType(Object)))), IList)
            For Each m In If(docs, New List(Of DocumentoComMulta))
                Dim r As Object = If(tipoRes Is Nothing, New Dictionary(Of String, Object), Activator.CreateInstance(tipoRes))
                Dim orig = MotorFaturacao.Le(m.IdDoc)
                ConsultasDocumentos.Preenche(r, "Nif", m.Nif)
                ConsultasDocumentos.Preenche(r, "Entidade", m.Nome)
                Dim valor As Decimal = 0D : Decimal.TryParse(m.ValorMulta, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, valor)
                If orig Is Nothing OrElse valor <= 0 Then
                    ConsultasDocumentos.Preenche(r, "Sucesso", False)
                    ConsultasDocumentos.Preenche(r, "Mensagem", "Sem multa a aplicar ao documento " & m.Doc)
                    res.Add(r) : Continue For
                End If
                Dim nd As New Documento()
                nd.TipoDocumento = tipoDoc
                nd.Serie = serie
                nd.DataDoc = Date.Today
                nd.Cliente = orig.Cliente
                nd.LinhasDoc = New List(Of LinhasDocumento)
                Dim l As New LinhasDocumento()
                l.Descricao = "Multa por atraso no pagamento de " & m.Doc
                l.Quantidade = 1
                l.Valor = valor
                l.IDDoc = m.IdDoc
                nd.LinhasDoc.Add(l)
                Dim msg As String = ""
                Dim criado = MotorFaturacao.Emite(nd, utilizador, msg)
                ConsultasDocumentos.Preenche(r, "Sucesso", criado IsNot Nothing)
                ConsultasDocumentos.Preenche(r, "Mensagem", If(criado Is Nothing, msg, "Multa emitida"))
                If criado IsNot Nothing Then
                    ConsultasDocumentos.Preenche(r, "IdDoc", criado.IDdoc)
                    ConsultasDocumentos.Preenche(r, "TipoDoc", criado.TipoDocumento)
                    ConsultasDocumentos.Preenche(r, "Serie", criado.Serie)
                    ConsultasDocumentos.Preenche(r, "Numero", criado.Numero)
                    ConsultasDocumentos.Preenche(r, "Documento", MotorFaturacao.Descricao(criado))
                End If
                res.Add(r)
            Next
            Return res
        End Function

    End Class

End Namespace

Namespace ExternalServices.WebServiceFaturacao

    ''' <summary>Items of the external program (ws_artigos table).</summary>
    Friend NotInheritable Class ServicoArtigos
        Private Sub New()
        End Sub

        Friend Shared Function Grava(art As Object, ByRef msg As String) As Boolean
            msg = ""
            Dim ref = MotorFaturacao.Texto(Membro(art, "Referencia")).Trim()
            If ref = "" Then msg = "A referência do artigo é obrigatória." : Return False
            Dim taxa = Membro(art, "TaxaIva")
            If taxa Is Nothing OrElse Not IsNumeric(taxa) Then taxa = Membro(art, "Iva")
            If taxa Is Nothing OrElse Not IsNumeric(taxa) Then taxa = 0D
            Dim preco As Decimal = If(IsNumeric(Membro(art, "Preco")), CDec(Membro(art, "Preco")), 0D)
            ' The program keeps prices without VAT: a price sent with VAT included is stored net.
            If CBool(If(Membro(art, "IvaIncluido"), False)) Then preco = preco * 100D / (100D + CDec(taxa))
            BdX("INSERT INTO ws_artigos (artigo, descricao, familia, cod_iva, taxa_iva, preco, unidade, motivo_isencao, removido) VALUES (@a, @d, @f, @c, @t, @p, @u, @m, false) " &
              "ON CONFLICT (artigo) DO UPDATE SET descricao = EXCLUDED.descricao, familia = EXCLUDED.familia, cod_iva = EXCLUDED.cod_iva, taxa_iva = EXCLUDED.taxa_iva, " &
              "preco = EXCLUDED.preco, unidade = EXCLUDED.unidade, motivo_isencao = EXCLUDED.motivo_isencao, removido = false",
              Par("a", ref), Par("d", MotorFaturacao.Texto(Membro(art, "Descricao"))), Par("f", MotorFaturacao.Texto(Membro(art, "Familia"))),
              Par("c", MotorFaturacao.Texto(Membro(art, "CodIva"))), Par("t", CDec(taxa)), Par("p", preco),
              Par("u", If(MotorFaturacao.Texto(Membro(art, "Unidade")) = "", "UN", MotorFaturacao.Texto(Membro(art, "Unidade")))),
              Par("m", MotorFaturacao.Texto(Membro(art, "MotivoIsencao"))))
            Return True
        End Function

        Friend Shared Function Remove(referencia As String, ByRef msg As String) As Boolean
            msg = ""
            If BdQ("SELECT 1 FROM ws_artigos WHERE artigo = @a", Par("a", If(referencia, ""))).Rows.Count = 0 Then msg = "O artigo não existe." : Return False
            If BdQ("SELECT 1 FROM ws_linhas_documento WHERE artigo = @a LIMIT 1", Par("a", referencia)).Rows.Count > 0 Then
                BdX("UPDATE ws_artigos SET removido = true WHERE artigo = @a", Par("a", referencia))
            Else
                BdX("DELETE FROM ws_artigos WHERE artigo = @a", Par("a", referencia))
            End If
            Return True
        End Function
    End Class

    ''' <summary>Items service used by the old product editor.</summary>
    Public Class WsFaturacaoProdutos
        Inherits Produtos.WsFaturacaoProdutos

        Public Sub New(acesso As Object)
            MyBase.New(acesso)
        End Sub

        Public Overloads Function GuardarProduto(art As Global.Faturacao.ExternalServices.Domain.Artigos, ByRef msg As String) As Boolean
            Return ServicoArtigos.Grava(art, msg)
        End Function
    End Class

    ''' <summary>General services of the external program: user fields and the choice of maps service.</summary>
    Public Class WsGerais

        Private ReadOnly _acesso As Object

        Public Sub New(acesso As Object)
            _acesso = acesso
        End Sub

        ''' <summary>The configured maps service: SIGE when the ServicoMapas setting says so, else the invoicing program's.</summary>
        Public Shared Function GetService(Of T)(acesso As Object) As T
            Dim servico As Object
            If String.Equals(Definicao("ServicoMapas"), "SIGE", StringComparison.OrdinalIgnoreCase) Then
                servico = New SIGE.MapasService(acesso)
            Else
                servico = New Mapas.WsFaturacaoMapasV2(acesso)
            End If
            Return CType(servico, T)
        End Function

        ''' <summary>Creates the given user fields (name, table, data type, description).</summary>
        Public Function CriaCampoUtilizador(campos As List(Of CamposUtilizador)) As APIResponse(Of List(Of CamposUtilizador))
            Try
                For Each c In If(campos, New List(Of CamposUtilizador))
                    Dim nome = MotorFaturacao.Texto(If(Membro(c, "Nome"), Membro(c, "Campo")))
                    If nome = "" Then Return Resposta(Of List(Of CamposUtilizador))(Nothing, False, "O nome do campo é obrigatório.")
                    BdX("INSERT INTO ws_campos_utilizador (tabela, campo, descricao, tipo) VALUES (@t, @c, @d, @tp) ON CONFLICT (tabela, campo) DO UPDATE SET descricao = EXCLUDED.descricao, tipo = EXCLUDED.tipo",
                      Par("t", MotorFaturacao.Texto(Membro(c, "Tabela"))), Par("c", nome), Par("d", MotorFaturacao.Texto(Membro(c, "Descricao"))),
                      Par("tp", MotorFaturacao.Texto(If(Membro(c, "TipoDados"), Membro(c, "Tipo")))))
                Next
                Return Resposta(campos, True, "")
            Catch ex As Exception
                Return Resposta(Of List(Of CamposUtilizador))(Nothing, False, ex.Message)
            End Try
        End Function

    End Class

End Namespace

Namespace ExternalServices.WebServiceFaturacao.Produtos

    ''' <summary>Items service of the external invoicing program.</summary>
    Public Class WsFaturacaoProdutos

        Protected ReadOnly Acesso As Object

        Public Sub New(acesso As Object)
            Me.Acesso = acesso
        End Sub

        Public Function GetLstProdutos(ByRef msg As String) As List(Of TaskBarEx.ArtigoExterno)
            msg = ""
            Dim lst As New List(Of TaskBarEx.ArtigoExterno)
            Try
                For Each r As DataRow In BdQ("SELECT * FROM ws_artigos WHERE NOT removido ORDER BY artigo").Rows
                    Dim a As New TaskBarEx.ArtigoExterno()
                    a.Referencia = LeS(r, "artigo")
                    a.Descricao = LeS(r, "descricao")
                    a.Familia = LeS(r, "familia")
                    a.CodIva = LeS(r, "cod_iva")
                    a.TaxaIva = CInt(LeD(r, "taxa_iva"))
                    a.IvaTexto = CInt(LeD(r, "taxa_iva"))
                    a.Preco = CDbl(LeD(r, "preco"))
                    lst.Add(a)
                Next
            Catch ex As Exception
                msg = ex.Message
            End Try
            Return lst
        End Function

        Public Function GetProduto(referencia As String, ByRef msg As String) As Global.Faturacao.ExternalServices.Domain.Artigos
            msg = ""
            Dim dt = BdQ("SELECT * FROM ws_artigos WHERE artigo = @a", Par("a", If(referencia, "")))
            If dt.Rows.Count = 0 Then msg = "O artigo " & referencia & " não existe no programa de faturação." : Return Nothing
            Dim r = dt.Rows(0)
            Dim a As New Global.Faturacao.ExternalServices.Domain.Artigos()
            ConsultasDocumentos.Preenche(a, "Referencia", LeS(r, "artigo"))
            ConsultasDocumentos.Preenche(a, "Descricao", LeS(r, "descricao"))
            ConsultasDocumentos.Preenche(a, "Familia", LeS(r, "familia"))
            ConsultasDocumentos.Preenche(a, "CodIva", LeS(r, "cod_iva"))
            ConsultasDocumentos.Preenche(a, "TaxaIva", LeD(r, "taxa_iva"))
            ConsultasDocumentos.Preenche(a, "Preco", LeD(r, "preco"))
            ConsultasDocumentos.Preenche(a, "Unidade", LeS(r, "unidade"))
            ConsultasDocumentos.Preenche(a, "MotivoIsencao", LeS(r, "motivo_isencao"))
            Return a
        End Function

        Public Overloads Function GuardarProduto(art As Global.Faturacao.ExternalServices.Domain.Artigos) As APIResponse(Of Global.Faturacao.ExternalServices.Domain.Artigos)
            Try
                Dim msg As String = ""
                If Not ServicoArtigos.Grava(art, msg) Then Return Resposta(Of Global.Faturacao.ExternalServices.Domain.Artigos)(Nothing, False, msg)
                Return Resposta(art, True, "")
            Catch ex As Exception
                Return Resposta(Of Global.Faturacao.ExternalServices.Domain.Artigos)(Nothing, False, ex.Message)
            End Try
        End Function

        Public Function RemoveProduto(referencia As String, ByRef msg As String) As Boolean
            Try
                Return ServicoArtigos.Remove(referencia, msg)
            Catch ex As Exception
                msg = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>True if the item is on issued documents (its VAT cannot change).</summary>
        Public Function ExistemDocumentosCertificadosArtigo(referencia As String) As APIResponse(Of Boolean)
            Try
                Return Resposta(BdQ("SELECT 1 FROM ws_linhas_documento WHERE artigo = @a LIMIT 1", Par("a", If(referencia, ""))).Rows.Count > 0, True, "")
            Catch ex As Exception
                Return Resposta(False, False, ex.Message)
            End Try
        End Function

        ''' <summary>Financial profiles of the items (the external program's families).</summary>
        Public Function GetPerfilParaProdutos(filtro As Object) As List(Of Global.Faturacao.ExternalServices.Domain.NamedItem)
            Dim lst As New List(Of Global.Faturacao.ExternalServices.Domain.NamedItem)
            For Each r As DataRow In BdQ("SELECT familia, descricao FROM ws_familias ORDER BY descricao").Rows
                Dim n As New Global.Faturacao.ExternalServices.Domain.NamedItem()
                ConsultasDocumentos.Preenche(n, "ID", LeS(r, "familia"))
                ConsultasDocumentos.Preenche(n, "Name", LeS(r, "descricao"))
                lst.Add(n)
            Next
            Return lst
        End Function

    End Class

End Namespace

Namespace ExternalServices.WebServiceFaturacao.Familias

    ''' <summary>Requisition (a document of another module) to invoice.</summary>
    Public Class DocRequisicoes
        Public Property Artigo As String
        Public Property NomeArtigo As String
        Public Property Entidade As String
        Public Property Nome As String
        Public Property NomeDoc As String
        Public Property TotalLinha As Double

        Public ReadOnly Property GetNomeParaLinhaLOG As String
            Get
                Return NomeDoc & " - " & NomeArtigo & " (" & Entidade & ")"
            End Get
        End Property
    End Class

    ''' <summary>A student's booked and eaten meals (SIGE meals service).</summary>
    Public Class RefeicoesConsumidas
        Public Property processo As String
        Public Property Marcadas As Integer
        Public Property consumidas As Integer
        Public Property ComMulta As Boolean
        Public Property IdAgrupamentoRefeicao As String = ""
        Public Property TipoRefeicao As String = ""

        ''' <summary>SIGE id of the meal group (meal type or bracket), the same one the per-level settings keep.</summary>
        Public Function GetIdAgrupamento(agrupamento As Object) As String
            If IdAgrupamentoRefeicao <> "" Then Return IdAgrupamentoRefeicao
            Return TipoRefeicao
        End Function
    End Class

    ''' <summary>Item families of the external program.</summary>
    Public Class WsFamiliasService
        Public Sub New(acesso As Object)
        End Sub

        Public Function GetFamilias(ByRef msg As String) As List(Of Domain.Familias)
            msg = ""
            Try
                Return BdQ("SELECT familia, descricao FROM ws_familias ORDER BY descricao").Rows.Cast(Of DataRow).Select(Function(r) New Domain.Familias With {
                    .Familia = LeS(r, "familia"), .Descricao = LeS(r, "descricao")}).ToList()
            Catch ex As Exception
                msg = ex.Message
                Return New List(Of Domain.Familias)
            End Try
        End Function
    End Class

End Namespace

Namespace ExternalServices.WebServiceFaturacao.Primavera

    ''' <summary>Cell of a SQL console result row.</summary>
    Public Class Celula
        Public Property Coluna As String
    End Class

    ''' <summary>SQL console result row (the first row has the column names).</summary>
    Public Class ColunasLinhas
        Public Property Colunas As New List(Of Celula)
    End Class

    ''' <summary>General ERP services: query console and recycling of the Web API app pool.</summary>
    Public Class GeraisService
        Private ReadOnly _acesso As Object

        Public Sub New(acesso As Object)
            _acesso = acesso
        End Sub

        ''' <summary>Runs a query (SELECT only) on the external program's database.</summary>
        Public Function GetConsultaBD(consulta As String) As APIResponse(Of List(Of ColunasLinhas))
            Try
                Dim q = If(consulta, "").Trim()
                Dim inicio = q.Split({" "c, vbLf(0), vbCr(0), vbTab(0)}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
                If inicio Is Nothing OrElse Not {"SELECT", "WITH"}.Contains(inicio.ToUpper()) Then
                    Return Resposta(Of List(Of ColunasLinhas))(Nothing, False, "Só são permitidas consultas (SELECT).")
                End If
                Dim dt = BdQ(q)
                Dim lst As New List(Of ColunasLinhas)
                Dim cab As New ColunasLinhas
                For Each c As DataColumn In dt.Columns
                    cab.Colunas.Add(New Celula With {.Coluna = c.ColumnName})
                Next
                lst.Add(cab)
                For Each r As DataRow In dt.Rows
                    Dim l As New ColunasLinhas
                    For Each c As DataColumn In dt.Columns
                        l.Colunas.Add(New Celula With {.Coluna = If(r.IsNull(c), "", r(c).ToString())})
                    Next
                    lst.Add(l)
                Next
                Return Resposta(lst, True, "")
            Catch ex As Exception
                Return Resposta(Of List(Of ColunasLinhas))(Nothing, False, ex.Message)
            End Try
        End Function

        ''' <summary>Name of the given Web API's app pool (the last segment of the address).</summary>
        Public Function GetAppPoolNameWebAPI(url As String) As String
            Dim u As Uri = Nothing
            If Not Uri.TryCreate(If(url, ""), UriKind.Absolute, u) Then Return ""
            Dim segs = u.AbsolutePath.Trim("/"c).Split("/"c).Where(Function(x) x <> "").ToList()
            Return If(segs.Count > 0, segs.Last(), u.Host)
        End Function

        ''' <summary>Records the app pool recycling request (stand-in: there is no IIS on this machine).</summary>
        Public Function RecicleAppPoolWebAPI(Optional appPool As String = "", Optional url As String = "") As Boolean
            GravaConfig("UltimaReciclagemAppPool", If(appPool, "") & "|" & If(url, "") & "|" & Now.ToString("s"))
            Return True
        End Function
    End Class

    ''' <summary>Treasury entries in the ERP.</summary>
    Public Class DocumentosServiceV3
        Private ReadOnly _acesso As Object

        Public Sub New(acesso As Object)
            _acesso = acesso
        End Sub

        ''' <summary>Creates the treasury entry (a receipt for the amount, settling the source document).</summary>
        Public Function CriaMovimentoTesouraria(mov As TaskBarEx.DocTesouraria) As APIResponse(Of TaskBarEx.DocTesouraria)
            Try
                Dim orig = MotorFaturacao.Le(MotorFaturacao.Texto(mov.IdDocOrig))
                If orig Is Nothing Then Return Resposta(Of TaskBarEx.DocTesouraria)(Nothing, False, "O documento de origem não existe.")
                Dim d As New Documento With {.IDdoc = orig.IDdoc, .TotalDocumento = CDbl(mov.Valor), .Cliente = orig.Cliente}
                Dim msg As String = ""
                Dim tipo = If(String.IsNullOrEmpty(mov.TipoDoc), "MT", mov.TipoDoc)
                Dim serie = If(String.IsNullOrEmpty(mov.Serie), "A", mov.Serie)
                Dim rec = MotorFaturacao.CriaRecibo(New List(Of Documento) From {d}, mov.ModoPag, serie, tipo, msg, mov.ContaBancaria,
                                                    If(mov.DataDoc = Date.MinValue, Date.Today, mov.DataDoc), "", "Movimento de tesouraria", "", "", "")
                If rec Is Nothing Then Return Resposta(Of TaskBarEx.DocTesouraria)(Nothing, False, msg)
                Dim res As New TaskBarEx.DocTesouraria()
                res.IdDoc = rec.IDdoc
                res.TipoDoc = rec.TipoDocumento
                res.Serie = rec.Serie
                res.NumDoc = rec.Numero
                res.Entidade = rec.Cliente.CodEntidade
                res.Valor = mov.Valor
                res.DataDoc = rec.DataDoc
                res.IdDocOrig = mov.IdDocOrig
                res.TipoDocOrig = mov.TipoDocOrig
                res.SerieOrig = mov.SerieOrig
                res.NumDocOrig = mov.NumDocOrig
                Return Resposta(res, True, "")
            Catch ex As Exception
                Return Resposta(Of TaskBarEx.DocTesouraria)(Nothing, False, ex.Message)
            End Try
        End Function
    End Class

End Namespace

Namespace ExternalServices.WebServiceFaturacao.SAGE

    ''' <summary>Item suppliers in the SAGE ERP (stand-in: the suppliers kept in the external program's settings).</summary>
    Public Class ProdutosService
        Public Sub New(acesso As Object)
        End Sub

        Public ReadOnly Property GetFornecedores As List(Of Global.Faturacao.ExternalServices.Domain.SAGE.Fornecedor)
            Get
                Dim lst As New List(Of Global.Faturacao.ExternalServices.Domain.SAGE.Fornecedor)
                For Each forn In Config("FornecedoresSAGE").Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim partes = forn.Split("="c)
                    Dim f As New Global.Faturacao.ExternalServices.Domain.SAGE.Fornecedor()
                    ConsultasDocumentos.Preenche(f, "SupplierID", partes(0).Trim())
                    ConsultasDocumentos.Preenche(f, "OrganizationName", If(partes.Length > 1, partes(1).Trim(), partes(0).Trim()))
                    lst.Add(f)
                Next
                Return lst
            End Get
        End Property
    End Class

    ''' <summary>Session (token) with the SAGE ERP.</summary>
    Public Module SAGEHelper
        Public Property DadosToken As Object
    End Module

End Namespace

Namespace ExternalServices.WebServiceFaturacao.SIGE

    ''' <summary>Maps of the SIGE meals service (stand-in: the VAT map computed from the documents).</summary>
    Public Class MapasService
        Implements Mapas.IMapas

        Private ReadOnly _acesso As Object

        Public Sub New(acesso As Object)
            _acesso = acesso
        End Sub

        Public Function GetNomeEmpresaFaturacao() As String Implements Mapas.IMapas.GetNomeEmpresaFaturacao
            Return Config("NomeEmpresa")
        End Function

        Public Function GetMapaIva(dataInicio As Date, dataFim As Date) As Byte()
            Dim lst = New Mapas.WsFaturacaoMapasV2(_acesso).GetListaMapaIva(dataInicio, dataFim)
            Dim pdf As New PdfSimples("Mapa de IVA")
            pdf.Texto(GetNomeEmpresaFaturacao(), pdf.Negrito)
            pdf.Texto("Mapa de IVA de " & dataInicio.ToString("dd-MM-yyyy") & " a " & dataFim.ToString("dd-MM-yyyy"), pdf.Titulo)
            pdf.Espaco()
            Dim larg = {1.5, 1.0, 1.5, 1.5}
            Dim dir = {False, True, True, True}
            pdf.LinhaTabela({"Tipo", "Taxa", "Incidência", "IVA"}, larg, pdf.Negrito, dir)
            pdf.Linha()
            For Each m In lst
                pdf.LinhaTabela({MotorFaturacao.Texto(m.TipoDoc), MotorFaturacao.Texto(m.TaxaIva), NumTexto(CDec(m.Incidencia)), NumTexto(CDec(m.ValorIva))}, larg, Nothing, dir)
            Next
            pdf.Linha()
            pdf.LinhaTabela({"Total", "", NumTexto(lst.Sum(Function(x) CDec(x.Incidencia))), NumTexto(lst.Sum(Function(x) CDec(x.ValorIva)))}, larg, pdf.Negrito, dir)
            Return pdf.ToBytes()
        End Function
    End Class

End Namespace
