' Tests of the back end's business services (Faturacao.Services, Faturacao.Logs, Faturacao.Helpers, RelatoriosFaturacao)
' on the local PostgreSQL database: the rules the jobs depend on.
Imports System.Configuration
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Logs
Imports Faturacao.Logs.Models
Imports Faturacao.Services
Imports Xunit

Public Class ServicosNegocioTests

    ''' <summary>
    ''' Uses the configured IdentificacaoCnnStr connection string. When the configuration has none,
    ''' it falls back to a fixed local PostgreSQL connection.
    ''' </summary>
    Private Shared ReadOnly Property Cnn As String
        Get
            Dim cs = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr")
            Return If(cs Is Nothing, "Host=127.0.0.1;Database=faturacao;Username=faturacao;Password=faturacao", cs.ConnectionString)
        End Get
    End Property

    ''' <summary>
    ''' Builds an agenda line with quantity 1 and today as its expected billing date. Desconto and
    ''' Iva are percentages, as the later total check divides the discount by 100.
    ''' </summary>
    Private Shared Function Linha(id As Integer, idResp As Integer, desc As String, valor As Double, Optional desconto As Integer = 0, Optional iva As Integer = 0) As LinhaAgenda
        Dim l As New LinhaAgenda()
        l.ID = id : l.IdResponsavel = idResp : l.Descricao = desc : l.Valor = valor : l.Quantidade = 1
        l.Desconto = desconto : l.Iva = iva : l.DataFaturacaoEsperada = Date.Today
        Return l
    End Function

    ''' <summary>
    ''' Keys match the IdResponsavel of the lines, so each line is billed to guardian 1 or guardian
    ''' 2.
    ''' </summary>
    Private Shared Function Responsaveis() As Dictionary(Of Integer, Responsavel)
        Dim r1 As New Responsavel() : r1.Id = 1 : r1.Nif = "111111111" : r1.NomeResponsavel = "Mãe"
        Dim r2 As New Responsavel() : r2.Id = 2 : r2.Nif = "222222222" : r2.NomeResponsavel = "Pai"
        Return New Dictionary(Of Integer, Responsavel) From {{1, r1}, {2, r2}}
    End Function

    <Fact>
    Public Sub LinhasDoMesmoClienteFicamNumDocumentoQuandoAgrupadas()
        Dim aluno As New DadosCliente() : aluno.Nome = "Aluno" : aluno.Nif = "999999990"
        Dim linhas As New List(Of LinhaAgenda) From {Linha(1, 1, "Propina setembro", 100), Linha(2, 1, "Propina outubro", 100), Linha(3, 2, "Refeições", 50, 10, 6)}
        Dim ja = Linha(4, 2, "Já faturada", 50) : ja.IDdoc = "X1"
        linhas.Add(ja)
        Dim fs As New FaturacaoService()
        ' Grouped by guardian this gives 2 documents. Guardian 1's document totals 100 + 100 =
        ' 200.
        Dim agrupados = fs.GeraListaDocumentosAgendaAgrupado(10, 2026, aluno, "FA", Date.Today, Date.Today, Nothing, Responsaveis(), linhas, False, Cnn, False)
        Assert.Equal(2, agrupados.Count)
        Assert.Equal(200.0, agrupados.First(Function(d) d.Cliente.Nif = "111111111").TotalDocumento)
        Dim individuais = fs.GeraListaDocumentosAgendaIndividual(10, 2026, aluno, "FA", Date.Today, Date.Today, Nothing, Responsaveis(), linhas, False, Cnn, False)
        Assert.Equal(3, individuais.Count)
        ' With the same series, documents of the same client and type merge into one.
        For Each d In individuais : d.Serie = "A" : Next
        ' Guardian 1's two documents share client, type and the series just set, so they merge: 3
        ' documents become 2.
        Assert.Equal(2, fs.AgrupaDocumentosPorClienteTipoSerie(individuais).Count)
    End Sub

    <Fact>
    Public Sub LinhaDoDocumentoTotalizaOValorDaAgendaComDescontoEIva()
        Dim aluno As New DadosCliente() : aluno.Nome = "Aluno" : aluno.Nif = "999999990"
        Dim docs = New FaturacaoService().GeraListaDocumentosAgendaIndividual(10, 2026, aluno, "FA", Date.Today, Date.Today, Nothing, Responsaveis(),
                                                                              New List(Of LinhaAgenda) From {Linha(3, 2, "Refeições", 50, 10, 6)}, False, Cnn, False)
        Dim l = CType(CType(docs(0).LinhasDoc, IList)(0), LinhasDocumento)
        ' the line's value is the agenda's; the unit price (PrSD, VAT included) gives the same with quantity and discount
        Assert.Equal(50D, l.Valor)
        Assert.True(l.IvaIncluido)
        ' With value 50 and a 10 % discount, PrSD must be about 55.56. Then 55.56 × 1 × 0.9 rounds
        ' back to 50.00.
        Dim total = Math.Round(l.PrSD * CDbl(l.Quantidade) * (1 - l.Desconto / 100), 2)
        Assert.Equal(50.0, total)
    End Sub

    <Fact>
    Public Sub FicheiroSEPAValidaOsSeusCampos()
        ' Creditor record 1 is loaded, or created when absent, then overwritten and saved. The
        ' remittance and XML below then have creditor data.
        Dim credor As New Faturacao.API.V2.DadosDoCredor(Cnn)
        Dim dc = credor.Get(1)
        If dc Is Nothing Then dc = New Faturacao.API.BE.DadosCredor()
        dc.NomeCredor = "Escola de Demonstração" : dc.NumSEPA = "PT12ZZZ123456" : dc.IBAN = "PT46003506510000000000133" : dc.BIC = "CGDIPTPL"
        credor.Save(dc)
        Dim api As New Faturacao.API.V2.MandatosCliente(Cnn)
        ' "5" plus eight digits of the current time gives a nine-character NIF that differs on
        ' each run, so each run saves a new mandate.
        Dim nif = "5" & Date.Now.ToString("HHmmssff")
        Dim m As New Mandatos()
        m.NIF = nif : m.IBAN = "PT19003506510000000000134" : m.BIC = "CGDIPTPL" : m.NomeCliente = "Responsável Teste"
        m.AutorizacaoAtiva = True : m.TipoCobranca = "FRST" : m.DataAssinatura = Date.Today.AddDays(-10)
        api.Save(m)

        Dim fs As New FaturacaoService()
        ' The NIF with an active mandate yields no errors. A NIF with no mandate yields at least
        ' one.
        Assert.Empty(fs.ValidaContasBancarias(New List(Of String) From {nif}, Cnn))
        Assert.NotEmpty(fs.ValidaContasBancarias(New List(Of String) From {"000000000"}, Cnn))

        Dim cli As New DadosCliente() : cli.Nif = nif : cli.Nome = "Responsável Teste"
        Dim doc As New Documento() : doc.Cliente = cli : doc.NifResponsavel = nif : doc.IDdoc = "TESTE-" & nif
        doc.TipoDocumento = "FA" : doc.Serie = "A" : doc.Numero = 1 : doc.TotalDocumento = 125.5 : doc.DataVencimento = Date.Today
        ' One document gives one remittance line, and its due date of today passes the
        ' collection-date validation.
        Dim remessa = fs.CriaRemessaComBaseDocumentos(New List(Of Documento) From {doc}, Date.Today.Year, Cnn)
        Assert.Single(remessa.LinhasRem)
        Assert.Empty(fs.ValidaDataCobranca(remessa, Cnn, New List(Of String)))

        Dim xml = fs.GerarSepaXMLCobrancaPrevisao(remessa, Cnn, "500000000")
        Assert.Empty(SEPAValidator.Valida(xml))
        ' CtrlSum has to match the 125.50 sum of the transactions, so the altered value must be
        ' reported.
        Assert.NotEmpty(SEPAValidator.Valida(xml.Replace("<CtrlSum>125.50</CtrlSum>", "<CtrlSum>125.00</CtrlSum>")))
        ' IBAN check digits "00" can never satisfy the ISO 7064 mod-97 check, so the altered
        ' debtor IBAN must be reported.
        Assert.NotEmpty(SEPAValidator.Valida(xml.Replace("PT19003506510000000000134", "PT00003506510000000000134")))

        Dim resultado As String = Nothing
        Dim v As New SEPAValidator()
        ' The event passes the result text as its sender. An empty string after validation means
        ' no errors were reported.
        AddHandler v.MostraResultados, Sub(s, e) resultado = TryCast(s, String)
        v.ValidarSEPA_XML(xml)
        Assert.Equal("", resultado)
    End Sub

    <Fact>
    Public Sub AnulacaoFicaRegistadaNoLog()
        ' A random marker singles out this run's entry among everything logged today.
        Dim marca = "anulado-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim doc As New Documento() : doc.IDdoc = "TESTE-ANUL" : doc.TipoDocumento = "FA" : doc.Serie = "A" : doc.Numero = 3
        Dim logs As New LogsService()
        logs.GravaLogAnularDocumento(doc, "1", "Testes ()=> Anular", marca, "Administrador")
        ' The range ends tomorrow so that entries written today are inside it.
        Dim lidos = logs.ReadAll(Date.Today, Date.Today.AddDays(1), Cnn)
        Assert.Contains(lidos, Function(l) l.DETALHESLOG.Contains(marca) AndAlso l.Log.CreatedBy = "Administrador")
    End Sub

    <Fact>
    Public Sub EnvioDeEmailRegistadoContaComoEnviado()
        Dim id = "TESTE-MAIL-" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim docs As New List(Of EnvioDeEmail.DocsEmail) From {New EnvioDeEmail.DocsEmail With {.IDDoc = id, .NumDoc = "9"}}
        Dim logs As New LogsService()
        logs.GravaLogEnvioDocumentoEmail(docs, "pais@escola.pt", "Enviado", "123456789", "Ana", "", "1", "Testes", "Administrador")
        Dim fs As New FaturacaoService()
        ' The id is new on each run, so the send count for it must be exactly 1.
        Assert.Contains(id, fs.GetIdDocEnviadosComSucessoEmail(logs.ReadAllEnvioDeEmail))
        Assert.Equal(1, fs.GetDicIdDocDetalhesEnvioEmail()(id).NumEnvios)
    End Sub

    <Fact>
    Public Sub PdfDoRelatorioTemAsSuasLinhas()
        Dim dados As New List(Of RelatoriosFaturacao.MapaIVA.Dados)
        Dim d As New RelatoriosFaturacao.MapaIVA.Dados() : d.Titulo = "Mapa de IVA" : d.TipoDoc = "FA" : d.DescTipoDoc = "Fatura" : d.CodIva = "NOR"
        d.TaxaIva = "23,00" : d.Incidencia = 150D : d.ValorIva = 34.5D : d.Total = 184.5D
        dados.Add(d)
        Dim pdf = New RelatoriosFaturacao.MapaIVA(dados).ToPDF()
        ' Code page 1252 maps each byte to one character, so the PDF's text can be searched as a
        ' string. "184,50" expects the comma decimal separator.
        Dim texto = Text.Encoding.GetEncoding(1252).GetString(pdf)
        Assert.StartsWith("%PDF", texto)
        Assert.Contains("FA Fatura", texto)
        Assert.Contains("184,50", texto)
    End Sub

    <Fact>
    Public Sub PeriodosMensaisELotes()
        ' The range is split by calendar month: three periods, the second starting on 1 February
        ' and the last ending on the range's end date.
        Dim p = Faturacao.Helpers.Utils.GetSplittedListDatasPorMes(New Date(2026, 1, 15), New Date(2026, 3, 10))
        Assert.Equal(3, p.Count)
        Assert.Equal(New Date(2026, 2, 1), p(1).DataInicio)
        Assert.Equal(New Date(2026, 3, 10), p(2).DataFim)
        ' 2500 items in chunks of 1000 give chunks of 1000, 1000 and 500, so 3 chunks.
        Assert.Equal(3, Faturacao.Helpers.Utils.GetSplittedList(Enumerable.Range(1, 2500).ToList(), 1000).Count)
        ' Day 31 of February is clamped to the month's last day, the 28th, because 2026 is not a
        ' leap year.
        Assert.Equal(New Date(2026, 2, 28), Faturacao.Helpers.Utils.ValidaData(2026, 2, 31))
    End Sub

End Class
