' Tests of the other jobs of the current accounts menu (FormCC / MenuContasCorrentes): new pending document,
' receipt of a collected line, import of pending documents and the Consultas tab's maps, opened by the start as the
' school's program opens them, on the local PostgreSQL database. Modal windows are handled as they appear.
Imports System.IO
Imports System.Reflection
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Xunit
Imports WF = System.Windows.Forms

Partial Public Class ContasCorrentesTests

    #Region "Ajudas"

    ''' <summary>Local SMTP sink (port SmtpPort of the configuration): keeps each message received.</summary>
    Friend Shared Function RecetorSmtp(recebidas As List(Of String)) As Net.Sockets.TcpListener
        ' Binds to the loopback address only, on the port named by the SmtpPort setting of the
        ' configuration. CInt throws if that setting is missing or not a number, so the sink
        ' cannot start without it.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(System.Configuration.ConfigurationManager.AppSettings("SmtpPort")))
        ' The listener is started before the thread exists. A client that connects as soon as this
        ' function returns is queued by the listener and is not refused.
        l.Start()
        ' One background thread serves clients one at a time, in arrival order. Being a background
        ' thread, it does not keep the test process alive.
        Dim t As New Threading.Thread(
            Sub()
                Try
                    ' The outer loop accepts connections until the listener is stopped. Stop makes
                    ' AcceptTcpClient throw, and the Catch below turns that into the end of the
                    ' thread.
                    Do
                        ' CRLF line ends and AutoFlush send each reply at once as a complete SMTP
                        ' line. Leaving the Using closes the connection after QUIT or after the
                        ' client hangs up.
                        Using c = l.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                            ' The greeting goes first, because SMTP clients wait for a 220 reply
                            ' before sending their first command.
                            w.WriteLine("220 localhost")
                            ' dados is True between the DATA command and the lone "." that ends
                            ' the body. While it is True, incoming lines are message text, not
                            ' commands.
                            Dim dados = False
                            Dim msg As New Text.StringBuilder
                            Do
                                Dim linha = r.ReadLine()
                                ' Nothing means the client closed the stream. The inner loop ends
                                ' and the outer loop waits for the next connection.
                                If linha Is Nothing Then Exit Do
                                If dados Then
                                    ' A lone dot ends the body. The collected text, headers
                                    ' included, is stored as one entry, and the 250 reply lets the
                                    ' client send another message on the same connection.
                                    If linha = "." Then
                                        dados = False
                                        ' The list is locked because the test thread reads it.
                                        ' Each stored string is a whole message, so tests look for
                                        ' an address in it with Contains.
                                        SyncLock recebidas : recebidas.Add(msg.ToString()) : End SyncLock
                                        msg.Clear()
                                        w.WriteLine("250 OK")
                                    Else
                                        ' Body lines are kept as the client sent them, each ended
                                        ' by AppendLine.
                                        msg.AppendLine(linha)
                                    End If
                                ElseIf linha.ToUpper().StartsWith("DATA") Then
                                    dados = True
                                    w.WriteLine("354 Fim com .")
                                ElseIf linha.ToUpper().StartsWith("QUIT") Then
                                    w.WriteLine("221 Adeus")
                                    Exit Do
                                Else
                                    ' Every other command, such as EHLO, MAIL FROM or RCPT TO, is
                                    ' answered with 250 and no checks, so any sender and any
                                    ' recipient are accepted.
                                    w.WriteLine("250 OK")
                                End If
                            Loop
                        End Using
                    Loop
                Catch
                    ' Sink stopped.
                End Try
            End Sub) With {.IsBackground = True}
        ' The thread starts after the listener is running. Callers stop the returned listener in a
        ' Finally block, which also ends this thread.
        t.Start()
        Return l
    End Function

#End Region

    <Fact>
    Public Sub CriaNovoDocumentoPendenteDoCliente()
        ' A new NIF keeps the count of NL documents below limited to this client, whatever earlier
        ' runs left in the database.
        Dim nif = NovoNif()
        Dim msg As String = ""
        ' The client is created through the web service before the search, so that EscolheCliente
        ' finds it by NIF. msg receives the service's message and is not checked.
        Call New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente pendente " & nif}, msg)
        ' op is this client's window. Its btNovoPendente button opens the window for a new pending
        ' document.
        Dim op = EscolheCliente(nif)
        ' Janelas runs the given action on the window of type T that its second argument opens.
        ' The nested call handles the line editor inside the pending document window.
        Janelas(Of Faturacao.Web.JNovoPendente)(
            Sub(j)
                Dim cmb = Campo(Of WF.ComboBox)(j, "CmbTipoDoc")
                Assert.True(cmb.Items.Count > 0, "sem tipos de conta corrente")
                ' The type is chosen by its value "NL", so the bound list must contain that code.
                ' The count check just above gives a clearer failure when no types are loaded.
                cmb.SelectedValue = "NL"
                Janelas(Of Faturacao.Web.JEditarLinhaDocumentoPen)(
                    Sub(l)
                        Campo(Of WF.Control)(l, "TxtDescricao").Text = "Visita de estudo"
                        ' The value 12 is typed as text, as a user would type it, and the window
                        ' parses it.
                        Campo(Of WF.Control)(l, "TxtValor").Text = "12"
                        Clica(Campo(Of WF.Control)(l, "BtGravar"))
                    End Sub, Sub() Clica(Campo(Of WF.Control)(j, "btAdicionar")))
                ' Sim answers yes to the confirmation that saving asks for. Without it, the modal
                ' question would block the test.
                Sim(Sub() Clica(Campo(Of WF.Control)(j, "BtGravar")))
            End Sub, Sub() Clica(Campo(Of WF.Control)(op, "btNovoPendente")))
        ' Exactly one NL row for this NIF shows that the document was saved once. The failure
        ' message joins _textos, the texts shown during the test.
        Assert.True(CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE nif = @p0 AND tipo_doc = 'NL'", nif)) = 1, String.Join(" | ", _textos))
        ' After saving, the client's pending grid is refreshed and the new document is its only
        ' row.
        Assert.Equal(1, Campo(Of WF.DataGridView)(op, "DGPendentes").Rows.Count)
    End Sub

    <Fact>
    Public Sub EmiteReciboDeUmaLinhaCobradaPelaAgenda()
        ' Student 1 needs an agenda so that the invoice can refer to one. An existing agenda is
        ' reused; otherwise one is created for the current year.
        Dim ags As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim ag = ags.GetAgendasAluno(1).FirstOrDefault()
        If ag Is Nothing Then ag = ags.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda With {.IdAluno = 1, .AnoLetivo = Date.Today.Year, .NIF = "245831720"}, "testes")
        Dim nif = NovoNif()
        ' The new NIF gets an active, accepted mandate signed a month ago, so direct debit can be
        ' collected from this client.
        Dim m As New Mandatos With {.NIF = nif, .NomeCliente = "Cliente DD " & nif, .IBAN = "PT50000201231234567890154", .BIC = "CGDIPTPL",
                                    .AutorizacaoAtiva = True, .TipoCobranca = "FRST", .EstadoEnvio = "Aceite", .DataAssinatura = Date.Today.AddMonths(-1)}
        ' The mandate is saved before the client and the invoice, which pays with ModoPag "DD".
        Call New Faturacao.API.V2.MandatosCliente(Cnn).Save(m)
        Dim msg As String = ""
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente DD " & nif}, msg)
        ' The invoice totals 27, in one line with zero VAT. It is paid by direct debit and tied to
        ' the agenda through RefIdAgenda.
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli, .ModoPag = "DD", .NifResponsavel = nif, .RefIdAgenda = ag.ID,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Referencia = "PROP", .Valor = 27D, .Quantidade = 1, .Iva = 0}}}
        ' .Dados holds the created document. Its IDdoc and Numero are used below.
        Dim fa = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(d, "", "testes").Dados
        ' The invoice goes into the agenda's sales documents, as when the agenda issues it.
        Call New Faturacao.DBASE.Services.Documentos.DocumentosVendaService().SaveDocumento(New Faturacao.DBASE.Models.Documentos.DocumentoDeVenda With {
            .ExternalIDdoc = fa.IDdoc, .NIFEntidade = nif, .NomeEntidade = cli.Nome, .CodEntidade = cli.CodEntidade, .TipoDoc = "FA", .Serie = "A",
            .Numero = fa.Numero.ToString(), .DataDocumento = Date.Today, .ValorTotal = 27, .ModoPag = "DD", .IdAgenda = ag.ID}, "testes")
        ' NovaCobranca puts the invoice into a new collection in the direct debit window. The id
        ' it returns finds that collection in the bank report and in the remittance list.
        Dim id = NovaCobranca(DebitoDirecto(), fa)
        Dim cb = DebitoDirecto()
        ' The imported bank report gives status "ACSC" to that id, which marks the line as
        ' collected.
        ImportaRelatorio(cb, RelatorioBanco(id, "ACSC", ""))
        ' The window is opened again after the import, so the remittance list shows the new state.
        cb = DebitoDirecto()
        Dim item = ItemDaRemessa(cb, id)
        ' Selecting the item and clicking the list opens the item's panel. That panel is the
        ' GrupoLinhaRemessa holding the grid of the remittance lines.
        item.Selected = True
        Clica(Campo(Of WF.ListView)(cb, "LVRemessa"))
        Dim grupo = CType(CType(item, Gizmox.WebGUI.Forms.ListViewPanelItem).Panel, Faturacao.Web.GrupoLinhaRemessa)
        Dim g = Campo(Of WF.DataGridView)(grupo, "DGListaRemessa")
        ' The current cell is set on the first line, so the receipt icon acts on that line.
        g.CurrentCell = g.Rows(0).Cells(0)
        Janelas(Of Faturacao.Web.JRecebimentos)(
            Sub(j)
                Dim p = Campo(Of WF.DataGridView)(j, "DGPendentes")
                ' The invoice is the only pending document of this new client.
                Assert.Equal(1, p.Rows.Count)
                ' Ticking the first cell selects the document that the receipt settles.
                p.Rows(0).Cells(0).Value = True
                Clica(Campo(Of WF.Control)(j, "BtGravar"))
            End Sub,
            Sub() CarregaCelula(g, Campo(Of WF.DataGridViewColumn)(grupo, "dgImgRec").Index, 0))
        ' A pending value of 0 means the receipt settled the whole 27.
        Assert.True(0D = CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", fa.IDdoc)), String.Join(" | ", _textos))
    End Sub

    ''' <summary>Minimal Excel workbook (.xlsx) with one sheet; the first row is the header.</summary>
    Private Shared Function Xlsx(nome As String, linhas As String()()) As String
        ' The file gets a fixed name in the temp folder. It is deleted first because
        ' ZipArchiveMode.Create fails if the file already exists.
        Dim f = Path.Combine(Path.GetTempPath(), nome)
        File.Delete(f)
        ' Every cell is an inline string, numbers included, so the reader sees "18,50" exactly as
        ' written.
        Dim folha As New Text.StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?><worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
        For i = 0 To linhas.Length - 1
            ' Row numbers start at 1. Cells carry no reference, so they fill the columns from left
            ' to right.
            folha.Append("<row r=""" & (i + 1) & """>")
            For Each v In linhas(i)
                ' Escape turns <, >, & and quotes into XML entities, so a value cannot break the
                ' sheet's XML.
                folha.Append("<c t=""inlineStr""><is><t>" & Security.SecurityElement.Escape(v) & "</t></is></c>")
            Next
            folha.Append("</row>")
        Next
        folha.Append("</sheetData></worksheet>")
        ' The package has five parts: the content types, the package's link to the workbook, the
        ' workbook naming its one sheet, the workbook's link to the sheet, and the sheet itself.
        Dim partes As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"},
            {"_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
            {"xl/workbook.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""Folha1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>"},
            {"xl/_rels/workbook.xml.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"},
            {"xl/worksheets/sheet1.xml", folha.ToString()}}
        Using z = IO.Compression.ZipFile.Open(f, IO.Compression.ZipArchiveMode.Create)
            For Each kv In partes
                ' StreamWriter writes UTF-8 without a byte order mark, which matches the encoding
                ' each part declares. Disposing it flushes the entry before the next entry is
                ' created.
                Using w As New StreamWriter(z.CreateEntry(kv.Key).Open())
                    w.Write(kv.Value)
                End Using
            Next
        End Using
        Return f
    End Function

    <Fact>
    Public Sub ImportaPendentesDeUmFicheiroExcel()
        ' The process number of student 1, so the imported rows match an existing student.
        Dim proc = CStr(Escalar("SELECT numeroprocesso::text FROM i_identaluno WHERE pk_identaluno = 1"))
        ' The NL count is taken before the import, because other tests may have created NL
        ' documents.
        Dim antes = CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE tipo_doc = 'NL'"))
        ' The Utilities tab is opened first, then the import tab inside it, so the
        ' ImportarPendentes control is shown and can be found.
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabUtilitarios")
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl2"), "TabImportarPendentes")
        Dim ip = Procura(Of Faturacao.Web.ImportarPendentes)(_menu)
        ' A header row and two data rows: a debit "D" of 18,50 and a credit "C" of 11,00, both
        ' with a decimal comma. The NIF is left empty.
        Dim fich = Xlsx("Pendentes.xlsx", {New String() {"Processo", "Nome", "NIF", "IVA", "Valor", "Descrição", "Tipo"},
                                         New String() {proc, "Aluno importado", "", "0", "18,50", "Saldo anterior", "D"},
                                         New String() {proc, "Aluno importado", "", "0", "11,00", "Crédito " & proc, "C"}})
        Dim dlg = Campo(Of Gizmox.WebGUI.Forms.OpenFileDialog)(ip, "OpenFileDialog1")
        dlg.FileName = fich
        ' A FicheiroEnviado is built through its non-public constructor for the file and put into
        ' the dialog's _File field. Calling the FileOk handler directly then reads the file as if
        ' the user had uploaded it.
        Dim env = GetType(Gizmox.WebGUI.Forms.OpenFileDialog.FicheiroEnviado).GetConstructors(BindingFlags.Instance Or BindingFlags.NonPublic)(0).Invoke(New Object() {fich})
        GetType(Gizmox.WebGUI.Forms.OpenFileDialog).GetField("_File", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dlg, env)
        Avisos(Sub() ip.GetType().GetMethod("OpenFileDialog1_FileOk", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ip, New Object() {dlg, New ComponentModel.CancelEventArgs()}))
        ' Both data rows of the sheet are listed.
        Assert.Equal(2, Campo(Of WF.DataGridView)(ip, "DGPendentes").Rows.Count)
        Campo(Of WF.CheckBox)(ip, "ChkSelTodos").Checked = True
        Sim(Sub() Clica(Campo(Of WF.Control)(ip, "BtGravar")))
        ' Two documents are reported as created, but the NL count grows by one, so the credit row
        ' is saved under another type. The last query finds it by its nature 'C'.
        Assert.True(CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE tipo_doc = 'NL'")) = antes + 1, String.Join(" | ", _textos))
        Assert.Contains(_textos, Function(x) x.Contains("Foram criados (2) documentos com sucesso"))
        ' The imported credit stays pending in the current account, as the debit does.
        Assert.Equal(11D, CDec(Escalar("SELECT d.valor_pendente FROM ws_documentos d JOIN ws_linhas_documento l ON l.id_doc = d.id_doc WHERE d.natureza = 'C' AND l.descricao = @p0 ORDER BY d.data_gravacao DESC LIMIT 1", "Crédito " & proc)))
    End Sub

    ''' <summary>Consultas: clicks the print icon of the map of the given type; the window T that opens is passed to acao.</summary>
    Private Sub AbreMapa(Of T As WF.Form)(tipo As Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa, acao As Action(Of T))
        ' Avisos handles any notice that appears when the Consultas tab opens.
        Avisos(Sub() Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabConsultaCC"))
        Dim lm = Procura(Of Faturacao.Web.ListaMapasCtrl)(_menu)
        Dim g = Campo(Of WF.DataGridView)(lm, "DGMapas")
        ' The row is chosen by the TipoMapa held in the InfoMapas stored in its Tag. First throws
        ' if the list has no map of that type.
        Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.InfoMapas).Tipo = tipo)
        ' The print cell of that row opens the window of type T, and acao runs on it.
        Janelas(Of T)(acao, Sub() CarregaCelula(g, Campo(Of WF.DataGridViewColumn)(lm, "dgImgImprimir").Index, linha.Index))
    End Sub

    <Fact>
    Public Sub ImprimeEExportaExtratoDeContaCorrente()
        Dim nif = NovoNif()
        ' An invoice of 44 gives the new client a document to list in the statement.
        Fatura(nif, "Responsável extrato " & nif, 44D)
        ' Old downloads are deleted, so the File.Exists checks at the end prove that this run
        ' wrote the files.
        File.Delete(Descarga("ExtratoContaCorrente.pdf"))
        File.Delete(Descarga("Extrato Conta Corrente.xls"))
        AbreMapa(Of Faturacao.Web.JExtratoContaCorrente)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.ExtratoContaCorrente,
            Sub(j)
                Campo(Of WF.Control)(j, "txtCliente").Text = nif
                Clica(Campo(Of WF.Control)(j, "BtAtualizarPesquisa"))
                Assert.True(Campo(Of WF.ListView)(j, "LVDocumentos").Items.Count > 0, String.Join(" | ", _textos))
                ' Printing with no document ticked must give the warning that the next line
                ' checks.
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
                Assert.Contains(_textos, Function(x) x.Contains("Não há registos selecionados"))
                For Each item As WF.ListViewItem In Campo(Of WF.ListView)(j, "LVDocumentos").Items
                    ' The check boxes are controls held in sub-items. Each one found is ticked,
                    ' which selects every listed document.
                    For Each chk In item.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().OfType(Of Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)().Select(Function(x) x.Control).OfType(Of WF.CheckBox)()
                        chk.Checked = True
                    Next
                Next
                ' The statement is printed to PDF, then exported to Excel. Each goes to the
                ' downloads folder under the names deleted earlier.
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
                Clica(Campo(Of WF.Control)(j, "BtExcel"))
            End Sub)
        Assert.True(File.Exists(Descarga("ExtratoContaCorrente.pdf")), String.Join(" | ", _textos))
        Assert.True(File.Exists(Descarga("Extrato Conta Corrente.xls")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImprimeRecebimentosPorMeioDePagamento()
        Dim fa = Fatura(NovoNif(), "Cliente recebimentos", 21D)
        Dim msg As String = ""
        ' A receipt for the invoice, with payment mode "NUM", series "A" and type "REC". On
        ' failure it returns Nothing and msg holds the reason, which the next assert shows.
        Dim rec = New WsFaturacaoDocumentosV2(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1)).CriaRecibo(New List(Of Documento) From {fa}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.True(rec IsNot Nothing, msg)
        File.Delete(Descarga("Recebimentos.pdf"))
        AbreMapa(Of Faturacao.Web.JOpcoesDataPeriodo)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.RecebimentosPorMeioDePagamento,
            Sub(j)
                Dim lst = Campo(Of WF.CheckedListBox)(j, "chkLstModosPagamento")
                ' Every payment mode is ticked, so the NUM receipt is included in the map.
                For i = 0 To lst.Items.Count - 1
                    lst.SetItemChecked(i, True)
                Next
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
            End Sub)
        Assert.True(File.Exists(Descarga("Recebimentos.pdf")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImprimeDocumentosEmContaCorrente()
        Fatura(NovoNif(), "Cliente docs CC", 9D)
        ' The expected file name is built from the current year, with an underscore on each side
        ' of it.
        Dim nome = "DocsEmContaCorrente_" & Date.Today.Year & "_.pdf"
        File.Delete(Descarga(nome))
        AbreMapa(Of Faturacao.Web.JOpcoesDocsEmitidos)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.DocsEmContaCorrente,
            Sub(j) Clica(Campo(Of WF.Control)(j, "BtImprimir")))
        Assert.True(File.Exists(Descarga(nome)), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImprimePendentesPorCliente()
        Dim nif = NovoNif()
        Fatura(nif, "Cliente pendentes " & nif, 16D)
        File.Delete(Descarga("ListaPendentes.pdf"))
        AbreMapa(Of Faturacao.Web.JMapaPendentes)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.DocumentosPendentes,
            Sub(j)
                ' The filter fills LVPendentes. Printing before any row is ticked must give the
                ' warning checked next.
                Clica(Campo(Of WF.Control)(j, "btFiltrar"))
                Dim lv = Campo(Of WF.ListView)(j, "LVPendentes")
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
                Assert.Contains(_textos, Function(x) x.Contains("Selecione um ou mais registos para continuar."))
                ' Each row's Tag is a DocumentosPendentes. Only the row of this NIF is ticked, and
                ' First throws if the filter did not list it.
                lv.Items.Cast(Of WF.ListViewItem)().First(Function(i) CType(i.Tag, DocumentosPendentes).Nif = nif).Checked = True
                Clica(Campo(Of WF.Control)(j, "BtImprimir"))
            End Sub)
        Assert.True(File.Exists(Descarga("ListaPendentes.pdf")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImprimeDeclaracaoAnualDeRendimentos()
        Dim nif = NovoNif()
        Dim fa = Fatura(nif, "Responsável declaração " & nif, 35D)
        Dim msg As String = ""
        ' The receipt pays the 35 invoice, and that payment is the amount the declaration must
        ' show.
        Dim rec = New WsFaturacaoDocumentosV2(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1)).CriaRecibo(New List(Of Documento) From {fa}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.True(rec IsNot Nothing, msg)
        ' A credit note that reduces another invoice is no payment: the statement lists only the receipt's 35,00.
        Dim nc As New Documento With {.TipoDocumento = "NC", .Serie = "A", .DataDoc = Date.Today, .Cliente = fa.Cliente,
                                      .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Valor = 5D, .Quantidade = 1, .IDDoc = Fatura(nif, "Responsável declaração " & nif, 20D).IDdoc}}}
        Assert.True(New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(nc, "", "testes").Success)
        File.Delete(Descarga("DeclaracaoRendimentos.pdf"))
        AbreMapa(Of Faturacao.Web.JOpcoesDeclaracaoRend)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.DeclaracaoRendimentosAnual,
            Sub(j)
                ' Applying with no client selected must give the warning checked next.
                Clica(Campo(Of WF.Control)(j, "BtAplicar"))
                Assert.Contains(_textos, Function(x) x.Contains("Não indicou o(s) Cliente(s)"))
                Dim g = Campo(Of WF.DataGridView)(j, "DGClientes")
                Dim sel = Campo(Of WF.DataGridViewColumn)(j, "dgChkSel").Index
                ' The client's row is found by the DadosCliente in its Tag, and its dgChkSel cell
                ' is ticked.
                g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, DadosCliente).Nif = nif).Cells(sel).Value = True
                Clica(Campo(Of WF.Control)(j, "BtAplicar"))
            End Sub)
        Dim texto = TextoDoPdf(Descarga("DeclaracaoRendimentos.pdf"))
        ' 40,00 would be the receipt's 35 plus the credit note's 5. Its absence shows that the
        ' note is not counted as a payment.
        Assert.True(texto.Contains("35,00") AndAlso Not texto.Contains("40,00"), texto)
    End Sub

    <Fact>
    Public Sub EnviaExtratoDeContaCorrentePorEmail()
        ' The statement goes to the e-mail of the student with an agenda (school data).
        Dim ags As New Faturacao.DBASE.Services.Agendas.AgendaService()
        ' The NIF and e-mail of student 1 come from the school's data. The final assert expects
        ' that e-mail in the message sent.
        Dim nif = CStr(Escalar("SELECT nfiscal FROM i_identaluno WHERE pk_identaluno = 1"))
        Dim email = CStr(Escalar("SELECT email FROM i_identaluno WHERE pk_identaluno = 1"))
        ' An agenda is created for student 1 only when none exists.
        If ags.GetAgendasAluno(1).Count = 0 Then ags.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda With {.IdAluno = 1, .AnoLetivo = Date.Today.Year, .NIF = nif}, "testes")
        ' The invoice goes to the student's client under the student's name; another name would make the student menu ask whether to change it.
        Fatura(nif, CStr(Escalar("SELECT nome FROM i_identaluno WHERE pk_identaluno = 1")), 14D)
        Dim recebidas As New List(Of String)
        ' The sink starts before the window opens. Stopping it in Finally ends its thread even if
        ' the window action fails.
        Dim recetor = RecetorSmtp(recebidas)
        Try
            AbreMapa(Of Faturacao.Web.JExtratoContaCorrente)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.ExtratoContaCorrente,
                Sub(j)
                    Campo(Of WF.Control)(j, "txtCliente").Text = nif
                    Clica(Campo(Of WF.Control)(j, "BtAtualizarPesquisa"))
                    For Each item As WF.ListViewItem In Campo(Of WF.ListView)(j, "LVDocumentos").Items
                        For Each chk In item.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().OfType(Of Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)().Select(Function(x) x.Control).OfType(Of WF.CheckBox)()
                            chk.Checked = True
                        Next
                    Next
                    Janelas(Of Faturacao.Web.JMapasImprimir)(
                        Sub(m)
                            ' A sender is filled in before sending.
                            Campo(Of WF.Control)(m, "txtEmailDe").Text = "escola@example.org"
                            Sim(Sub() Clica(Campo(Of WF.Control)(m, "BtEnviarEmail")))
                            ' The loop waits up to 30 seconds and stops as soon as one message
                            ' arrives. DoEvents lets the window process its queued work while the
                            ' send goes on.
                            Dim limite = Date.Now.AddSeconds(30)
                            Do While recebidas.Count = 0 AndAlso Date.Now < limite
                                WF.Application.DoEvents()
                                Threading.Thread.Sleep(50)
                            Loop
                        End Sub, Sub() Clica(Campo(Of WF.Control)(j, "BtEnviarEmail")))
                End Sub)
        Finally
            recetor.Stop()
        End Try
        ' Any received message that contains the student's e-mail passes, whether the address is
        ' in the headers or in the body.
        Assert.True(recebidas.Any(Function(m) m.Contains(email)), String.Join(" | ", _textos))
    End Sub

    ''' <summary>
    ''' Opens the current-accounts menu through the start for an Inovar user ("FormCC inovar", which shows the
    ''' Multibanco, MB Way and IBAN digital tabs) and selects the tab of the given name.
    ''' </summary>
    Private Function SeparadorInovarPagamentos(Of T As WF.Control)(nome As String) As T
        ' AbreEntrada receives the same arguments that the program's start receives and returns
        ' the form it opens.
        Dim f = CType(Host.Programa.AbreEntrada(New String() {"FormCC", "inovar"}), WF.Form)
        ' The form is shown, so that its controls are created before the search.
        f.Show()
        Dim menu = Procura(Of Faturacao.Web.MenuContasCorrentes)(f)
        Avisos(Sub() Separador(Procura(Of WF.TabControl)(menu, "TabControl1"), nome))
        ' Procura returns a control of type T found inside the menu.
        Return Procura(Of T)(menu)
    End Function

    <Fact>
    Public Sub ArranqueInovarMostraOSeparadorMultibanco()
        ' The school's administrator has no Multibanco tab; "FormCC inovar" opens it for the Inovar user.
        Assert.DoesNotContain(Procura(Of WF.TabControl)(_menu, "TabControl1").TabPages.Cast(Of WF.TabPage)(), Function(p) p.Name = "TabPage1")
        ' The tab exists only in the menu opened this way.
        Assert.NotNull(SeparadorInovarPagamentos(Of Faturacao.Web.IFTHENPAYoutros)("TabPage1"))
    End Sub

    <Fact>
    Public Sub CC14_EmiteRecibosDosPagamentosMultibanco()
        ' The series are sent first with test credentials, and the test stops here if that fails.
        Assert.True(New WsFaturacaoDocumentosV3(Nothing).ComunicarSeries(New Faturacao.API.V1.AcessoAoServico(Cnn).GetListaSeries(), "escola", "senha").Success)
        ' The school has the payment entity configured, which creates the invoice's reference.
        Dim srvMb As New Faturacao.DBASE.Services.Multibanco.ConfigMultibancoService()
        ' The configuration is made active, with the entity and subentity serialized into the
        ' model.
        Dim cfg As New Faturacao.DBASE.Models.Multibanco.ConfigMultibanco With {.Servicename = "IFTHENPAY", .Ativo = True}
        cfg.SerializeModel(New Faturacao.ExternalServices.Multibanco.IFTHENPAYConfigNew With {.Entidade = "11249", .Subentidade = "123"})
        ' Each configmultibanco row is saved as a JSON array [id, ativo, dados], or '[]' when the
        ' table is empty. Finally restores the table from this text.
        Dim original = CStr(Escalar("SELECT coalesce(json_agg(json_build_array(id, ativo, dados)), '[]')::text FROM configmultibanco"))
        srvMb.SaveConfiguracao(cfg, "testes")
        Try
            ' A payment note (NP) for a product, paid by Multibanco.
            Dim msg As String = ""
            Dim nif = NovoNif()
            Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente Multibanco"}, msg)
            Dim np = New WsFaturacaoDocumentosV3(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1)).CriaDocumento(New Documento With {.TipoDocumento = "NP", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli,
                .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "MB " & nif, .Referencia = "EXT-TRANSP", .Valor = 26D, .Quantidade = 1, .Iva = 0}}}, "", "testes")
            Assert.True(np.Success, np.Message)
            Dim fa = np.Dados
            ' CriaReferencias creates the payment reference of the document, which is read back
            ' from ws_referencias_mb.
            Assert.True(srvMb.GetService().CriaReferencias(New List(Of DocumentosHistorico) From {New DocumentosHistorico With {.Iddoc = fa.IDdoc}}, "testes", Nothing).Success)
            Dim referencia = CStr(Escalar("SELECT referencia FROM ws_referencias_mb WHERE id_doc = @p0", fa.IDdoc))
            ' The client pays at an ATM: the bank's side writes the payment into the payment entity's table.
            Escalar("INSERT INTO ws_pagamentos_mb (referencia, valor) VALUES (@p0, 26)", referencia)
            ' The menu is opened as the start opens it for this user, and the tab with the payment
            ' entity's control is selected.
            Dim mb = SeparadorInovarPagamentos(Of Faturacao.Web.IFTHENPAYoutros)("TabPage1")
            ' The dates span two years, which must give the year warning. The test then uses a
            ' range of today only.
            Campo(Of WF.DateTimePicker)(mb, "DpDataCobIni").Value = Date.Today.AddYears(-1)
            Campo(Of WF.DateTimePicker)(mb, "dpDataCobFinal").Value = Date.Today
            Avisos(Sub() Clica(Campo(Of WF.Control)(mb, "BtImportarRelatorio")))
            Assert.Contains(_textos, Function(t) t.Contains("O ano da data inicial tem que ser igual ao ano da data final"))
            Campo(Of WF.DateTimePicker)(mb, "DpDataCobIni").Value = Date.Today
            Avisos(Sub() Clica(Campo(Of WF.Control)(mb, "BtImportarRelatorio")))
            Dim g = Campo(Of WF.DataGridView)(mb, "DG")
            ' The row is found by the Referencia of the DadosMB in its Tag.
            Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.Services.DadosMB).Referencia = referencia)
            linha.Cells(Campo(Of WF.DataGridViewColumn)(mb, "dgcChecked").Index).Value = True
            ' Button1 opens the receipt window, and BtGravar saves the receipt.
            Janelas(Of Faturacao.Web.JReciboPagamentoMB)(Sub(j) Clica(Campo(Of WF.Control)(j, "BtGravar")), Sub() Clica(Campo(Of WF.Control)(mb, "Button1")))
            ' A pending value of 0 means the payment of 26 settled the note.
            Assert.True(0D = CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", fa.IDdoc)), String.Join(" | ", _textos))
            ' The invoice-receipt that settles the note is money received: the client has an income statement.
            Assert.NotNull(New Faturacao.Web.Services.MapasService().GeraMapaDeclaracaoRendimentosAnual(Date.Today, Date.Today, New List(Of String) From {cli.CodEntidade}))
            ' The VAT map counts the sale once, in the invoice-receipt: a payment note is not a tax document.
            Dim iva = New Faturacao.ExternalServices.WebServiceFaturacao.Mapas.WsFaturacaoMapasV2(Nothing).GetListaMapaIva(Date.Today, Date.Today)
            ' The VAT map has the sale in an FR and none in the NP.
            Assert.Contains(iva, Function(m) m.TipoDoc = "FR")
            Assert.DoesNotContain(iva, Function(m) m.TipoDoc = "NP")
            ' The statement credits the invoice-receipt with what it paid: nothing is owed.
            Dim extrato = New Faturacao.Services.FaturacaoService().GetContaCorrenteGeral(Cnn, nif, Date.Today, Date.Today, False, True).Single()
            ' The header balance is 0, so nothing is owed.
            Assert.Equal(0D, CDec(extrato.LinhaCabecalho.Saldo))
        Finally
            ' The school's payment service settings are left as they were.
            Escalar("DELETE FROM configmultibanco WHERE id NOT IN (SELECT (x.value->>0)::int FROM json_array_elements(@p0::json) x)", original)
            ' Rows that were not in the snapshot are deleted first. The remaining rows then get
            ' back their saved ativo and dados, matched by id.
            Escalar("UPDATE configmultibanco c SET ativo = (x.value->>1)::boolean, dados = x.value->>2 FROM json_array_elements(@p0::json) x WHERE c.id = (x.value->>0)::int", original)
        End Try
    End Sub

    <Fact>
    Public Sub CC15_ListaImprimeEExportaRecibosPagosPorMBWay()
        Dim nif = NovoNif()
        Dim fa = Fatura(nif, "Cliente MB Way " & nif, 13D)
        Dim msg As String = ""
        ' The receipt is made with payment mode "MBWAY", so the tab's listing includes it.
        Dim rec = New WsFaturacaoDocumentosV2(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1)).CriaRecibo(New List(Of Documento) From {fa}, "MBWAY", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "")
        Assert.True(rec IsNot Nothing, msg)
        File.Delete(Descarga("Documentos.xls"))
        ' The PDF name joins the NIF, "-REC", the series and the number. With series A and number
        ' 7 it is the NIF followed by "-RECA7.pdf".
        Dim pdf = Descarga(nif & "-REC" & rec.Serie & rec.Numero & ".pdf")
        File.Delete(pdf)
        Dim mbw = SeparadorInovarPagamentos(Of Faturacao.Web.CtrlDocsPagosMBway)("TabPageMBway")
        ' Export before the first refresh finds no documents and must give the warning checked
        ' next.
        Avisos(Sub() Clica(Campo(Of WF.Control)(mbw, "btExportarDados")))
        Assert.Contains(_textos, Function(t) t.Contains("Não há documentos para imprimir"))
        ' The refresh loads the documents, and the search box filters them down to this NIF.
        Avisos(Sub() Clica(Campo(Of WF.Control)(mbw, "btRefrescar")))
        Campo(Of WF.TextBox)(mbw, "txtProcurar").Text = nif
        Dim g = Campo(Of WF.DataGridView)(mbw, "DGDocumentos")
        Assert.Equal(1, g.Rows.Count)
        Dim col = Campo(Of WF.DataGridViewColumn)(mbw, "dgImgImprimir").Index
        ' The current cell is put on the print column of the only row.
        g.CurrentCell = g.Rows(0).Cells(col)
        ' Prints the receipt and also e-mails it (local SMTP sink).
        Dim recebidas As New List(Of String)
        Dim recetor = RecetorSmtp(recebidas)
        Try
            Janelas(Of Faturacao.Web.JOcoesImpressao)(
                Sub(j)
                    Dim chk = Campo(Of WF.CheckBox)(j, "ChkEnviarEmail")
                    ' Both statements belong to the single-line If. The click raises the box's
                    ' handler, then Checked is set in case the click left it unchanged.
                    If Not chk.Checked Then Clica(chk) : chk.Checked = True
                    Campo(Of WF.Control)(j, "TxtDE").Text = "escola@example.org"
                    Campo(Of WF.Control)(j, "TxtPara").Text = "pais.mbway@example.org"
                    Clica(Campo(Of WF.Control)(j, "BtImprimir"))
                End Sub,
                Sub() GetType(WF.DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, New Object() {New WF.DataGridViewCellEventArgs(col, 0)}))
        Finally
            recetor.Stop()
        End Try
        ' Export now finds the receipt and writes Documentos.xls.
        Avisos(Sub() Clica(Campo(Of WF.Control)(mbw, "btExportarDados")))
        Assert.True(File.Exists(pdf), String.Join(" | ", _textos))
        Assert.True(recebidas.Any(Function(m) m.Contains("pais.mbway@example.org")), String.Join(" | ", _textos))
        Assert.True(File.Exists(Descarga("Documentos.xls")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub CC16_ConciliaExtratoIbanDigitalEEmiteRecibos()
        ' The series are sent first, and the test stops here if that fails.
        Assert.True(New WsFaturacaoDocumentosV3(Nothing).ComunicarSeries(New Faturacao.API.V1.AcessoAoServico(Cnn).GetListaSeries(), "escola", "senha").Success)
        Dim nif = NovoNif()
        Dim fa = Fatura(nif, "Cliente IBAN " & nif, 20D)
        File.Delete(Descarga("MontanteRestante.xlsx"))
        Dim ib = SeparadorInovarPagamentos(Of Faturacao.Web.CtrIBANdigital)("TabPageIbanDigital")
        ' The dates span two years, which must give the year warning. The test then uses a range
        ' of today only.
        Campo(Of WF.DateTimePicker)(ib, "DpDataInicio").Value = Date.Today.AddYears(-1)
        Campo(Of WF.DateTimePicker)(ib, "dpDataFinal").Value = Date.Today
        Avisos(Sub() Clica(Campo(Of WF.Control)(ib, "BtCarregarPagamentos")))
        Assert.Contains(_textos, Function(t) t.Contains("O ano da data inicial tem que ser igual ao ano da data final"))
        Campo(Of WF.DateTimePicker)(ib, "DpDataInicio").Value = Date.Today
        ' The bank statement (.xlsx): the client's transfer (with the NIF in the description) and one that matches no document.
        Dim hoje = Date.Today.ToString("yyyy-MM-dd")
        ' The first transfer has the NIF in its description, which lets the window match it to the
        ' invoice of 20. The second transfer matches no document.
        Dim extrato = Xlsx("Extrato.xlsx", {New String() {"Data Lançamento", "Descrição", "Montante"},
                                            New String() {hoje, "TRF " & nif & " PROPINA", "20"},
                                            New String() {hoje, "TRF SEM REFERENCIA", "15"}})
        Dim dlg = Campo(Of Gizmox.WebGUI.Forms.OpenFileDialog)(ib, "OpenFileDialog1")
        ' A .txt file of the same name is uploaded first and must give the format error. The .xlsx
        ' follows. The text "x" only makes the .txt file exist.
        For Each fich In {Path.ChangeExtension(extrato, ".txt"), extrato}
            If Not File.Exists(fich) Then File.WriteAllText(fich, "x")
            dlg.FileName = fich
            Dim env = GetType(Gizmox.WebGUI.Forms.OpenFileDialog.FicheiroEnviado).GetConstructors(BindingFlags.Instance Or BindingFlags.NonPublic)(0).Invoke(New Object() {fich})
            GetType(Gizmox.WebGUI.Forms.OpenFileDialog).GetField("_File", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dlg, env)
            Avisos(Sub() ib.GetType().GetMethod("OpenFileDialog1_FileOk", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ib, New Object() {dlg, New ComponentModel.CancelEventArgs()}))
        Next
        Assert.Contains(_textos, Function(t) t.Contains("O formato do ficheiro não é válido. Só é permitido ficheiros excel (.xlsx)"))
        Dim g = Campo(Of WF.DataGridView)(ib, "DG")
        ' Both transfers are listed, the matched one and the unmatched one.
        Assert.Equal(2, g.Rows.Count)
        ' The matched row is found by the IDDocumento of the DadosMB in its Tag.
        Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.Services.DadosMB).IDDocumento = fa.IDdoc)
        linha.Cells(Campo(Of WF.DataGridViewColumn)(ib, "dgcChecked").Index).Value = True
        ' iva sums the taxable amount plus VAT over today's VAT map. It runs before and after the
        ' receipts are created, to compare the two totals.
        Dim iva = Function() New Faturacao.ExternalServices.WebServiceFaturacao.Mapas.WsFaturacaoMapasV2(Nothing).GetListaMapaIva(Date.Today, Date.Today).Sum(Function(m) m.Incidencia + m.ValorIva)
        Dim vendas = iva()
        ' btCriarRecibos opens the receipt window, and BtGravar saves the receipt.
        Janelas(Of Faturacao.Web.JReciboPagamentoMB)(Sub(j) Clica(Campo(Of WF.Control)(j, "BtGravar")), Sub() Clica(Campo(Of WF.Control)(ib, "btCriarRecibos")))
        Assert.True(0D = CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", fa.IDdoc)), String.Join(" | ", _textos))
        Assert.True(File.Exists(Descarga("MontanteRestante.xlsx")), String.Join(" | ", _textos))
        ' Only the unmatched transfer stays in the grid.
        Assert.Equal(1, g.Rows.Count)
        ' The invoice-receipt (FR) that pays the invoice is a payment, as a receipt is: the VAT map keeps the invoice's sale
        ' once, and the SAF-T has the FR among the payments, not the sales.
        Assert.Equal(vendas, iva())
        ' The document that settled the invoice is found through ws_liquidacoes. It is written as
        ' type, series and number, in the same form the SAF-T uses.
        Dim fr = CStr(Escalar("SELECT r.tipo_doc || ' ' || r.serie || '/' || r.numero FROM ws_liquidacoes l JOIN ws_documentos r ON r.id_doc = l.id_recibo WHERE l.id_doc = @p0", fa.IDdoc))
        ' The SAF-T for today is decoded from bytes as UTF-8.
        Dim xml = Text.Encoding.UTF8.GetString(New WsFaturacaoDocumentosV3(Nothing).CriarSAFT(Date.Today, Date.Today, 0, "", "", True))
        Assert.DoesNotContain("<InvoiceNo>" & fr & "</InvoiceNo>", xml)
        Assert.Contains("<PaymentRefNo>" & fr & "</PaymentRefNo>", xml)
    End Sub

End Class
