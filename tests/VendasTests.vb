' Tests of the jobs of the sales menu (FormVendas / MenuVendas), opened by the start as the school's program
' opens them, on the local PostgreSQL database. Modal windows the screens open are handled as they appear.
Imports System.IO
Imports System.Reflection
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Xunit
Imports WF = System.Windows.Forms

Public Class VendasTests
    Implements IDisposable

    ''' <summary>
    ''' The sales menu control found inside the window that the constructor opens.
    ''' </summary>
    Private ReadOnly _menu As Faturacao.Web.MenuVendas
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test opens this window in the constructor
    ''' and closes it in Dispose.
    ''' </summary>
    Private ReadOnly _janela As WF.Form
    ''' <summary>
    ''' Texts of modal windows that no handler took, plus "ERRO" entries from handlers that threw.
    ''' Tests assert on them and put them in failure messages.
    ''' </summary>
    Private ReadOnly _textos As New List(Of String)
    ''' <summary>
    ''' Handlers registered by Ao, by window type. Janelas uses them for modal windows that are not
    ''' of its own type T. They last for the rest of the test.
    ''' </summary>
    Private ReadOnly _acoes As New Dictionary(Of Type, Action(Of WF.Form))

    Public Sub New()
        ' The context is created before any screen is opened.
        Host.Programa.CriaContexto()
        Dim ecra = Host.Programa.AbreEntrada(New String() {"FormVendas"})
        _janela = TryCast(ecra, WF.Form)
        ' Showing the window creates its handle. The timer in Janelas posts checks only once
        ' _janela.IsHandleCreated is true.
        _janela.Show()
        _menu = Procura(Of Faturacao.Web.MenuVendas)(_janela)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _janela.Close()
    End Sub

#Region "Ajudas"

    ''' <summary>Clicks a grid cell as the user does.</summary>
    Private Shared Sub CarregaCelula(grelha As WF.DataGridView, coluna As Integer, linha As Integer)
        ' OnCellContentClick is protected, so it is invoked through reflection. That raises the
        ' grid's CellContentClick handlers for the given column and row.
        GetType(WF.DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    Private Sub Separador(tabs As WF.TabControl, nome As String)
        ' Looks the page up by its Name. First throws when no page has that name, so a hidden tab
        ' fails the test at this point.
        tabs.SelectedTab = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(p) p.Name = nome)
        ' Lets the handlers queued by the tab change run before the caller looks at the page.
        WF.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' While it runs, each modal window that opens is passed to acao (if it is of type T) and closed;
    ''' the text of the others (warnings) goes to _textos and they are closed.
    ''' </summary>
    Private Sub Janelas(Of T As WF.Form)(acao As Action(Of T), corre As Action)
        ' The timer fires every 100 ms while a window stays open, so each form is recorded here
        ' and handled only once.
        Dim tratadas As New HashSet(Of WF.Form)
        ' The test thread's HttpContext is captured so the checks posted to the window's thread
        ' can set it again before handlers touch the screens.
        Dim ctx = System.Web.HttpContext.Current
        Dim olha As WF.MethodInvoker =
            Sub()
                System.Web.HttpContext.Current = ctx
                For Each f In WF.Application.OpenForms.Cast(Of WF.Form)().ToList()
                    ' Skips the main window, hidden and non-modal forms, forms already handled,
                    ' and the progress-bar form, which this loop never handles or closes.
                    If f Is _janela OrElse Not f.Visible OrElse Not f.Modal OrElse tratadas.Contains(f) OrElse TypeOf f Is TaskBarEx.FrmProgressBar Then Continue For
                    tratadas.Add(f)
                    Dim a As Action(Of WF.Form) = Nothing
                    ' The action passed to this call wins over one registered with Ao. A window
                    ' matched by neither has its text recorded in _textos as a warning.
                    If TypeOf f Is T AndAlso acao IsNot Nothing Then
                        a = Sub(x) acao(CType(x, T))
                    ElseIf _acoes.ContainsKey(f.GetType()) Then
                        a = _acoes(f.GetType())
                    End If
                    If a IsNot Nothing Then
                        Try
                            ' While the action runs, a modal it opens blocks inside it. The next
                            ' timer tick handles that nested window, which is how warnings raised
                            ' inside an options window reach _textos.
                            a(f)
                        Catch ex As Exception
                            ' Failed assertions inside an action are caught here and do not stop
                            ' the test. They show up only as "ERRO" texts in later assertions and
                            ' failure messages.
                            _textos.Add("ERRO " & ex.ToString())
                        End Try
                    Else
                        _textos.Add(TextoDe(f))
                    End If
                    ' Closes the window unless the action already closed or disposed it.
                    If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                Next
            End Sub
        ' The timer runs on another thread and asks the screens' thread to check, which it does even inside modal windows.
        Using tm As New System.Threading.Timer(Sub(x) If _janela.IsHandleCreated Then _janela.BeginInvoke(olha), Nothing, 100, 100)
            ' Runs the step that opens the windows. Leaving the Using disposes the timer, which
            ' ends the checks for this call.
            corre()
        End Using
        ' Lets a check already posted before the timer stopped run before the caller asserts.
        WF.Application.DoEvents()
    End Sub

    ''' <summary>Action to take on a window of type T that opens inside another.</summary>
    Private Sub Ao(Of T As WF.Form)(acao As Action(Of T))
        ' A second registration for the same type replaces the first.
        _acoes(GetType(T)) = Sub(f) acao(CType(f, T))
    End Sub

    Private Sub Avisos(corre As Action)
        ' With T as Form and no action, every modal window goes to a registered handler or,
        ' failing that, to _textos.
        Janelas(Of WF.Form)(Nothing, corre)
    End Sub

    Private Shared Function Valor(sql As String, p As Object) As Object
        ' Opens a new connection for each call. The single parameter is always named p.
        Using cn As New Npgsql.NpgsqlConnection(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
            cn.Open()
            Using cmd As New Npgsql.NpgsqlCommand(sql, cn)
                cmd.Parameters.AddWithValue("p", p)
                ' Returns the first column of the first row. For DELETE statements the return
                ' value is not used.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function Descarga(nome As String) As String
        ' Path of an export in the downloads folder that the screens write to.
        Return Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), nome)
    End Function

    ''' <summary>Issues an invoice dated today in the invoicing program for the given NIF.</summary>
    Private Shared Function Fatura(nif As String, nome As String, valor As Decimal, Optional dias As Integer = 0, Optional email As String = "", Optional descricao As String = "Propina") As Documento
        Dim msg As String = ""
        ' The client is saved first, and the returned client is the one put on the invoice.
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = nome, .Email = email}, msg)
        ' The due date is today minus dias, so a positive dias makes the invoice overdue; the fine
        ' tests use 40 and 45.
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .DataVencimento = Date.Today.AddDays(-dias), .Cliente = cli,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = descricao, .Referencia = "PROP", .Valor = valor, .Quantidade = 1, .Iva = 0}}}
        Dim r = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(d, "", "testes")
        ' Fails the test with the service's message when the invoice is refused.
        Assert.True(r.Success, r.Message)
        Return r.Dados
    End Function

#End Region

    <Fact>
    Public Sub MenuAbreComOsSeparadoresDoUtilizador()
        Dim tabs = Procura(Of WF.TabControl)(_menu, "TabControl1")
        ' Checks the tabs the session shows: those named here must be missing or present.
        Dim nomes = tabs.TabPages.Cast(Of WF.TabPage)().Select(Function(p) p.Name).ToList()
        ' Alunos, Utilitários and Auxilios hidden; Multas only with fines configured.
        Assert.DoesNotContain("TabPageAlunos", nomes)
        Assert.DoesNotContain("TabUtilitarios", nomes)
        Assert.Contains("TabPageValidacoes", nomes)
        For Each p In nomes.ToList()
            ' Each tab is selected under Avisos, so any window a tab opens is recorded in _textos.
            Avisos(Sub() Separador(tabs, p))
        Next
        ' No tab opened a warning or failed while loading.
        Assert.Empty(_textos)
    End Sub

    Private Function Consulta(nome As String) As WF.TabPage
        ' The consultations sit in an inner TabControl2 under TabConsulta, so both tabs are
        ' selected in turn.
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabConsulta")
        Dim tabs2 = Procura(Of WF.TabControl)(_menu, "TabControl2")
        Separador(tabs2, nome)
        ' Returns the selected inner page so that callers search for controls within it.
        Return tabs2.SelectedTab
    End Function

    <Fact>
    Public Sub AnaliseDeVendasListaOsDocumentosDoPeriodoEExportaExcel()
        ' The invoice is dated today, so the today-to-today range set below includes it.
        Dim doc = Fatura("245831720", "Ana Sofia Martins", 123.45D)
        Dim analise = Procura(Of Faturacao.Web.AnaliseVendasLiquidacao)(Consulta("TabEstatistica"))
        Procura(Of WF.DateTimePicker)(analise, "DpDataInicio").Value = Date.Today
        Procura(Of WF.DateTimePicker)(analise, "DpDataFim").Value = Date.Today
        Avisos(Sub() Clica(Procura(Of WF.Button)(analise, "BtAtualizarPesquisa")))
        Assert.Empty(_textos)
        Dim grelha = Procura(Of WF.DataGridView)(analise, "DGDocumentos")
        ' The row is matched by the document number in the document cell and by a formatted value
        ' containing "123".
        Assert.Contains(grelha.Rows.Cast(Of WF.DataGridViewRow)(), Function(r) CStr(r.Cells("dgtDocumento").Value).Contains(doc.Numero.ToString()) AndAlso CStr(r.Cells("dgtValor").FormattedValue).Contains("123"))

        ' Deleting first makes File.Exists below prove that this run wrote the file.
        File.Delete(Descarga("VendasLiquidacao.xls"))
        ' The Excel button opens the options window, and its BtImprimir writes the spreadsheet.
        Janelas(Of Faturacao.Web.JOpcoesEstatisticasVendasLiquid)(
            Sub(j) Clica(Procura(Of WF.Button)(j, "BtImprimir")),
            Sub() Clica(Procura(Of WF.Button)(analise, "BtExcel")))
        Assert.True(File.Exists(Descarga("VendasLiquidacao.xls")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub AnaliseDeVendasMostraOsLiquidadosEGeraAEstatisticaDeReceitas()
        Dim doc = Fatura("232115478", "Carla Martins", 36.5D)
        Dim msg As String = ""
        ' A receipt for the full 36.5 settles the invoice, which then appears among the settled
        ' documents with today as its settlement date.
        Assert.NotNull(New WsFaturacaoDocumentosV3(Nothing).CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = doc.IDdoc, .TotalDocumento = 36.5}}, "NUM", "A", "RE", msg, "", Date.Today, "testes", "", "", "", ""))
        ' A credit note that settles another invoice is no revenue: that invoice gets no row.
        Dim nc As New Documento With {.TipoDocumento = "NC", .Serie = "A", .DataDoc = Date.Today, .Cliente = doc.Cliente,
                                      .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Visita", .Valor = 5D, .Quantidade = 1, .IDDoc = Fatura("232115478", "Carla Martins", 5D, descricao:="Visita").IDdoc}}}
        Assert.True(New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(nc, "", "testes").Success)
        ' A payment note settled by an invoice-receipt, as the Multibanco payments screen issues it, is revenue of its product.
        Dim produtoNp = "NP" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim np = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(New Documento With {.TipoDocumento = "NP", .NotaPagamento = True, .Serie = "A", .DataDoc = Date.Today, .Cliente = doc.Cliente,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = produtoNp, .Referencia = produtoNp, .Valor = 26D, .Quantidade = 1, .Iva = 0}}}, "", "testes")
        Dim fr = New WsFaturacaoDocumentosV3(Nothing).CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = np.Dados.IDdoc, .TotalDocumento = 26}}, "MB", "A", "FR", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.NotNull(fr)
        ' An invoice-receipt that pays an invoice is a payment, not a sale of the analysis.
        Dim pagamento = New WsFaturacaoDocumentosV3(Nothing).CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = Fatura("232115478", "Carla Martins", 9D).IDdoc, .TotalDocumento = 9}}, "MB", "A", "FR", msg, "", Date.Today, "testes", "", "", "", "")
        Dim analise = Procura(Of Faturacao.Web.AnaliseVendasLiquidacao)(Consulta("TabEstatistica"))
        Procura(Of WF.DateTimePicker)(analise, "DpDataInicio").Value = Date.Today
        Procura(Of WF.DateTimePicker)(analise, "DpDataFim").Value = Date.Today
        Avisos(Sub() Clica(Procura(Of WF.Button)(analise, "BtAtualizarPesquisa")))
        ' Novo deletes any earlier export, so the checks below read only this run's files.
        Dim pdf = Novo("EstatReceitas.pdf")
        Dim xls = Novo("EstatReceitas.xls")
        Dim documentos As New List(Of String)
        ' The queue supplies one map per opening of the options window: first the PDF, then the
        ' Excel one.
        Dim mapas As New Queue(Of String)({"Estatística de receitas (PDF)", "Estatística de receitas (EXCEL)"})
        ' The options window opens from inside the grid window, not from the step passed to
        ' Janelas, so it is registered through Ao.
        Ao(Of Faturacao.Web.JOpcoesEstatisticasVendasLiquid)(
            Sub(o)
                Dim mapa = Procura(Of WF.ComboBox)(o, "cmbMapa")
                mapa.SelectedIndex = mapa.FindStringExact(mapas.Dequeue())
                Clica(Procura(Of WF.Button)(o, "BtImprimir"))
            End Sub)
        Janelas(Of Faturacao.Web.JGrelhaAnaliseVendasLiquidacao)(
            Sub(j)
                ' Each row is kept as "document settlement-date" for the checks below.
                documentos.AddRange(Procura(Of WF.DataGridView)(j, "DGDocumentos").Rows.Cast(Of WF.DataGridViewRow)().Select(Function(r) CStr(r.Cells("dgtDocumento").Value) & " " & CStr(r.Cells("dgtDataLiqui").Value)))
                Clica(Procura(Of WF.Button)(j, "BtExcel"))
                ' Two clicks open the options window twice, using up the two queued maps in order.
                Clica(Procura(Of WF.Button)(j, "BtExcel"))
            End Sub,
            Sub() Clica(Procura(Of WF.Button)(analise, "btVerLiquidado")))
        Assert.Contains(documentos, Function(d) d.EndsWith("FA A/" & doc.Numero & " " & Date.Today.ToString("dd-MM-yyyy")))
        ' The invoice-receipt that paid the payment note was paid on its date.
        Assert.Contains(documentos, Function(d) d.EndsWith("FR A/" & fr.Numero & " " & Date.Today.ToString("dd-MM-yyyy")))
        ' The invoice-receipt that paid a plain invoice must have no row at all.
        Assert.DoesNotContain(documentos, Function(d) d.StartsWith("FR A/" & pagamento.Numero & " "))
        Assert.True(File.Exists(pdf), String.Join(" | ", _textos))
        ' The Excel sheet has each level's amounts, the recurrent one too (in a grand-totals row). No demo student is in
        ' pre-school: Carla (3.º ano) is in the 1st cycle.
        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim linhas = XDocument.Load(xls).Descendants(ss + "Row").Select(Function(r) r.Elements(ss + "Cell").Select(Function(c) c.Value).ToList()).ToList()
        ' Single requires exactly one grand-totals row. Its second cell holds the label.
        Dim totais = linhas.Single(Function(l) l(1) = "TOTAIS GERAIS")
        Assert.DoesNotContain(linhas, Function(l) l(1) = "Visita")
        For Each nivel In {"Recorrente", "Infantis"}
            ' The Recorrente and Infantis columns must total 0 in the grand-totals row.
            Assert.Equal(0D, Decimal.Parse(totais(linhas(0).IndexOf(nivel))))
        Next
        ' Other documents dated today may add to the total, so only the lower bound of 36.5 is
        ' asserted.
        Assert.True(Decimal.Parse(totais(linhas(0).IndexOf("Total Geral"))) >= 36.5D)
        ' The product name is unique to this run, so its row holds exactly the 26 paid through the
        ' invoice-receipt.
        Assert.Equal(26D, Decimal.Parse(linhas.Single(Function(l) l(1) = produtoNp)(linhas(0).IndexOf("Total Geral"))))
    End Sub

    ''' <summary>Clicks the print icon of the map with the given description and handles the options window T.</summary>
    Private Sub Mapa(Of T As WF.Form)(descricao As String, acao As Action(Of T))
        Dim lista = Procura(Of Faturacao.Web.ListaMapasCtrl)(Consulta("TabMapas"))
        Dim grelha = Procura(Of WF.DataGridView)(lista, "DGMapas")
        ' The map is found by an exact match on its description in the first cell. First throws
        ' when the list lacks it.
        Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = descricao)
        ' Clicking the print icon opens the map's options window, which is handed to acao as T.
        Janelas(Of T)(acao, Sub() CarregaCelula(grelha, grelha.Columns("dgImgImprimir").Index, linha.Index))
    End Sub

    Private Shared Function Novo(nome As String) As String
        ' Returns the path after deleting it, so a later File.Exists passes only for a file
        ' written during the test.
        Dim f = Descarga(nome)
        File.Delete(f)
        Return f
    End Function

    <Fact>
    Public Sub EstatisticaDeVendasPedeTiposEGeraPdf()
        Fatura("213456788", "Bruno Miguel Costa", 50D)
        ' Only files written after this moment count, which keeps earlier runs' exports out of the
        ' search below.
        Dim antes = Date.Now.AddSeconds(-1)
        Mapa(Of Faturacao.Web.JOpcoesEstatisticas)("Estatísticas de vendas",
            Sub(j)
                Dim tipos = Procura(Of WF.CheckedListBox)(j, "chkLstTiposDoc")
                ' With no document type ticked, printing must raise the warning checked next. The
                ' warning reaches _textos through the same timer.
                For i = 0 To tipos.Items.Count - 1 : tipos.SetItemChecked(i, False) : Next
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
                Assert.Contains(_textos, Function(x) x.Contains("Indique os tipos de documento a considerar para o mapa"))
                ' With every type ticked, the second print writes the PDF.
                For i = 0 To tipos.Items.Count - 1 : tipos.SetItemChecked(i, True) : Next
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
            End Sub)
        ' The name carries the period's dates (EstatVendas_<start>_<end>.pdf).
        Dim pdf = Directory.GetFiles(MilaLia.Core.Web.Descargas.Pasta(), "EstatVendas_*.pdf").Where(Function(f) File.GetLastWriteTime(f) >= antes)
        Assert.True(pdf.Any(), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub PendentesFiltraEImprimeOsClientesEscolhidos()
        Fatura("232115478", "Carla Martins", 77D)
        Dim pdf = Novo("ListaPendentes.pdf")
        Dim xls = Novo("Pendentes.xls")
        Mapa(Of Faturacao.Web.JMapaPendentes)("Documentos pendentes",
            Sub(j)
                ' Filtering loads the pending documents. The invoice just issued has to be among
                ' them.
                Clica(Procura(Of WF.Button)(j, "btFiltrar"))
                Dim lv = Procura(Of WF.ListView)(j, "LVPendentes")
                Assert.Contains(lv.Items.Cast(Of WF.ListViewItem)(), Function(it) CType(it.Tag, DocumentosPendentes).Nif = "232115478")
                ' With nothing ticked, printing must warn that no record is selected.
                For Each it As WF.ListViewItem In lv.Items : it.Checked = False : Next
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
                Assert.Contains(_textos, Function(x) x.Contains("Selecione um ou mais registos para continuar."))
                ' Ticks only the client's row, then prints the PDF and exports the Excel file for
                ' it.
                lv.Items.Cast(Of WF.ListViewItem)().First(Function(it) CType(it.Tag, DocumentosPendentes).Nif = "232115478").Checked = True
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
                Clica(Procura(Of WF.Button)(j, "BtExcel"))
            End Sub)
        Assert.True(File.Exists(pdf) AndAlso File.Exists(xls), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub PendentesEnviadosPorEmailAosClientesEscolhidos()
        Fatura("232115478", "Carla Martins", 21D, 0, "carla.martins@example.org")
        Dim recebidas As New List(Of String)
        ' The test reads the messages it gets from recebidas.
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        ' The e-mail options window opens from inside the pending-documents window, so it is
        ' registered through Ao.
        Ao(Of Faturacao.Web.JOpcoesEnvioEmail)(Sub(o) Clica(Procura(Of WF.Button)(o, "BtOk")))
        Try
            Mapa(Of Faturacao.Web.JMapaPendentes)("Documentos pendentes",
                Sub(j)
                    Clica(Procura(Of WF.Button)(j, "btFiltrar"))
                    ' Only the rows of the client with an e-mail address stay ticked.
                    For Each it As WF.ListViewItem In Procura(Of WF.ListView)(j, "LVPendentes").Items : it.Checked = CType(it.Tag, DocumentosPendentes).Nif = "232115478" : Next
                    Clica(Procura(Of WF.Button)(j, "btnEnviarPorEmail"))
                End Sub)
        Finally
            ' Stopped in Finally, so a failed step does not leave it running.
            recetor.Stop()
        End Try
        ' A received message must carry the recipient and the attachment name Pendentes.pdf.
        Assert.True(recebidas.Any(Function(m) m.Contains("carla.martins@example.org") AndAlso m.Contains("Pendentes.pdf")), String.Join(" | ", _textos))
        ' The window that reports the end of the sending is recorded as a text.
        Assert.Contains(_textos, Function(x) x.Contains("Concluido"))
    End Sub

    <Fact>
    Public Sub MapaDeIvaDoPeriodo()
        Fatura("245831720", "Ana Sofia Martins", 10D)
        Dim pdf = Novo("MapaIVA.pdf")
        ' The VAT map's options window only needs BtImprimir, which uses its default dates.
        Mapa(Of Faturacao.Web.JOpcoesData)("Mapa de IVA", Sub(j) Clica(Procura(Of WF.Button)(j, "BtImprimir")))
        Assert.True(File.Exists(pdf), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub DocumentosDeVendaEmitidosEAnaliseDeLiquidacoes()
        ' The invoice is paid by a receipt, and that receipt is then reversed with an ES document.
        Dim fa = Fatura("245831720", "Ana Sofia Martins", 10D)
        ' A reversed receipt and a payment note paid by an invoice-receipt: the reversal is no sale, the note's sale is the invoice-receipt.
        Dim ws As New WsFaturacaoDocumentosV3(Nothing)
        Dim msg As String = ""
        Dim rec = ws.CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = fa.IDdoc, .TotalDocumento = 10}}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Dim es = ws.EstornarRecibo(New Documento With {.IDdoc = rec.IDdoc, .TipoDocumento = "ES", .Serie = "A"}).Dados
        ' A payment note is issued and then paid by an invoice-receipt.
        Dim np = ws.CriaDocumento(New Documento With {.TipoDocumento = "NP", .NotaPagamento = True, .Serie = "A", .DataDoc = Date.Today, .Cliente = fa.Cliente,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Passeio", .Valor = 14.2D, .Quantidade = 1, .Iva = 0}}}, "", "testes").Dados
        Dim fr = ws.CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = np.IDdoc, .TotalDocumento = 14.2D}}, "MB", "A", "FR", msg, "", Date.Today, "testes", "", "", "", "")
        ' The exports' names carry the current year.
        Dim pdf = Novo("DocsVendaEmitidos_" & Date.Today.Year & "_.pdf")
        Mapa(Of Faturacao.Web.JOpcoesDocsEmitidos)("Documentos de venda emitidos", Sub(j) Clica(Procura(Of WF.Button)(j, "BtImprimir")))
        Assert.True(File.Exists(pdf), String.Join(" | ", _textos))
        Dim cc = Novo("DocsEmContaCorrente_" & Date.Today.Year & "_.pdf")
        Mapa(Of Faturacao.Web.JOpcoesDocsEmitidos)("Documentos em conta corrente", Sub(j) Clica(Procura(Of WF.Button)(j, "BtImprimir")))
        Assert.True(File.Exists(cc), String.Join(" | ", _textos))
        Dim liq = Novo("AnaliseLiquidacoesVendas_" & Date.Today.Year & "_.pdf")
        Mapa(Of Faturacao.Web.JOpcoesDocsEmitidosAno)("Análise de liquidações das vendas", Sub(j) Clica(Procura(Of WF.Button)(j, "BtImprimir")))
        Assert.True(File.Exists(liq), String.Join(" | ", _textos))
        Dim texto = TextoDoPdf(liq)
        ' Documents appear in the PDF text as "(TYPE SERIES/NUMBER)" strings. The reversal and the
        ' payment note must not be listed.
        Assert.DoesNotContain("(ES A/" & es.Numero & ")", texto)
        Assert.DoesNotContain("(NP A/" & np.Numero & ")", texto)
        ' The invoice-receipt's row: its sixth cell after the number (Data liq) is its date.
        Assert.Matches("\(FR A/" & fr.Numero & "\) Tj(\s[^(]*\([^)]*\) Tj){5}\s[^(]*\(" & Date.Today.ToString("dd-MM-yyyy") & "\) Tj", texto)
    End Sub

    <Fact>
    Public Sub DocumentosEmitidosCriaONovoClienteNaProcura()
        Dim nif = "286050366"
        ' Removes this NIF and client code from earlier runs, so the creation path runs again.
        Valor("DELETE FROM ws_clientes WHERE nif = @p", nif)
        Valor("DELETE FROM clientecontacto WHERE codentidade = @p", "CLI-DAVID")
        Ao(Of Faturacao.Web.JDadosCliente)(
            Sub(d)
                Procura(Of WF.TextBox)(d, "txtCodCli").Text = "CLI-DAVID"
                Procura(Of WF.TextBox)(d, "txtNome").Text = "David Ferreira"
                Procura(Of WF.TextBox)(d, "txtEmail").Text = "david.ferreira@example.org"
                Dim pais = Procura(Of WF.ComboBox)(d, "cmbCodigoPais")
                pais.SelectedIndex = pais.FindString("PT - ")
                ' This NIF differs from the valid one only in its last digit, so saving must warn
                ' that the NIF is invalid.
                Procura(Of WF.TextBox)(d, "txtNIF").Text = "286050360"
                Clica(Procura(Of WF.Button)(d, "btGravar"))
                Assert.Contains(_textos, Function(x) x.Contains("NIF inválido"))
                Procura(Of WF.TextBox)(d, "txtNIF").Text = nif
                ' "1000" does not match the 0000-000 format, so saving must warn again before the
                ' valid postal code is entered.
                Procura(Of WF.Control)(d, "mTxtCodPostal").Text = "1000"
                Clica(Procura(Of WF.Button)(d, "btGravar"))
                Assert.Contains(_textos, Function(x) x.Contains("O Codigo Postal é inválido. Tem que respeitar o formato 0000-000"))
                Procura(Of WF.Control)(d, "mTxtCodPostal").Text = "1000-123"
                Clica(Procura(Of WF.Button)(d, "btGravar"))
            End Sub)
        Ao(Of Faturacao.Web.JListaClientes)(
            Sub(l)
                ' Adding a client opens the client form, which the handler registered above fills
                ' in and saves.
                Clica(Procura(Of WF.Button)(l, "btAdicionarCliente"))
                Dim g = Procura(Of WF.DataGridView)(l, "DGClientes")
                ' The new client's row is selected by its NIF before the choice is applied.
                g.CurrentCell = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of String)(r.Tag, "Nif") = nif).Cells.Cast(Of WF.DataGridViewCell)().First(Function(c) c.Visible)
                Clica(Procura(Of WF.Button)(l, "BtAplicar"))
            End Sub)
        Dim escolhido As String = ""
        Mapa(Of Faturacao.Web.JOpcoesDocsEmitidos)("Documentos de venda emitidos",
            Sub(j)
                Clica(Procura(Of WF.Button)(j, "btProcurar"))
                ' Procurar opens the client list. The chosen client's name ends up in txtCliente.
                escolhido = Procura(Of WF.TextBox)(j, "txtCliente").Text
            End Sub)
        Dim msg As String = ""
        ' The client is saved in the billing service, and its e-mail goes into the contact table
        ' under its code.
        Assert.Equal("David Ferreira", New WsFaturacaoClientes(Nothing).GetClienteNif(nif, msg).Nome)
        Assert.Equal("david.ferreira@example.org", CStr(Valor("SELECT email FROM clientecontacto WHERE codentidade = @p", "CLI-DAVID")))
        Assert.Contains("David Ferreira", escolhido)
    End Sub

    <Fact>
    Public Sub RecebimentosPorMeioDePagamento()
        Dim fa = Fatura("213456788", "Bruno Miguel Costa", 30D)
        Dim msg As String = ""
        ' The receipt uses the "NUM" payment method, so the report has an amount to group by
        ' method.
        Assert.NotNull(New WsFaturacaoDocumentosV3(Nothing).CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = fa.IDdoc, .TotalDocumento = 30}}, "NUM", "A", "RE", msg, "", Date.Today, "testes", "", "", "", ""))
        Dim pdf = Novo("Recebimentos.pdf")
        Mapa(Of Faturacao.Web.JOpcoesDataPeriodo)("Recebimentos por meio de pagamento", Sub(j) Clica(Procura(Of WF.Button)(j, "BtImprimir")))
        Assert.True(File.Exists(pdf), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub DeclaracaoDeRendimentosPedeClientes()
        ' The statement is of the amounts paid: invoice and receipt.
        Dim fa = Fatura("232115478", "Carla Martins", 40D)
        Dim msg As String = ""
        Assert.NotNull(New WsFaturacaoDocumentosV3(Nothing).CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = fa.IDdoc, .TotalDocumento = 40}}, "NUM", "A", "RE", msg, "", Date.Today, "testes", "", "", "", ""))
        Dim pdf = Novo("DeclaracaoRendimentos.pdf")
        Mapa(Of Faturacao.Web.JOpcoesDeclaracaoRend)("Declaração anual de rendimentos",
            Sub(j)
                ' Applying with no client ticked must warn. After every row is ticked, applying
                ' writes the PDF.
                Clica(Procura(Of WF.Button)(j, "BtAplicar"))
                Assert.Contains(_textos, Function(x) x.Contains("Não indicou o(s) Cliente(s)"))
                Dim g = Procura(Of WF.DataGridView)(j, "DGClientes")
                For Each r As WF.DataGridViewRow In g.Rows : r.Cells("dgChkSel").Value = True : Next
                Clica(Procura(Of WF.Button)(j, "BtAplicar"))
            End Sub)
        Assert.True(File.Exists(pdf), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ExportacoesDeAlunosParaExcel()
        Dim planos = Novo("AlunosAssocPlano.xlsx")
        Dim produtos = Novo("ProdutosPorAluno.xlsx")
        ' With T as Form and no action, these exports expect no options window. Any window that
        ' does open is recorded in _textos.
        Mapa(Of WF.Form)("Alunos associados aos planos (Excel)", Nothing)
        Mapa(Of WF.Form)("Produtos por aluno (Excel)", Nothing)
        Assert.True(File.Exists(planos) AndAlso File.Exists(produtos), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub RelacaoDeDocumentosExportaImprimeEAnula()
        Dim doc = Fatura("213456788", "Bruno Miguel Costa", 61D)
        Dim xls = Novo("Documentos.xls")
        Dim pdf = Novo("Documentos.pdf")
        ' The e-mail confirmation and yes/no windows that the print and cancel steps may raise are
        ' answered through these handlers.
        Ao(Of Faturacao.Web.JConfirmaEnvioEmail)(Sub(c) Clica(Procura(Of WF.Button)(c, "BtEnviarEmail")))
        Ao(Of Faturacao.Web.MyYesOrNoMessageBox)(Sub(m) Clica(Procura(Of WF.Button)(m, "btnSim")))
        Mapa(Of Faturacao.Web.JRelacaoDocumentos)("Relação de documentos emitidos",
            Sub(j)
                ' With no document ticked, printing everything must report that there is nothing
                ' to print.
                Clica(Procura(Of WF.Button)(j, "BtImprimirTodas"))
                Assert.Contains(_textos, Function(x) x.Contains("Não há documentos para imprimir"))
                Clica(Procura(Of WF.Button)(j, "BtRefrescar"))
                Dim g = Procura(Of WF.DataGridView)(j, "DGDocumentos")
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of Object)(r.Tag, "Documento").IdDoc = doc.IDdoc)
                Clica(Procura(Of WF.Button)(j, "BtExportarDados"))
                ' The unpaid invoice has its line once in the Excel file.
                Dim nomeDoc = ">" & CStr(Campo(Of Object)(linha.Tag, "Documento").Documento) & "<"
                ' Splitting on "<Row>" yields one piece per spreadsheet row. Exactly one row holds
                ' the document's name with the Propina line.
                Assert.Equal(1, File.ReadAllText(xls).Split({"<Row>"}, StringSplitOptions.None).Count(Function(r) r.Contains(nomeDoc) AndAlso r.Contains(">Propina<")))
                linha.Cells("dgChkSelDoc").Value = True
                Clica(Procura(Of WF.Button)(j, "BtImprimirTodas"))
                ' Cancel the document chosen in the grid.
                linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of Object)(r.Tag, "Documento").IdDoc = doc.IDdoc)
                g.CurrentCell = linha.Cells.Cast(Of WF.DataGridViewCell)().First(Function(c) c.Visible)
                ' Cancelling asks for confirmation, and the handler answers yes. Afterwards the
                ' document is marked anulado in the database.
                Clica(Procura(Of WF.Button)(j, "btnAnularDocumento"))
            End Sub)
        Assert.True(File.Exists(xls) AndAlso File.Exists(pdf), String.Join(" | ", _textos))
        Assert.True(CBool(Valor("SELECT anulado FROM ws_documentos WHERE id_doc = @p", doc.IDdoc)), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub RelacaoDeDocumentosImprimeODocumentoEORecibo()
        Dim fa = Fatura("245831720", "Ana Sofia Martins", 26D)
        Dim msg As String = ""
        Dim rec = New WsFaturacaoDocumentosV3(Nothing).CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = fa.IDdoc, .TotalDocumento = 26}}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.True(rec IsNot Nothing, msg)
        Dim pdf = Novo("Documento.pdf")
        ' The receipt's file name is the client's NIF, then type, series and number, e.g. "-RECA"
        ' followed by the number.
        Dim recibo = Novo("245831720-RECA" & rec.Numero & ".pdf")
        Dim recebidas As New List(Of String)
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        ' The invoice (the first) also goes by e-mail; the receipt is only printed.
        Dim vez = 0
        Ao(Of Faturacao.Web.JOcoesImpressao)(
            Sub(o)
                vez += 1
                If vez = 1 Then
                    Procura(Of WF.CheckBox)(o, "ChkEnviarEmail").Checked = True
                    ' With sending ticked and no recipient, printing must warn about recipients
                    ' without an e-mail address.
                    Procura(Of WF.TextBox)(o, "TxtPara").Text = ""
                    Clica(Procura(Of WF.Button)(o, "BtImprimir"))
                    Assert.Contains(_textos, Function(x) x.Contains("Existem destinatários sem email preenchido"))
                    Procura(Of WF.TextBox)(o, "TxtPara").Text = "ana.martins@example.org"
                Else
                    ' Choosing copy 2 gives the receipt the "(Duplicado)" text checked at the end.
                    Procura(Of WF.ComboBox)(o, "CmbVias").SelectedValue = 2
                End If
                Clica(Procura(Of WF.Button)(o, "BtImprimir"))
            End Sub)
        Try
            Mapa(Of Faturacao.Web.JRelacaoDocumentos)("Relação de documentos emitidos",
                Sub(j)
                    Clica(Procura(Of WF.Button)(j, "BtRefrescar"))
                    Dim g = Procura(Of WF.DataGridView)(j, "DGDocumentos")
                    For Each id In {fa.IDdoc, rec.IDdoc}
                        Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of Object)(r.Tag, "Documento").IdDoc = id)
                        ' The print icon reacts to a cell click here, not to a content click, so
                        ' OnCellClick is invoked through reflection.
                        GetType(WF.DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, New Object() {New WF.DataGridViewCellEventArgs(g.Columns("dgImgImprimir").Index, linha.Index)})
                    Next
                End Sub)
        Finally
            recetor.Stop()
        End Try
        Assert.True(File.Exists(pdf) AndAlso File.Exists(recibo), String.Join(" | ", _textos))
        Assert.True(recebidas.Any(Function(m) m.Contains("ana.martins@example.org")), String.Join(" | ", _textos))
        ' The chosen copy: the invoice as original (the initial choice), the receipt as duplicate.
        Assert.Contains("(Original)", TextoDoPdf(pdf))
        Assert.Contains("(Duplicado)", TextoDoPdf(recibo))
    End Sub

    <Fact>
    Public Sub RelacaoDeDocumentosEstornaOReciboQueNaoEOUltimoDaSerie()
        ' Two receipts in the series: the first can no longer be annulled, and the school's administrator reverses it
        ' with the reversal document type (Anular) the school has configured.
        Dim ws As New WsFaturacaoDocumentosV3(Nothing)
        Dim msg As String = ""
        Dim fa = Fatura("245831720", "Ana Sofia Martins", 52D)
        Dim rec = ws.CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = fa.IDdoc, .TotalDocumento = 52}}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.True(rec IsNot Nothing, msg)
        Dim fb = Fatura("245831720", "Ana Sofia Martins", 8D)
        ' A second receipt in the same series leaves the first receipt as not the last in the
        ' series.
        Assert.NotNull(ws.CriaRecibo(New List(Of Documento) From {New Documento With {.IDdoc = fb.IDdoc, .TotalDocumento = 8}}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", ""))
        ' Counts the openings of the reversal window. The test requires exactly one.
        Dim vezes = 0
        Dim resultados As New List(Of String)
        Ao(Of Faturacao.Web.MyYesOrNoMessageBox)(Sub(m) Clica(Procura(Of WF.Button)(m, "btnSim")))
        Ao(Of Faturacao.Web.JEstornoRecibos)(
            Sub(e)
                vezes += 1
                Dim linha = Procura(Of WF.DataGridView)(e, "DGDocumentos").Rows(0)
                ' With the only row unticked, saving must ask which documents to reverse. With it
                ' ticked again, saving performs the reversal.
                linha.Cells("dgChkDoc").Value = False
                Clica(Procura(Of WF.Button)(e, "BtGravar"))
                Assert.Contains(_textos, Function(x) x.Contains("Indique o(s) documento(s) que pretende estornar"))
                linha.Cells("dgChkDoc").Value = True
                Clica(Procura(Of WF.Button)(e, "BtGravar"))
            End Sub)
        ' Keeps the result messages of the reversal. At least one is required.
        Ao(Of Faturacao.Web.JResultadosFaturacao)(Sub(r) resultados.AddRange(Procura(Of WF.DataGridView)(r, "DGResultados").Rows.Cast(Of WF.DataGridViewRow)().Select(Function(x) CStr(x.Cells("dgtMensagem").Value))))
        Mapa(Of Faturacao.Web.JRelacaoDocumentos)("Relação de documentos emitidos",
            Sub(j)
                Clica(Procura(Of WF.Button)(j, "BtRefrescar"))
                Dim g = Procura(Of WF.DataGridView)(j, "DGDocumentos")
                ' With no current cell, cancelling must ask which document to cancel.
                g.CurrentCell = Nothing
                Clica(Procura(Of WF.Button)(j, "btnAnularDocumento"))
                Assert.Contains(_textos, Function(x) x.Contains("Indique o Documento que pretende Anular"))
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of Object)(r.Tag, "Documento").IdDoc = rec.IDdoc)
                g.CurrentCell = linha.Cells.Cast(Of WF.DataGridViewCell)().First(Function(c) c.Visible)
                Clica(Procura(Of WF.Button)(j, "btnAnularDocumento"))
            End Sub)
        Assert.True(vezes = 1, String.Join(" | ", _textos))
        ' Joins the receipt to its reversal through id_doc_estorno and formats it as "TYPE
        ' SERIES/NUMBER".
        Dim es = CStr(Valor("SELECT e.tipo_doc || ' ' || e.serie || '/' || e.numero FROM ws_documentos r JOIN ws_documentos e ON e.id_doc = r.id_doc_estorno WHERE r.id_doc = @p", rec.IDdoc))
        Assert.StartsWith("ES ", es)
        ' After the reversal the invoice's full 52 is pending again.
        Assert.Equal(52D, CDec(Valor("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p", fa.IDdoc)))
        ' The reversal is no sale: it is neither in the VAT map nor among the SAF-T's sales.
        Assert.DoesNotContain(New Faturacao.ExternalServices.WebServiceFaturacao.Mapas.WsFaturacaoMapasV2(Nothing).GetListaMapaIva(Date.Today, Date.Today), Function(m) m.TipoDoc = "ES")
        Dim saft = Text.Encoding.UTF8.GetString(ws.CriarSAFT(Date.Today, Date.Today, 0, msg, "", True))
        Assert.DoesNotContain("<InvoiceNo>" & es & "</InvoiceNo>", saft)
        ' The reversed receipt is declared as cancelled.
        Assert.StartsWith("<PaymentStatus>A<", saft.Substring(saft.IndexOf("<PaymentStatus>", saft.IndexOf("<PaymentRefNo>REC A/" & rec.Numero & "<"))))
        Assert.NotEmpty(resultados)
    End Sub

    ''' <summary>Opens the Inovar user's configuration menu on the Ferramentas tab and runs the action on the tools.</summary>
    Private Sub FerramentasVendas(corre As Action(Of Faturacao.Web.Ferramentas))
        ' The configuration entry opens in a window of its own. It is closed in Finally so that it
        ' does not stay open for later steps.
        Dim janela = CType(Host.Programa.AbreEntrada(New String() {"FormConf", "inovar"}), WF.Form)
        janela.Show()
        Try
            Separador(Procura(Of WF.TabControl)(janela, "tabPages"), "TabFerramentas")
            corre(Procura(Of Faturacao.Web.Ferramentas)(janela))
        Finally
            janela.Close()
        End Try
    End Sub

    ''' <summary>Clicks the given Ferramentas button, handling the window T.</summary>
    Private Sub FerramentaVendas(Of T As WF.Form)(botao As String, acao As Action(Of T))
        ' Opens the tools, then clicks the button under Janelas, so the window it opens is handed
        ' to acao as T.
        FerramentasVendas(Sub(f) Janelas(Of T)(acao, Sub() Clica(Procura(Of WF.Button)(f, botao))))
    End Sub

    <Fact>
    Public Sub FerramentaListaDocumentosForaDasAgendasEPedeAPassword()
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim agenda = ag.GetAgenda(1, ano)
        ' The student's agenda for the session's school year is created when missing, so the
        ' invoice below has an agenda to belong to.
        If agenda Is Nothing Then agenda = ag.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda With {.IdAluno = 1, .AnoLetivo = ano, .NIF = "245831720"}, "testes")
        ' Invoice issued in the invoicing program without going through the student's agenda.
        Dim doc = Fatura(agenda.NIF, "Ana Sofia Martins", 17D)
        Dim xls = Novo("Documentos.xls")
        FerramentaVendas(Of Faturacao.Web.JRelacaoDocumentosV3)("btColocarDocumentosAgenda",
            Sub(j)
                Procura(Of WF.ComboBox)(j, "CmbAnoLetivo").SelectedValue = ano
                Clica(Procura(Of WF.Button)(j, "BtRefrescar"))
                Dim g = Procura(Of WF.DataGridView)(j, "DGAgendasSemDoc")
                ' The invoice has no link to the agenda yet, so it must be listed among documents
                ' without one, along with the id of its agenda.
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().FirstOrDefault(Function(r) Campo(Of Object)(r.Tag, "Doc").Iddoc = doc.IDdoc)
                Assert.True(linha IsNot Nothing, String.Join(" | ", _textos))
                Assert.Equal(agenda.ID, CInt(Campo(Of Object)(linha.Tag, "IdAgenda")))
                ' The export writes Documentos.xls. Saving with nothing ticked must then warn.
                Clica(Procura(Of WF.Button)(j, "BtExportarDados"))
                Clica(Procura(Of WF.Button)(j, "BtGravar"))
                Assert.Contains(_textos, Function(x) x.Contains("Indique os documentos que pretende associar na agenda de pagamento"))
                ' Associar asks for the Inovar user's password, which the school does not have.
                linha.Cells("dgChkDocSel").Value = True
                ' Registered inside the handler, before the click that opens the password window.
                ' _acoes is read on every timer tick.
                Ao(Of Faturacao.Web.JPassUtilizadorInovar)(
                    Sub(p)
                        Procura(Of WF.TextBox)(p, "TxtPassword").Text = "errada"
                        Clica(Procura(Of WF.Button)(p, "BtGravar"))
                    End Sub)
                Clica(Procura(Of WF.Button)(j, "BtGravar"))
            End Sub)
        Assert.True(File.Exists(xls), String.Join(" | ", _textos))
        Assert.Contains(_textos, Function(x) x.Contains("Password incorrecta."))
    End Sub

    <Fact>
    Public Sub MultasSobreDocumentosEmAtrasoEResultadosImpressos()
        Dim pdf = Novo("Documentos.pdf")
        ' The copy-choice window that printing raises is confirmed through this handler.
        Ao(Of Faturacao.Web.JOcoesVia)(Sub(v) Clica(Procura(Of WF.Button)(v, "BtConfirmar")))
        Dim doc = GeraMulta(Sub(r) Clica(Procura(Of WF.Button)(r, "BtImprimirTodos")), True)
        Assert.True(File.Exists(pdf), String.Join(" | ", _textos))
        ' One fine of the configured 10 % of 80,00 (the grid's text read back as the amount).
        Assert.Equal(8D, CDec(Valor("SELECT sum(preco_unitario) FROM ws_linhas_documento WHERE id_doc_origem = @p AND descricao LIKE 'Multa%'", doc.IDdoc)))
    End Sub

    <Fact>
    Public Sub MultasExportaOsDocumentosEscolhidosParaExcel()
        ' A fine configuration is saved only when none exists: from day 1, rate 10.
        Dim srv As New Faturacao.Services.MultasServices(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        If Not srv.ExisteConfig() Then srv.SaveMulta(New Multa With {.DiaDe = 1, .DiaAte = 0, .Taxa = 10})
        ' Due 45 days ago, so the start date of 60 days ago below includes it.
        Dim doc = Fatura("245831720", "Ana Sofia Martins", 64D, 45)
        ' This window is shown without being modal, so Janelas skips it. It is closed in Finally.
        Dim janela = CType(Host.Programa.AbreEntrada(New String() {"FormVendas"}), WF.Form)
        janela.Show()
        Dim xls = Novo("MapaDeMultas_" & Date.Now.ToString("ddMMyyyy") & ".xls")
        Try
            Dim menu = Procura(Of Faturacao.Web.MenuVendas)(janela)
            Separador(Procura(Of WF.TabControl)(menu, "TabControl1"), "TabPageMultas")
            Dim uc = Procura(Of Faturacao.Web.UCMarcarMultas)(menu)
            Procura(Of WF.DateTimePicker)(uc, "dpDataInicio").Value = Date.Today.AddDays(-60)
            Avisos(Sub() Clica(Procura(Of WF.Button)(uc, "btRefrescar")))
            ' With no document type chosen, generating must warn.
            Procura(Of WF.ComboBox)(uc, "cmbTipoDoc").SelectedIndex = -1
            Avisos(Sub() Clica(Procura(Of WF.Button)(uc, "btnGerar")))
            Assert.Contains(_textos, Function(x) x.Contains("Indique o tipo de documento"))
            ' Ticks only the invoice's row. In the export popup, the selected-only option limits
            ' the Excel file to it.
            Procura(Of WF.DataGridView)(uc, "dg").Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of String)(r.Tag, "IdDoc") = doc.IDdoc).Cells("colSel").Value = True
            Janelas(Of Faturacao.Web.JPopupExcel)(
                Sub(p)
                    Procura(Of WF.RadioButton)(p, "rbImprimirSelec").Checked = True
                    Clica(Procura(Of WF.Button)(p, "BtExcel"))
                End Sub,
                Sub() Clica(Procura(Of WF.Button)(uc, "BtExcel")))
        Finally
            janela.Close()
        End Try
        ' The file name carries today's date as ddMMyyyy.
        Assert.True(File.Exists(xls), String.Join(" | ", _textos))
    End Sub

    ''' <summary>Makes the fine of an overdue invoice through the Multas tab and handles the results window with acao.</summary>
    Private Function GeraMulta(acao As Action(Of Faturacao.Web.JResultadosFaturacao), Optional verificaSelecao As Boolean = False) As Documento
        Dim srv As New Faturacao.Services.MultasServices(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        ' Creates the fine configuration only when none exists: from day 1, rate 10.
        If Not srv.ExisteConfig() Then srv.SaveMulta(New Multa With {.DiaDe = 1, .DiaAte = 0, .Taxa = 10})
        ' Due 40 days ago, so it is overdue and within the 60-day window searched below.
        Dim doc = Fatura("245831720", "Ana Sofia Martins", 80D, 40)
        ' With fines configured the tab shows to the administrator.
        Dim janela = CType(Host.Programa.AbreEntrada(New String() {"FormVendas"}), WF.Form)
        janela.Show()
        Dim menu = Procura(Of Faturacao.Web.MenuVendas)(janela)
        Separador(Procura(Of WF.TabControl)(menu, "TabControl1"), "TabPageMultas")
        Dim uc = Procura(Of Faturacao.Web.UCMarcarMultas)(menu)
        Procura(Of WF.DateTimePicker)(uc, "dpDataInicio").Value = Date.Today.AddDays(-60)
        Avisos(Sub() Clica(Procura(Of WF.Button)(uc, "btRefrescar")))
        Dim series = Procura(Of WF.ComboBox)(uc, "cmbSerie")
        series.SelectedIndex = series.FindString("A")
        If verificaSelecao Then
            ' With the series chosen but no row ticked, generating must warn.
            Avisos(Sub() Clica(Procura(Of WF.Button)(uc, "btnGerar")))
            Assert.Contains(_textos, Function(x) x.Contains("Não foi selecionado nenhum documentos para gerar multa."))
        End If
        Dim linha = Procura(Of WF.DataGridView)(uc, "dg").Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of String)(r.Tag, "IdDoc") = doc.IDdoc)
        ' Amounts written as the program writes them.
        Assert.Equal("80,00 €", linha.Cells("colValorDivida").Value)
        Assert.Equal("10,00 %", linha.Cells("colPerMulta").Value)
        ' The header box, pressed after the progress dialog of Refrescar, ticks every row.
        Dim todos = Procura(Of WF.CheckBox)(uc, "chkSelTodos")
        ' Each mouse press before setting Checked acts as the user's click on the box. The first
        ' pair ticks every row and the second unticks them.
        Dispara(todos, "OnMouseDown", New WF.MouseEventArgs(WF.MouseButtons.Left, 1, 5, 5, 0))
        todos.Checked = True
        Assert.True(CBool(linha.Cells("colSel").Value))
        Dispara(todos, "OnMouseDown", New WF.MouseEventArgs(WF.MouseButtons.Left, 1, 5, 5, 0))
        todos.Checked = False
        ' Only the invoice's row is ticked, so the results window must hold exactly one row.
        linha.Cells("colSel").Value = True
        Janelas(Of Faturacao.Web.JResultadosFaturacao)(
            Sub(r)
                Dim g = Procura(Of WF.DataGridView)(r, "DGResultados")
                Assert.Equal(1, g.Rows.Count)
                ' Ticks every result row before acao, which prints or sends the ticked documents.
                For Each l As WF.DataGridViewRow In g.Rows : l.Cells("dgChkSelDoc").Value = True : Next
                acao(r)
            End Sub,
            Sub() Clica(Procura(Of WF.Button)(uc, "btnGerar")))
        janela.Close()
        Return doc
    End Function

    <Fact>
    Public Sub ResultadosEnviamPorEmailEPedemDocumentosParaReferencias()
        Dim recebidas As New List(Of String)
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        Dim logs As New List(Of String)
        Ao(Of Faturacao.Web.JMostraLogsEmails)(Sub(m) logs.Add(TextoDe(m)))
        Try
            GeraMulta(Sub(r)
                      Dim g = Procura(Of WF.DataGridView)(r, "DGResultados")
                      ' The user types the client's e-mail in the grid.
                      g.Rows(0).Cells("dgtEmail").Value = "ana.martins@example.org"
                      ' OnCellEndEdit is invoked through reflection, so the grid's end-of-edit
                      ' handlers take the typed address.
                      GetType(WF.DataGridView).GetMethod("OnCellEndEdit", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, New Object() {New WF.DataGridViewCellEventArgs(g.Columns("dgtEmail").Index, 0)})
                      Clica(Procura(Of WF.Button)(r, "BtEnviarEmail"))
                      Dim limite = Date.Now.AddSeconds(60)
                      ' Sending runs in the background. The loop waits up to 60 seconds for the
                      ' log window or an "AVISOS" text, pumping messages so that both can appear.
                      Do While logs.Count = 0 AndAlso Not _textos.Any(Function(x) x.StartsWith("AVISOS")) AndAlso Date.Now < limite
                          WF.Application.DoEvents()
                          Threading.Thread.Sleep(50)
                      Loop
                      ' The fine is not a payment note: there are no documents to make references for.
                      Assert.False(Procura(Of WF.Button)(r, "btGerarRefe").Visible)
                  End Sub)
        Finally
            recetor.Stop()
        End Try
        Assert.True(recebidas.Any(Function(m) m.Contains("ana.martins@example.org")), String.Join(" | ", _textos))
        Assert.NotEmpty(logs)
    End Sub

    <Fact>
    Public Sub ValidacoesListamAlunosSemAgenda()
        Dim tabs = Procura(Of WF.TabControl)(_menu, "TabControl1")
        Separador(tabs, "TabPageValidacoes")
        Dim ctr = Procura(Of Faturacao.Web.CtrValidacoes)(_menu)
        Avisos(Sub() Clica(Procura(Of WF.Button)(ctr, "BtValidar")))
        Dim botao = Procura(Of WF.FlowLayoutPanel)(ctr, "FlowLayoutPanel1").Controls.Cast(Of WF.Control)().FirstOrDefault(Function(b) b.Text = "Alunos matriculados sem agenda de pagamento")
        ' On failure, the message carries the warnings, the number of buttons and whether the
        ' control's lists were loaded.
        Assert.True(botao IsNot Nothing, String.Join(" | ", _textos) & "#" & Procura(Of WF.FlowLayoutPanel)(ctr, "FlowLayoutPanel1").Controls.Count & "#" & If(Campo(Of Object)(ctr, "_LstValidacoes") Is Nothing, "nada", "lista") & "#" & If(Campo(Of Object)(ctr, "_DcAlunos") Is Nothing, "semalunos", "comalunos"))
        Clica(botao)
        ' Clicking the validation's button fills DGValidacao with one description per row.
        Dim linhas = Procura(Of WF.DataGridView)(ctr, "DGValidacao").Rows.Cast(Of WF.DataGridViewRow)().Select(Function(r) CStr(r.Cells("dgtDescricao").Value)).ToList()
        Assert.True(linhas.Any(Function(l) l.StartsWith("O Aluno ") AndAlso l.Contains("não tem agenda de pagamento em")), String.Join(" | ", linhas))
    End Sub

    <Fact>
    Public Sub RegistoDeEmailsReenviaOsDocumentos()
        Dim doc = Fatura("245831720", "Ana Sofia Martins", 15D)
        Dim logs As New Faturacao.Logs.LogsService()
        ' A unique address serves both as the filter for the log and as the recipient checked in
        ' the received messages.
        Dim marca = "reenvio" & Guid.NewGuid().ToString("N").Substring(0, 8) & "@example.org"
        logs.Save(New Faturacao.Logs.Models.GenericLog(Of Faturacao.Logs.Models.EnvioDeEmail) With {.Data = Date.Now, .FromMenu = "testes", .IDUtilizador = "1",
            .Model = New Faturacao.Logs.Models.EnvioDeEmail With {.Data = Date.Now, .EmailPara = marca, .Estado = "Não Enviado", .NIF = "245831720", .NomeCliente = "Ana Sofia Martins", .Erro = "Sem ligação",
                .Documentos = New List(Of Faturacao.Logs.Models.EnvioDeEmail.DocsEmail) From {New Faturacao.Logs.Models.EnvioDeEmail.DocsEmail With {.IDDoc = doc.IDdoc, .NumDoc = "FA A " & doc.Numero}}}}, "testes")
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "tabPageRegistoDeEmails")
        Dim consulta = Procura(Of Faturacao.Web.ConsultaDeLogsEmail)(_menu)
        Procura(Of WF.TextBox)(consulta, "txtEmail").Text = marca
        Clica(Procura(Of WF.Button)(consulta, "tbnFiltrar"))
        Dim g = Procura(Of WF.DataGridView)(consulta, "DGRegistos")
        ' The filter by the unique address must leave exactly one row.
        Assert.Equal(1, g.Rows.Count)
        ' With no row ticked, sending must warn.
        Avisos(Sub() Clica(Procura(Of WF.Button)(consulta, "btEnviarEmail")))
        Assert.Contains(_textos, Function(x) x.Contains("Não existem registos selecionados para envio de e-mail"))
        g.Rows(0).Cells("dgChkSelRegisto").Value = True

        Dim recebidas As New List(Of String)
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        Try
            Ao(Of Faturacao.Web.MyYesOrNoMessageBox)(Sub(m) Clica(Procura(Of WF.Button)(m, "btnSim")))
            Janelas(Of Faturacao.Web.JOpcoesEnvioEmail)(
                Sub(j)
                    Dim de = Procura(Of WF.TextBox)(j, "txtDe")
                    ' An empty sender must be refused before the valid address is used.
                    de.Text = ""
                    Clica(Procura(Of WF.Button)(j, "BtOk"))
                    Assert.Contains(_textos, Function(x) x.Contains("Indique o email emissor"))
                    de.Text = "secretaria@escola-demo.example.org"
                    Clica(Procura(Of WF.Button)(j, "BtOk"))
                End Sub,
                Sub()
                    Clica(Procura(Of WF.Button)(consulta, "btEnviarEmail"))
                    ' Sending runs in the background; at the end "Concluido" appears.
                    Dim limite = Date.Now.AddSeconds(60)
                    Do While Not _textos.Any(Function(x) x.Contains("Concluido") OrElse x.StartsWith("AVISOS")) AndAlso Date.Now < limite
                        WF.Application.DoEvents()
                        Threading.Thread.Sleep(50)
                    Loop
                End Sub)
        Finally
            recetor.Stop()
        End Try
        Assert.True(recebidas.Any(Function(m) m.Contains(marca)), String.Join(" | ", _textos))
        ' The resend writes a log for the same address with the state "Enviado".
        Assert.Contains(logs.ReadAllEnvioDeEmail, Function(x) x.EmailPara = marca AndAlso x.Estado = "Enviado")
    End Sub

    <Fact>
    Public Sub PlanosDePagamentoDoAlunoEscolhido()
        ' The student list is of those with an agenda.
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        ' The student needs an agenda for the current year to appear in the client list.
        If ag.GetAgenda(1, Date.Today.Year) Is Nothing Then ag.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda With {.IdAluno = 1, .AnoLetivo = Date.Today.Year, .NIF = "245831720"}, "testes")
        Dim pdf = Novo("PlanoPagamentos.pdf")
        Ao(Of Faturacao.Web.JListaClientes)(
            Sub(l)
                Dim g = Procura(Of WF.DataGridView)(l, "DGClientes")
                ' With no current cell, applying must warn that no client was given.
                g.CurrentCell = Nothing
                Clica(Procura(Of WF.Button)(l, "BtAplicar"))
                Assert.Contains(_textos, Function(x) x.Contains("Não indicou o Cliente"))
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().FirstOrDefault(Function(r) Campo(Of String)(r.Tag, "Nif") = "245831720")
                Assert.True(linha IsNot Nothing, String.Join(",", g.Rows.Cast(Of WF.DataGridViewRow)().Select(Function(r) Campo(Of String)(r.Tag, "Nif"))))
                g.CurrentCell = linha.Cells.Cast(Of WF.DataGridViewCell)().First(Function(c) c.Visible)
                Clica(Procura(Of WF.Button)(l, "BtAplicar"))
            End Sub)
        Mapa(Of Faturacao.Web.JOpcoesClienteAno)("Planos de pagamento por aluno",
            Sub(j)
                ' Procurar opens the client list. The chosen student's name must fill txtCliente.
                Clica(Procura(Of WF.Button)(j, "btProcurar"))
                Assert.Equal("Ana Sofia Martins", Procura(Of WF.TextBox)(j, "txtCliente").Text)
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
            End Sub)
        Assert.True(File.Exists(pdf), String.Join(" | ", _textos))
    End Sub

    ''' <summary>Financial guardian "Pai do Bruno" of student 2 (created if missing); returns the name.</summary>
    Private Shared Function PaiDoBruno() As String
        Dim nome = "Pai do Bruno"
        Dim api As New Faturacao.API.V1.ResponsaveisFinanceiros(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        ' Created only when no guardian of student 2 has this name, so reruns do not add
        ' duplicates.
        If Not api.GetResponsaveisAluno(2).Any(Function(r) r.NomeResponsavel = nome) Then
            api.Save(New Responsavel With {.IdAluno = 2, .NomeResponsavel = nome, .Nif = "213456788", .Email = "bruno.pai@example.org", .Parentesco = "Pai", .ContribuicaoPerc = 100}, "testes")
        End If
        Return nome
    End Function

    <Fact>
    Public Sub ResponsaveisFinanceirosPesquisaEExportaExcel()
        Dim nome = PaiDoBruno()
        Dim xls = Novo("Responsaveis.xls")
        Mapa(Of Faturacao.Web.JGenerico)("Responsáveis financeiros",
            Sub(j)
                Dim ctrl = Procura(Of Faturacao.Web.ResponsaveisCtrl)(j)
                Procura(Of WF.TextBox)(ctrl, "txtPesquisa").Text = nome
                Clica(Procura(Of WF.Button)(ctrl, "btnPesquisa"))
                Dim g = Procura(Of WF.DataGridView)(ctrl, "DGResponsaveis")
                ' Searching by the name must give exactly one row. Column 3 holds the student's
                ' name.
                Assert.Equal(1, g.Rows.Count)
                Assert.Equal("Bruno Miguel Costa", CStr(g.Rows(0).Cells(3).Value))
                Clica(Procura(Of WF.Button)(ctrl, "BtExcel"))
            End Sub)
        Assert.True(File.Exists(xls), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ResponsaveisFinanceirosCorrigidosPeloUtilizadorInovar()
        Dim nome = PaiDoBruno()
        Dim api As New Faturacao.API.V1.ResponsaveisFinanceiros(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        ' "91" plus seven digits of the current time gives a nine-digit phone that differs per
        ' run, so the final check sees this save.
        Dim telefone = "91" & Date.Now.ToString("HHmmssf")
        Ao(Of Faturacao.Web.JCorrigirDadosResponsaveis)(
            Sub(c)
                ' An empty name must be refused before the corrected data is saved.
                Procura(Of WF.TextBox)(c, "TxtNome").Text = ""
                Clica(Procura(Of WF.Button)(c, "BtGravar"))
                Assert.Contains(_textos, Function(x) x.Contains("Indique um nome para o Responsável"))
                Procura(Of WF.TextBox)(c, "TxtNome").Text = nome
                Procura(Of WF.TextBox)(c, "TxtTelefone").Text = telefone
                Procura(Of WF.TextBox)(c, "txtNIFfaturacao").Text = "213456788"
                Clica(Procura(Of WF.Button)(c, "BtGravar"))
            End Sub)
        ' The double-click fix is for Inovar users only.
        Faturacao.Web.SessionHelper.TipoUtilizadorInovar = True
        Try
            Mapa(Of Faturacao.Web.JGenerico)("Responsáveis financeiros",
                Sub(j)
                    Dim ctrl = Procura(Of Faturacao.Web.ResponsaveisCtrl)(j)
                    Procura(Of WF.TextBox)(ctrl, "txtPesquisa").Text = nome
                    Clica(Procura(Of WF.Button)(ctrl, "btnPesquisa"))
                    Dim g = Procura(Of WF.DataGridView)(ctrl, "DGResponsaveis")
                    ' A content double-click on row 0, column 3 is invoked through reflection and
                    ' opens the correction window handled above.
                    GetType(WF.DataGridView).GetMethod("OnCellContentDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, New Object() {New WF.DataGridViewCellEventArgs(3, 0)})
                End Sub)
        Finally
            ' The flag is shared session state, so it is reset in Finally.
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
        End Try
        Assert.True(api.GetResponsaveisAluno(2).Any(Function(r) r.NomeResponsavel = nome AndAlso r.Telefone = telefone), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ExtratoDeContaCorrenteImprimeEExportaOsEscolhidos()
        Fatura("232115478", "Carla Martins", 25D)
        Dim pdf = Novo("ExtratoContaCorrente.pdf")
        Dim xls = Novo("Extrato Conta Corrente.xls")
        Mapa(Of Faturacao.Web.JExtratoContaCorrente)("Extrato de conta corrente",
            Sub(j)
                Clica(Procura(Of WF.Button)(j, "BtAtualizarPesquisa"))
                Dim lv = Procura(Of WF.ListView)(j, "LVDocumentos")
                Assert.True(lv.Items.Count > 0, String.Join(" | ", _textos))
                ' Each client has its own "Usar" box on the row.
                Dim usar = lv.Items.Cast(Of WF.ListViewItem)().SelectMany(Function(it) it.SubItems.Cast(Of Object)().OfType(Of Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)()).Select(Function(x) x.Control).OfType(Of WF.CheckBox)().ToList()
                ' With nothing ticked, printing must warn. With every box ticked, printing and
                ' exporting write both files.
                For Each c In usar : c.Checked = False : Next
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
                Assert.Contains(_textos, Function(x) x.Contains("Não há registos selecionados."))
                For Each c In usar : c.Checked = True : Next
                Clica(Procura(Of WF.Button)(j, "BtImprimir"))
                Clica(Procura(Of WF.Button)(j, "BtExcel"))
            End Sub)
        Assert.True(File.Exists(pdf) AndAlso File.Exists(xls), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ExtratoDeContaCorrenteEnviadoPorEmailAoCliente()
        ' The student with an agenda is a client of the school with her e-mail.
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim agenda = ag.GetAgenda(1, ano)
        If agenda Is Nothing Then agenda = ag.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda With {.IdAluno = 1, .AnoLetivo = ano, .NIF = "245831720"}, "testes")
        Fatura("245831720", "Ana Sofia Martins", 14D)
        Dim recebidas As New List(Of String)
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        Dim registo = False
        ' These handlers confirm the prompt, send from the print window and note that the list
        ' window opened.
        Ao(Of Faturacao.Web.MyYesOrNoMessageBox)(Sub(m) Clica(Procura(Of WF.Button)(m, "btnSim")))
        Ao(Of Faturacao.Web.JMapasImprimir)(Sub(m) Clica(Procura(Of WF.Button)(m, "BtEnviarEmail")))
        Ao(Of Faturacao.Web.JListarGenerico)(Sub(l) registo = True)
        Try
            Mapa(Of Faturacao.Web.JExtratoContaCorrente)("Extrato de conta corrente",
                Sub(j)
                    Clica(Procura(Of WF.Button)(j, "BtAtualizarPesquisa"))
                    For Each it As WF.ListViewItem In Procura(Of WF.ListView)(j, "LVDocumentos").Items
                        Dim usar = it.SubItems.Cast(Of Object)().OfType(Of Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)().Select(Function(x) x.Control).OfType(Of WF.CheckBox)().First()
                        ' Only rows whose header NIF is the student's stay ticked.
                        usar.Checked = Campo(Of Object)(it.Tag, "LinhaCabecalho").NifCliente = "245831720"
                    Next
                    Clica(Procura(Of WF.Button)(j, "BtEnviarEmail"))
                End Sub)
        Finally
            recetor.Stop()
        End Try
        ' The attachment is named from the client's NIF, as ECC followed by the NIF and .pdf.
        Assert.True(recebidas.Any(Function(m) m.Contains("ana.martins@example.org") AndAlso m.Contains("ECC245831720.pdf")), String.Join(" | ", _textos))
        Assert.True(registo)
    End Sub

    <Fact>
    Public Sub PendentesOutrosMapasEExportacaoParaImportar()
        ' "Outros mapas" shows only to Inovar users.
        Faturacao.Web.SessionHelper.TipoUtilizadorInovar = True
        Fatura("213456788", "Bruno Miguel Costa", 33D)
        Dim resp = Novo("PendPorResp.pdf")
        Dim fam = Novo("PendPorFamilia.xls")
        Dim importacao = Novo("Pendentes.xls")
        ' The options window type is looked up by its name in the assembly of SessionHelper and
        ' registered directly in _acoes.
        _acoes(GetType(Faturacao.Web.SessionHelper).Assembly.GetType("Faturacao.Web.JOpcoesExportacaoPendentes")) = Sub(o) Clica(Procura(Of WF.Button)(o, "BtOk"))
        Ao(Of Faturacao.Web.JOpcoesDocsPendentes)(
            Sub(o)
                Dim mapa = Procura(Of WF.ComboBox)(o, "cmbMapa")
                ' The first OK uses the initially chosen map. The map is then set to value 2 with
                ' Excel ticked, so a single opening produces two outputs.
                Clica(Procura(Of WF.Button)(o, "BtOk"))
                mapa.SelectedValue = 2
                Procura(Of WF.CheckBox)(o, "chkExcel").Checked = True
                Clica(Procura(Of WF.Button)(o, "BtOk"))
            End Sub)
        Try
            Mapa(Of Faturacao.Web.JMapaPendentes)("Documentos pendentes",
                Sub(j)
                    Clica(Procura(Of WF.Button)(j, "btFiltrar"))
                    Dim lv = Procura(Of WF.ListView)(j, "LVPendentes")
                    ' Only the rows of the client invoiced above stay ticked for the other maps
                    ' and the export.
                    For Each it As WF.ListViewItem In lv.Items : it.Checked = CType(it.Tag, DocumentosPendentes).Nif = "213456788" : Next
                    Assert.True(Procura(Of WF.Button)(j, "btOutrosMapas").Visible)
                    Clica(Procura(Of WF.Button)(j, "btOutrosMapas"))
                    Clica(Procura(Of WF.Button)(j, "btExportaImportacao"))
                End Sub)
        Finally
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
        End Try
        ' All three files must exist: the PDF by guardian, the Excel file by family and the export
        ' for import.
        Assert.True(File.Exists(resp) AndAlso File.Exists(fam) AndAlso File.Exists(importacao), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub AuxiliosProcuraDocumentosDuplicados()
        ' Two identical invoices of the same client on the same day.
        Dim a = Fatura("232115478", "Carla Martins", 19.9D)
        Dim b = Fatura("232115478", "Carla Martins", 19.9D)
        ' The extra entry argument opens the menu with the Auxilios tab present.
        Dim janela = CType(Host.Programa.AbreEntrada(New String() {"FormVendas", "inovar"}), WF.Form)
        janela.Show()
        Dim menu = Procura(Of Faturacao.Web.MenuVendas)(janela)
        Separador(Procura(Of WF.TabControl)(menu, "TabControl1"), "TabPageAuxilios")
        Dim docs As New List(Of String)
        Janelas(Of Faturacao.Web.JRelacaoDocumentosDuplicados)(
            Sub(j) docs.AddRange(Procura(Of WF.DataGridView)(j, "DGDocumentos").Rows.Cast(Of WF.DataGridViewRow)().Select(Function(r) Campo(Of String)(r.Tag, "Iddoc"))),
            Sub() Clica(Procura(Of WF.Button)(menu, "btProcurarDocumentosDuplicados")))
        janela.Close()
        ' Both invoices have the same client, day and amount, so both must be listed as
        ' duplicates.
        Assert.Contains(a.IDdoc, docs)
        Assert.Contains(b.IDdoc, docs)
    End Sub

    <Fact>
    Public Sub RelacaoDeDocumentosEnviaPorEmail()
        ' A client as the client form (JDadosCliente) saves it: the e-mail is in the client's contact, not in the billing record.
        Dim msg As String = ""
        Call New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.CodEntidade = "CLI-EVA", .Nif = "274193655", .NIFFaturacao = "274193655", .Nome = "Eva Lopes"}, msg)
        ' The e-mail is saved only in the client's contact under its code, which is the address
        ' the sending must use.
        Call New Faturacao.DBASE.Services.Cliente.ClienteService().SaveClienteContacto("CLI-EVA", "eva.lopes@example.org", "testes")
        Dim doc = Fatura("274193655", "Eva Lopes", 44D)
        Dim recebidas As New List(Of String)
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        Dim logs As New List(Of String)
        Ao(Of Faturacao.Web.JMostraLogsEmails)(Sub(m) logs.Add(TextoDe(m)))
        Ao(Of Faturacao.Web.JConfirmaEnvioEmail)(
            Sub(c)
                ' An empty subject must be refused before subject and message are filled in.
                Procura(Of WF.TextBox)(c, "txtAssunto").Text = ""
                Clica(Procura(Of WF.Button)(c, "BtEnviarEmail"))
                Assert.Contains(_textos, Function(x) x.Contains("O campo assunto e de preenchimento obrigatorio"))
                Procura(Of WF.TextBox)(c, "txtAssunto").Text = "Documentos"
                Procura(Of WF.TextBox)(c, "txtMensagem").Text = "Segue o documento."
                Clica(Procura(Of WF.Button)(c, "BtEnviarEmail"))
            End Sub)
        Try
            Mapa(Of Faturacao.Web.JRelacaoDocumentos)("Relação de documentos emitidos",
                Sub(j)
                    ' With no document ticked, sending must warn.
                    Clica(Procura(Of WF.Button)(j, "btEnviarEmail"))
                    Assert.Contains(_textos, Function(x) x.Contains("Não existem documentos selecionados para enviar"))
                    Clica(Procura(Of WF.Button)(j, "BtRefrescar"))
                    Dim g = Procura(Of WF.DataGridView)(j, "DGDocumentos")
                    g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of Object)(r.Tag, "Documento").IdDoc = doc.IDdoc).Cells("dgChkSelDoc").Value = True
                    Clica(Procura(Of WF.Button)(j, "btEnviarEmail"))
                    Dim limite = Date.Now.AddSeconds(60)
                    ' Waits up to 60 seconds for the log window or an "AVISOS" text while the
                    ' background sending runs.
                    Do While logs.Count = 0 AndAlso Not _textos.Any(Function(x) x.StartsWith("AVISOS")) AndAlso Date.Now < limite
                        WF.Application.DoEvents()
                        Threading.Thread.Sleep(50)
                    Loop
                End Sub)
        Finally
            recetor.Stop()
        End Try
        Assert.True(recebidas.Any(Function(m) m.Contains("eva.lopes@example.org")), String.Join(" | ", _textos))
        Assert.NotEmpty(logs)
    End Sub

    <Fact>
    Public Sub ProcessamentoDasAgendasEmiteDocumentosENotasDeCredito()
        ' The school has already reported the invoice and credit note series to the AT.
        Assert.True(New WsFaturacaoDocumentosV3(Nothing).ComunicarSeries(New List(Of SeriesDocs) From {New SeriesDocs With {.TipoDoc = "FA", .Serie = "A"}, New SeriesDocs With {.TipoDoc = "NC", .Serie = "A"}}, "escola", "senha").Success)
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim agenda = ag.GetAgenda(3, Date.Today.Year)
        If agenda Is Nothing Then agenda = ag.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda With {.IdAluno = 3, .AnoLetivo = Date.Today.Year, .NIF = "232115478"}, "testes")
        Dim desc = "Propina " & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The mother pays (valid NIF); the demo school's NIFs do not pass the check.
        Dim api As New Faturacao.API.V1.ResponsaveisFinanceiros(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        ' The guardian is found by NIF, or created with a 100 % contribution.
        Dim mae = api.GetResponsaveisAluno(3).FirstOrDefault(Function(r) r.Nif = "123456789")
        If mae Is Nothing Then
            mae = New Responsavel With {.IdAluno = 3, .NomeResponsavel = "Mãe da Carla", .Nif = "123456789", .Parentesco = "Mãe", .ContribuicaoPerc = 100}
            api.Save(mae, "testes")
        End If
        ' 2 x 50,00 less 10 %, plus 23 % VAT: 110,70.
        ag.SaveLinhaAgenda(New Faturacao.DBASE.Models.Agenda.LinhaAgenda With {.AgendaID = agenda.ID, .IdResponsavel = mae.Id, .Descricao = desc, .NomeProd = desc, .Referencia = "PROP", .Valor = 110.7, .PrecoUnitario = 55.35, .Quantidade = 2,
                                                                              .Desconto = 10, .Iva = 23, .DataFaturacaoEsperada = Date.Today, .DataAplicavel = Date.Today}, "testes")
        ' The menu is opened after the guardian is registered.
        Dim janela = CType(Host.Programa.AbreEntrada(New String() {"FormVendas"}), WF.Form)
        janela.Show()
        Dim proc = Procura(Of Faturacao.Web.ProcessarDocumentos)(janela)
        Procura(Of WF.DateTimePicker)(proc, "DpDataInicio").Value = Date.Today
        Procura(Of WF.DateTimePicker)(proc, "DpDataFim").Value = Date.Today
        Avisos(Sub() Clica(Procura(Of WF.Button)(proc, "BtAtualizarPesquisa")))
        Dim g = Procura(Of WF.DataGridView)(proc, "DGDocumentosProcessar")
        ' The line's description is unique to this run, so it finds exactly the line just saved.
        Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().FirstOrDefault(Function(r) r.Tag IsNot Nothing AndAlso Campo(Of Object)(r.Tag, "LinhaAgenda").Descricao = desc)
        Assert.True(linha IsNot Nothing, String.Join(" | ", _textos))
        linha.Cells("dgChkProcessar").Value = True
        Dim resultados As New List(Of String)
        Ao(Of Faturacao.Web.JResultadosFaturacao)(Sub(r) resultados.AddRange(Procura(Of WF.DataGridView)(r, "DGResultados").Rows.Cast(Of WF.DataGridViewRow)().Select(Function(x) CStr(x.Cells("dgtMensagem").Value))))
        Ao(Of Faturacao.Web.MyYesOrNoMessageBox)(Sub(m) Clica(Procura(Of WF.Button)(m, "btnSim")))
        Dim aProcessar As Decimal = 0
        Janelas(Of Faturacao.Web.JDadosFaturar)(
            Sub(j)
                ' "DOCUMENTOS A PROCESSAR" shows the amount that will be issued.
                aProcessar = Decimal.Parse(CStr(Procura(Of WF.DataGridView)(j, "DGResultados").Rows(0).Cells(4).Value).Split(" "c)(0))
                Dim series = Procura(Of WF.ComboBox)(j, "cmbSerie")
                ' The form is activated and the combo focused before the series is chosen, as a
                ' user would do.
                j.Activate()
                series.Focus()
                series.SelectedIndex = series.FindString("A")
                Clica(Procura(Of WF.Button)(j, "BtFaturar"))
            End Sub,
            Sub() Clica(Procura(Of WF.Button)(proc, "btProcessar")))
        Assert.True(resultados.Count > 0, String.Join(" | ", _textos))
        ' Reading the line back shows whether issuing linked it to a document.
        Dim gravada = ag.GetDicIdAgendaLinhasAgenda(New List(Of Integer) From {agenda.ID})(agenda.ID).First(Function(l) l.Descricao = desc)
        Assert.False(String.IsNullOrEmpty(gravada.IDdoc), String.Join(" | ", resultados.Concat(_textos)))
        Assert.Equal(110.7D, aProcessar)
        Assert.Equal(110.7D, CDec(Valor("SELECT total_documento FROM ws_documentos WHERE id_doc = @p", gravada.IDdoc)))

        ' "Notas de crédito" button: a credit note of 20 on the already invoiced line.
        Procura(Of WF.RadioButton)(proc, "RdProcSim").Checked = True
        Avisos(Sub() Clica(Procura(Of WF.Button)(proc, "BtAtualizarPesquisa")))
        g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag IsNot Nothing AndAlso Campo(Of Object)(r.Tag, "LinhaAgenda").Descricao = desc).Cells("dgChkProcessar").Value = True
        ' Confirms the list window that the credit note step opens.
        _acoes(GetType(Faturacao.Web.JListarGenerico)) = Sub(l) Clica(Procura(Of WF.Button)(l, "btOk"))
        Janelas(Of Faturacao.Web.JProcessarNotasCredito)(
            Sub(n)
                For Each r As WF.DataGridViewRow In Procura(Of WF.DataGridView)(n, "DGLinhas").Rows : r.Cells("dgChkProcessar").Value = True : Next
                ' Ticks every line of the invoice and credits 20 in series A.
                Procura(Of WF.TextBox)(n, "txtValor").Text = "20"
                Dim series = Procura(Of WF.ComboBox)(n, "cmbSerie")
                series.SelectedIndex = series.FindString("A")
                Clica(Procura(Of WF.Button)(n, "BtGravar"))
            End Sub,
            Sub() Clica(Procura(Of WF.Button)(proc, "btNotasCredito")))
        janela.Close()
        ' Exactly one credit note line has the invoice as its origin.
        Assert.Equal(1L, CLng(Valor("SELECT count(*) FROM ws_linhas_documento l JOIN ws_documentos d ON d.id_doc = l.id_doc WHERE d.tipo_doc = 'NC' AND l.id_doc_origem = @p", gravada.IDdoc)))
    End Sub

    <Fact>
    Public Sub VendaAvulsaEmiteODocumentoDoCliente()
        Dim artigos As New Faturacao.API.V1.ArtigosServicos(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        ' The article is created only when no article has the reference CADERNO.
        Dim caderno = artigos.GetDcArtigos().Values.FirstOrDefault(Function(a) a.Referencia = "CADERNO")
        If caderno Is Nothing Then
            caderno = New Artigos With {.Referencia = "CADERNO", .Descricao = "Caderno", .Preco = 3.5, .Iva = 23, .CodIva = "NOR"}
            artigos.Save(caderno)
        End If
        Dim msg As String = ""
        Call New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = "123456789", .Nome = "Mãe da Carla"}, msg)
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabVendas")
        Dim venda = Procura(Of Faturacao.Web.EmitirDocumentosVenda)(_menu)
        ' Issuing before a client is chosen must warn.
        Avisos(Sub() Clica(Procura(Of WF.Button)(venda, "BtEmitir")))
        Assert.Contains(_textos, Function(x) x.Contains("Indique o cliente"))
        Ao(Of Faturacao.Web.JListaClientes)(
            Sub(l)
                Dim g = Procura(Of WF.DataGridView)(l, "DGClientes")
                g.CurrentCell = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of String)(r.Tag, "Nif") = "123456789").Cells.Cast(Of WF.DataGridViewCell)().First(Function(c) c.Visible)
                Clica(Procura(Of WF.Button)(l, "BtAplicar"))
            End Sub)
        ' Two lines, prices with VAT included: 2 x 32.50 at 23 % and 3 x 4.25 at 0 %.
        Dim linhas As New Queue(Of Decimal())({New Decimal() {32.5D, 2, 23}, New Decimal() {4.25D, 3, 0}})
        Ao(Of Faturacao.Web.JDadosLinhaDocumento)(
            Sub(d)
                ' Each opening of the line window takes the next queued line: price, quantity and
                ' VAT rate.
                Dim l = linhas.Dequeue()
                Dim produtos = Procura(Of WF.ComboBox)(d, "cmbProdutos")
                d.Activate()
                produtos.Focus()
                produtos.SelectedValue = caderno.Id
                Procura(Of WF.TextBox)(d, "TxtDescricao").Text = "Caderno"
                Procura(Of WF.TextBox)(d, "TxtValor").Text = l(0).ToString()
                Procura(Of WF.TextBox)(d, "txtQuant").Text = l(1).ToString()
                Procura(Of WF.ComboBox)(d, "CmbIVA").SelectedValue = CInt(l(2))
                Clica(Procura(Of WF.Button)(d, "BtGravar"))
            End Sub)
        Ao(Of Faturacao.Web.MyYesOrNoMessageBox)(Sub(m) Clica(Procura(Of WF.Button)(m, "btnSim")))
        Dim resultados As New List(Of String)
        Ao(Of Faturacao.Web.JResultadosFaturacao)(Sub(r) resultados.AddRange(Procura(Of WF.DataGridView)(r, "DGResultados").Rows.Cast(Of WF.DataGridViewRow)().Select(Function(x) CStr(x.Cells("dgTDocumento").Value))))
        Dim total As Decimal
        Avisos(Sub()
                   Clica(Procura(Of WF.Button)(venda, "btProcurarCliente"))
                   Clica(Procura(Of WF.Button)(venda, "btAdicionarLinha"))
                   Clica(Procura(Of WF.Button)(venda, "btAdicionarLinha"))
                   ' Reads the total the screen shows before issuing, to compare it with the saved
                   ' document.
                   total = CDec(Procura(Of WF.TextBox)(venda, "TxtTotal").Text)
                   Dim series = Procura(Of WF.ComboBox)(venda, "cmbSerie")
                   series.SelectedIndex = series.FindString("A")
                   Clica(Procura(Of WF.Button)(venda, "BtEmitir"))
               End Sub)
        Dim documento = resultados.FirstOrDefault(Function(x) Not String.IsNullOrEmpty(x))
        Assert.True(documento IsNot Nothing, String.Join(" | ", _textos))
        ' The issued document's total is the one the screen showed.
        Assert.Equal(77.75D, total)
        ' Takes the latest document of the NIF that has a Caderno line, which is the one just
        ' issued.
        Assert.Equal(total, CDec(Valor("SELECT d.total_documento FROM ws_documentos d WHERE d.nif = @p AND EXISTS (SELECT 1 FROM ws_linhas_documento l WHERE l.id_doc = d.id_doc AND l.descricao = 'Caderno') ORDER BY d.data_gravacao DESC LIMIT 1", "123456789")))
    End Sub

    ' J2: in the results of an issue, "Gerar referências" opens the issued payment notes (JDocumentosReferMultibanco)
    ' and creates the Multibanco reference of the chosen ones, through the configured payment entity.
    <Fact>
    Public Sub ResultadosGeramReferenciasMultibancoDasNotasDePagamento()
        ' The school configures a payment entity that creates references on the spot (Eupago, with its panel's fields; restored at the end).
        Dim antes = Escalar("SELECT dados FROM configmultibanco WHERE classname = 'EupagoConfig'")
        Dim srvMb As New Faturacao.DBASE.Services.Multibanco.ConfigMultibancoService()
        Dim cfg As New Faturacao.DBASE.Models.Multibanco.ConfigMultibanco With {.Servicename = "Eupago", .Ativo = True}
        cfg.SerializeModel(New Faturacao.DBASE.Models.Multibanco.EupagoConfig With {.APIKey = "chave", .ClientId = "escola", .ClientSecret = "segredo", .Entidade = "11249"})
        ' Saved as active, so the references are created through this entity.
        Dim idCfg = srvMb.SaveConfiguracao(cfg, "testes")
        Dim msg As String = ""
        Call New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = "123456789", .Nome = "Mãe da Carla"}, msg)
        Dim ids As New List(Of String)
        Dim visivel = False
        Try
            Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabVendas")
            Dim venda = Procura(Of Faturacao.Web.EmitirDocumentosVenda)(_menu)
            Ao(Of Faturacao.Web.JListaClientes)(Sub(l)
                                                    Dim g = Procura(Of WF.DataGridView)(l, "DGClientes")
                                                    g.CurrentCell = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) Campo(Of String)(r.Tag, "Nif") = "123456789").Cells.Cast(Of WF.DataGridViewCell)().First(Function(c) c.Visible)
                                                    Clica(Procura(Of WF.Button)(l, "BtAplicar"))
                                                End Sub)
            Ao(Of Faturacao.Web.JDadosLinhaDocumento)(Sub(d)
                                                          d.Activate()
                                                          Procura(Of WF.ComboBox)(d, "cmbProdutos").Focus()
                                                          Procura(Of WF.ComboBox)(d, "cmbProdutos").SelectedValue = New Faturacao.API.V1.ArtigosServicos(Faturacao.Web.ApplicationHelper.GetCnnStrIdent()).GetDcArtigos().Values.First(Function(a) a.Referencia = "MENSALIDADE").Id
                                                          Procura(Of WF.TextBox)(d, "TxtValor").Text = "250"
                                                          Procura(Of WF.ComboBox)(d, "CmbIVA").SelectedValue = 0
                                                          Clica(Procura(Of WF.Button)(d, "BtGravar"))
                                                      End Sub)
            Ao(Of Faturacao.Web.MyYesOrNoMessageBox)(Sub(m) Clica(Procura(Of WF.Button)(m, "btnSim")))
            Ao(Of Faturacao.Web.JResultadosFaturacao)(Sub(r)
                                                          Dim gerar = Procura(Of WF.Button)(r, "btGerarRefe")
                                                          visivel = gerar.Visible
                                                          ' The first pass unticks every row, so the click
                                                          ' must warn. The second pass ticks them, and the
                                                          ' click opens the payment-note window.
                                                          For Each marca In {False, True}
                                                              For Each l As WF.DataGridViewRow In Procura(Of WF.DataGridView)(r, "DGResultados").Rows : l.Cells("dgChkSelDoc").Value = marca : Next
                                                              Clica(gerar)
                                                          Next
                                                      End Sub)
            Ao(Of Faturacao.Web.JDocumentosReferMultibanco)(Sub(j)
                                                                For Each l As WF.DataGridViewRow In Procura(Of WF.DataGridView)(j, "DGDocumentos").Rows
                                                                    ' Records each listed payment note and ticks it
                                                                    ' before the references are created.
                                                                    ids.Add(CType(l.Tag, DocumentosHistorico).Iddoc) : l.Cells("dgChkSel").Value = True
                                                                Next
                                                                Clica(Procura(Of WF.Button)(j, "btCriar"))
                                                            End Sub)
            Avisos(Sub()
                       Clica(Procura(Of WF.Button)(venda, "btProcurarCliente"))
                       Clica(Procura(Of WF.Button)(venda, "btAdicionarLinha"))
                       ' The document type NP makes the issued document a payment note, which can
                       ' take a reference.
                       Procura(Of WF.ComboBox)(venda, "CmbTipoDoc").SelectedValue = "NP"
                       Dim series = Procura(Of WF.ComboBox)(venda, "cmbSerie")
                       series.SelectedIndex = series.FindString("A")
                       Clica(Procura(Of WF.Button)(venda, "BtEmitir"))
                   End Sub)
        Finally
            ' Deletes the configuration when none existed before. Otherwise it stores the earlier
            ' data again, inactive.
            If antes Is Nothing Then Escalar("DELETE FROM configmultibanco WHERE id = @p0", idCfg) Else Escalar("UPDATE configmultibanco SET ativo = false, dados = @p0 WHERE id = @p1", antes, idCfg)
        End Try
        Assert.True(visivel)
        Assert.Contains(_textos, Function(x) x.Contains("Selecione os documentos que pretende gerar referências"))
        ' The issue must list exactly one payment note.
        Assert.True(ids.Count = 1, String.Join(" | ", _textos))
        ' That payment note must have exactly one reference that is not cancelled.
        Assert.Equal(1L, CLng(Valor("SELECT count(*) FROM ws_referencias_mb m JOIN ws_documentos d ON d.id_doc = m.id_doc WHERE d.tipo_doc = 'NP' AND d.nota_pagamento AND m.id_doc = @p AND NOT m.cancelada", ids(0))))
    End Sub

    <Fact>
    Public Sub AnaliseDeVendasSomaNasNotasDeCreditoOTotalDoDocumento()
        Dim analise = Procura(Of Faturacao.Web.AnaliseVendasLiquidacao)(Consulta("TabEstatistica"))
        ' Reads the first word of the credit-note total, before the space.
        Dim totalNC = Function() Decimal.Parse(Procura(Of WF.TextBox)(analise, "txtTotalNC").Text.Split(" "c)(0))
        Procura(Of WF.DateTimePicker)(analise, "DpDataInicio").Value = Date.Today
        Procura(Of WF.DateTimePicker)(analise, "DpDataFim").Value = Date.Today
        Avisos(Sub() Clica(Procura(Of WF.Button)(analise, "BtAtualizarPesquisa")))
        Dim antes = totalNC()
        ' A credit note with two lines counts with its whole total, not with its first line.
        Dim nif = ContasCorrentesTests.NovoNif()
        Dim fa = Fatura(nif, "Rui Nunes", 12D)
        Dim nc As New Documento With {.TipoDocumento = "NC", .Serie = "A", .DataDoc = Date.Today, .Cliente = fa.Cliente,
                                      .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Valor = 5D, .Quantidade = 1, .IDDoc = fa.IDdoc},
                                                                                      New LinhasDocumento With {.Descricao = "Propina", .Valor = 7D, .Quantidade = 1, .IDDoc = fa.IDdoc}}}
        Assert.True(New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(nc, "", "testes").Success)
        ' Refreshing with the same dates does not reload, so moving the end date forces a load
        ' that includes the new credit note.
        Procura(Of WF.DateTimePicker)(analise, "DpDataFim").Value = Date.Today.AddDays(1)
        Avisos(Sub() Clica(Procura(Of WF.Button)(analise, "BtAtualizarPesquisa")))
        Assert.Equal(antes - 12D, totalNC())
    End Sub

    <Fact>
    Public Sub AnaliseDeVendasAplicaOAnoAoAtualizarComAsMesmasDatas()
        Dim doc = Fatura(ContasCorrentesTests.NovoNif(), "Rui Nunes", 41.5D)
        Dim analise = Procura(Of Faturacao.Web.AnaliseVendasLiquidacao)(Consulta("TabEstatistica"))
        Procura(Of WF.DateTimePicker)(analise, "DpDataInicio").Value = Date.Today
        Procura(Of WF.DateTimePicker)(analise, "DpDataFim").Value = Date.Today
        Dim grelha = Procura(Of WF.DataGridView)(analise, "DGDocumentos")
        Dim listado = Function() grelha.Rows.Cast(Of WF.DataGridViewRow)().Any(Function(r) CStr(r.Cells("dgtDocumento").Value).EndsWith("/" & doc.Numero.ToString()))
        Avisos(Sub() Clica(Procura(Of WF.Button)(analise, "BtAtualizarPesquisa")))
        Assert.True(listado())
        ' Only the school year changes: the list is filtered again without a new load. The client is no student.
        Procura(Of WF.ComboBox)(analise, "CmbAno").SelectedIndex = 1
        Avisos(Sub() Clica(Procura(Of WF.Button)(analise, "BtAtualizarPesquisa")))
        Assert.False(listado())
    End Sub

    <Fact>
    Public Sub ProcuraDoAlunoRecarregaDaBaseLocalDepoisDeCriarCliente()
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        If ag.GetAgenda(1, Date.Today.Year) Is Nothing Then ag.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda With {.IdAluno = 1, .AnoLetivo = Date.Today.Year, .NIF = "245831720"}, "testes")
        Dim nif = ContasCorrentesTests.NovoNif()
        Ao(Of Faturacao.Web.JDadosCliente)(
            Sub(d)
                Procura(Of WF.TextBox)(d, "txtCodCli").Text = "CLI-" & nif
                Procura(Of WF.TextBox)(d, "txtNome").Text = "Cliente Externo"
                Dim pais = Procura(Of WF.ComboBox)(d, "cmbCodigoPais")
                pais.SelectedIndex = pais.FindString("PT - ")
                Procura(Of WF.TextBox)(d, "txtNIF").Text = nif
                ' The client is saved from the client form, which is opened from the list below.
                Clica(Procura(Of WF.Button)(d, "btGravar"))
            End Sub)
        Dim nifs As New List(Of String)
        Ao(Of Faturacao.Web.JListaClientes)(
            Sub(l)
                Clica(Procura(Of WF.Button)(l, "btAdicionarCliente"))
                ' The search box cleared: the whole list, which is still the students' (local) one.
                Dim txt = Procura(Of WF.TextBox)(l, "txtCliente")
                txt.Text = ""
                ' Enter in the cleared search box reloads the list. Its NIFs are read from the
                ' rows' tags.
                Dispara(txt, "OnKeyDown", New WF.KeyEventArgs(WF.Keys.Enter))
                nifs.AddRange(Procura(Of WF.DataGridView)(l, "DGClientes").Rows.Cast(Of WF.DataGridViewRow)().Select(Function(r) Campo(Of String)(r.Tag, "Nif")))
            End Sub)
        ' Procurar in the options window opens the client list that the handler above reads.
        Mapa(Of Faturacao.Web.JOpcoesClienteAno)("Planos de pagamento por aluno", Sub(j) Clica(Procura(Of WF.Button)(j, "btProcurar")))
        Assert.Contains("245831720", nifs)
        ' The list has the student but not the client just created.
        Assert.DoesNotContain(nif, nifs)
    End Sub

End Class
