' Tests of the jobs of the current accounts menu (FormCC / MenuContasCorrentes), opened by the start as the
' school's program opens them, on the local PostgreSQL database. Modal windows the screens open are handled
' as they appear.
Imports System.IO
Imports System.Reflection
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Xunit
Imports WF = System.Windows.Forms

Partial Public Class ContasCorrentesTests
    Implements IDisposable

    ''' <summary>
    ''' Shared by every test instance; direct SQL (Escalar) and the APIs built with Cnn use it, so
    ''' the asserts read the same database the screens write to.
    ''' </summary>
    Private Shared ReadOnly Cnn As String = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
    ''' <summary>
    ''' Every test starts its navigation (tabs, screens, buttons) from this menu, found inside the
    ''' opened FormCC window.
    ''' </summary>
    Private ReadOnly _menu As Faturacao.Web.MenuContasCorrentes
    ''' <summary>
    ''' The test's own window: Janelas never treats it as a modal window to close, and Dispose
    ''' closes it after each test.
    ''' </summary>
    Private ReadOnly _janela As WF.Form
    ''' <summary>
    ''' Collects the text of each warning window Janelas closes and of each exception an acao
    ''' throws. Tests assert on it, or join it into failure messages so a failed assert shows what
    ''' the screens said.
    ''' </summary>
    Private ReadOnly _textos As New List(Of String)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own context, a freshly
    ''' opened FormCC and an empty _textos. The context is created before AbreEntrada opens the
    ''' entry.
    ''' </summary>
    Public Sub New()
        Host.Programa.CriaContexto()
        Dim ecra = Host.Programa.AbreEntrada(New String() {"FormCC"})
        _janela = TryCast(ecra, WF.Form)
        _janela.Show()
        _menu = Procura(Of Faturacao.Web.MenuContasCorrentes)(_janela)
    End Sub

    ''' <summary>
    ''' Runs after each test, because xUnit disposes the test class instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _janela.Close()
    End Sub

#Region "Ajudas"

    ''' <summary>
    ''' Calls the grid's protected OnCellContentClick through reflection. This raises
    ''' CellContentClick for cell (coluna, linha) as a click on the cell's content would, with no
    ''' mouse event; image columns such as remove and delete are driven this way.
    ''' </summary>
    Private Shared Sub CarregaCelula(grelha As WF.DataGridView, coluna As Integer, linha As Integer)
        GetType(WF.DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    ''' <summary>
    ''' Selects the tab page whose Name equals nome, and First throws when no page has it. DoEvents
    ''' then processes the pending messages, so the work started by the tab change is done before
    ''' the caller reads the tab's controls.
    ''' </summary>
    Private Sub Separador(tabs As WF.TabControl, nome As String)
        tabs.SelectedTab = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(p) p.Name = nome)
        WF.Application.DoEvents()
    End Sub

    ''' <summary>Depth of the innermost Janelas call: only it handles the windows that open.</summary>
    Private _nivel As Integer

    ''' <summary>
    ''' While it runs, each modal window that opens is passed to acao (if it is of type T) and closed;
    ''' the text of the others (warnings) goes to _textos and they are closed. acao runs outside the timer
    ''' (BeginInvoke), so that the windows it opens itself are handled too.
    ''' </summary>
    Private Sub Janelas(Of T As WF.Form)(acao As Action(Of T), corre As Action)
        ' Each call takes the next depth and keeps it in meu. The tick handler acts only while
        ' _nivel equals meu, so when an acao starts its own Janelas, this timer pauses until the
        ' inner call returns and decrements _nivel.
        _nivel += 1
        Dim meu = _nivel
        ' Captured on the calling thread so the delegate posted with BeginInvoke can restore it
        ' before acao runs.
        Dim ctx = System.Web.HttpContext.Current
        ' Forms already open when the call starts are marked as handled, so only windows that
        ' appear later are passed to acao or closed.
        Dim tratadas As New HashSet(Of WF.Form)(WF.Application.OpenForms.Cast(Of WF.Form)())
        ' A Windows Forms timer ticks on the UI thread, and only while messages are pumped, such
        ' as inside the modal loop of a window that corre opened.
        Dim tm As New WF.Timer With {.Interval = 50}
        AddHandler tm.Tick,
            Sub()
                If _nivel <> meu Then Return
                ' ToList copies OpenForms first, because closing forms inside the loop changes
                ' that collection.
                For Each f In WF.Application.OpenForms.Cast(Of WF.Form)().ToList()
                    ' Skips the main window, hidden and non-modal forms, and forms already
                    ' handled. A modal form is therefore dealt with once, unless it is a progress
                    ' bar.
                    If f Is _janela OrElse Not f.Visible OrElse Not f.Modal OrElse tratadas.Contains(f) Then Continue For
                    tratadas.Add(f)
                    ' With acao Nothing (Avisos), a form of type T falls through to the
                    ' progress-bar check and the warning branch like any other.
                    If TypeOf f Is T AndAlso acao IsNot Nothing Then
                        Dim janela = f
                        ' acao is posted with BeginInvoke instead of called here, so it runs after
                        ' this Tick returns; a modal window it opens then runs its own loop, in
                        ' which the timers keep ticking and the nested windows get handled.
                        f.BeginInvoke(New Action(
                            Sub()
                                System.Web.HttpContext.Current = ctx
                                Try
                                    acao(CType(janela, T))
                                Catch ex As Exception
                                    ' An exception in acao, for example First finding no row,
                                    ' doesn't reach the message loop; its text goes to _textos,
                                    ' where the asserts' messages show it.
                                    _textos.Add(ex.ToString())
                                End Try
                                ' Closed after acao unless acao already closed or disposed it, for
                                ' instance by clicking a button that closes the window.
                                If Not janela.IsDisposed AndAlso janela.Visible Then janela.Close()
                            End Sub))
                        ' Skips the close below; T windows are closed inside the posted delegate.
                        Continue For
                    ElseIf TypeOf f Is TaskBarEx.FrmProgressBar Then
                        ' Removed from tratadas, so a progress bar is looked at again on every
                        ' tick but is never recorded or closed.
                        tratadas.Remove(f)
                        Continue For
                    Else
                        ' Any other modal window counts as a warning: its text is recorded and the
                        ' window is closed just below.
                        _textos.Add(TextoDe(f))
                    End If
                    If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                Next
            End Sub
        ' Started before corre, so windows that corre opens are caught.
        tm.Start()
        Try
            corre()
        Finally
            ' Stopping the timer and decrementing _nivel in Finally means an exception in corre
            ' still stops this timer and hands handling back to an enclosing Janelas.
            tm.Stop()
            _nivel -= 1
        End Try
    End Sub

    ''' <summary>
    ''' Janelas with no acao: each modal window that opens while corre runs is recorded in _textos
    ''' and closed, so warnings don't block the test.
    ''' </summary>
    Private Sub Avisos(corre As Action)
        Janelas(Of WF.Form)(Nothing, corre)
    End Sub

    ''' <summary>
    ''' Full path of file nome in the folder Descargas.Pasta() returns; tests delete and check
    ''' downloaded files there.
    ''' </summary>
    Private Shared Function Descarga(nome As String) As String
        Return Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), nome)
    End Function

    Private Shared Function Escalar(sql As String, ParamArray valores() As Object) As Object
        Using c As New Npgsql.NpgsqlConnection(Cnn)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand(sql, c)
                For i = 0 To valores.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, valores(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>A valid, new Portuguese NIF (right check digit), for a client of this test only.</summary>
    Friend Shared Function NovoNif() As String
        ' Seeded from a new Guid's hash, so calls made at the same instant still draw different
        ' numbers.
        Dim r As New Random(Guid.NewGuid().GetHashCode())
        ' Eight digits: "2" followed by a number in 1000000..9999998, since Next's upper bound is
        ' exclusive.
        Dim b = "2" & r.Next(1000000, 9999999).ToString()
        Dim soma = 0
        ' The eight digits are weighted 9 down to 2. For example, "21234567" gives
        ' 2*9+1*8+2*7+3*6+4*5+5*4+6*3+7*2 = 130.
        For i = 0 To 7
            soma += CInt(b(i).ToString()) * (9 - i)
        Next
        ' The check digit is 11 minus the sum mod 11. For 130, 130 mod 11 = 9, so d = 2 and the
        ' NIF is "212345672". Remainders 0 and 1 give 11 and 10, and both map to 0.
        Dim d = 11 - (soma Mod 11)
        If d >= 10 Then d = 0
        Return b & d
    End Function

    ''' <summary>Issues an invoice dated today in the invoicing program for the given NIF.</summary>
    Friend Shared Function Fatura(nif As String, nome As String, valor As Decimal) As Documento
        Dim msg As String = ""
        ' The client is saved first, so the invoice's Cliente is the record the service returns
        ' for this NIF; msg receives the service's message.
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = nome}, msg)
        ' One line with quantity 1 and zero VAT, so the invoice total and its pending amount both
        ' equal valor.
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Referencia = "PROP", .Valor = valor, .Quantidade = 1, .Iva = 0}}}
        Dim r = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(d, "", "testes")
        ' The assert's message is the service's own message, so a refused document shows why it
        ' was refused.
        Assert.True(r.Success, r.Message)
        Return r.Dados
    End Function

    ''' <summary>Current account operations: picks the client with "..." (JListaClientes) as the user does.</summary>
    Private Function EscolheCliente(nif As String) As Faturacao.Web.OperacoesContaCorrente
        ' Found before the list opens, because corre needs this control's BtProcCliente button.
        Dim op = Procura(Of Faturacao.Web.OperacoesContaCorrente)(_menu)
        Janelas(Of Faturacao.Web.JListaClientes)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DGClientes")
                ' Rows carry DadosCliente in Tag. If no row has the NIF, First throws inside acao;
                ' the error is recorded in _textos and the list is closed.
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(x) CType(x.Tag, DadosCliente).Nif = nif)
                ' Setting CurrentCell selects the row that the apply button takes, as a click on
                ' the row would.
                g.CurrentCell = linha.Cells(1)
                Clica(Campo(Of WF.Control)(j, "BtAplicar"))
            End Sub, Sub() Clica(Campo(Of WF.Control)(op, "BtProcCliente")))
        Return op
    End Function


    ''' <summary>Answers "Sim" to the questions (MyYesOrNoMessageBox) while it runs; other warnings go to _textos.</summary>
    Private Sub Sim(corre As Action)
        ' Every MyYesOrNoMessageBox that opens while corre runs gets btnSim clicked; other modal
        ' windows are recorded and closed.
        Janelas(Of Faturacao.Web.MyYesOrNoMessageBox)(Sub(j) Clica(Campo(Of WF.Control)(j, "btnSim")), corre)
    End Sub

    ''' <summary>Invoice to be paid by direct debit, with the client's active mandate (saved through the mandates API).</summary>
    Private Shared Function FaturaDD(nif As String, valor As Decimal, Optional bic As String = "CGDIPTPL") As Documento
        ' Active mandate signed a month ago. bic defaults to a BIC and can be passed as "" to
        ' store a mandate without one.
        Dim m As New Mandatos With {.NIF = nif, .NomeCliente = "Cliente DD " & nif, .IBAN = "PT50000201231234567890154", .BIC = bic,
                                    .AutorizacaoAtiva = True, .TipoCobranca = "FRST", .EstadoEnvio = "Aceite", .DataAssinatura = Date.Today.AddMonths(-1)}
        Dim api As New Faturacao.API.V2.MandatosCliente(Cnn)
        m = api.Save(m)
        Dim msg As String = ""
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente DD " & nif}, msg)
        ' The invoice carries paying mode "DD" and, as responsible, the same NIF the mandate was
        ' saved with.
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli, .ModoPag = "DD", .NifResponsavel = nif,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Referencia = "PROP", .Valor = valor, .Quantidade = 1, .Iva = 0}}}
        Dim r = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(d, "", "testes")
        Assert.True(r.Success, r.Message)
        Return r.Dados
    End Function

    ''' <summary>Débito Directo: opens the tab and returns the collections screen.</summary>
    Private Function DebitoDirecto() As Faturacao.Web.CobrancasBancarias
        ' TabDD of TabControl1 is selected first, so the collections screen returned is the one on
        ' the visible tab. Tests call this again before reading the list.
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabDD")
        Return Procura(Of Faturacao.Web.CobrancasBancarias)(_menu)
    End Function

    ''' <summary>When set, NovaCobranca first ticks "Mostrar documentos 1º envio", so the documents must be listed by it.</summary>
    Private _primeiroEnvio As Boolean

    ''' <summary>Creates the collection (JCriarRemBancariaDocs) of the given documents, as the user does, and returns the collection id.</summary>
    Private Function NovaCobranca(cb As Faturacao.Web.CobrancasBancarias, ParamArray docs() As Documento) As Integer
        ' corre clicks btNovasCobrancas on cb; acao fills in the JCriarRemBancariaDocs window that
        ' the click opens.
        Janelas(Of Faturacao.Web.JCriarRemBancariaDocs)(
            Sub(j)
                If _primeiroEnvio Then
                    ' Only with _primeiroEnvio set, the filter box is ticked with the window
                    ' active and the box focused, the state a user's click leaves.
                    Dim chk = Campo(Of WF.CheckBox)(j, "chkFiltrarFRST")
                    j.Activate()
                    chk.Focus()
                    chk.Checked = True
                End If
                Dim g = Campo(Of WF.DataGridView)(j, "DGListaDocumentos")
                Dim usar = Campo(Of WF.DataGridViewColumn)(j, "dgChkUsar").Index
                For Each doc In docs
                    ' Each document's row is found through its Tag IDdoc. FirstOrDefault lets the
                    ' assert below fail with a message instead of an exception.
                    Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().FirstOrDefault(Function(x) CType(x.Tag, Documento).IDdoc = doc.IDdoc)
                    ' When a row is missing, the message lists every row as its cells' formatted
                    ' values joined by ";", with rows joined by " / ".
                    Assert.True(linha IsNot Nothing, String.Join(" / ", g.Rows.Cast(Of WF.DataGridViewRow)().Select(Function(x) String.Join(";", x.Cells.Cast(Of WF.DataGridViewCell)().Select(Function(c) CStr(c.FormattedValue))))))
                    ' A read-only tick marks a row that can't be used, reported as a line without
                    ' a mandate.
                    Assert.False(linha.Cells(usar).ReadOnly, "linha sem mandato")
                    linha.Cells(usar).Value = True
                Next
                Campo(Of WF.DateTimePicker)(j, "dtDataNovaCobranca").Value = Date.Today.AddDays(14)
                ' Create is clicked under Sim, so its confirmation is answered yes; this nested
                ' Janelas pauses the outer timer until it returns.
                Sim(Sub() Clica(Campo(Of WF.Control)(j, "BtCriarCobranca")))
            End Sub, Sub() Clica(Campo(Of WF.Control)(cb, "btNovasCobrancas")))
        ' The id comes from the database: the highest idremessa among lines whose origin is the
        ' first document.
        Dim id = Escalar("SELECT max(idremessa) FROM linhasremessa WHERE iddocorig = @p0", docs(0).IDdoc)
        ' With no such line, max() returns DBNull, and the message shows what the windows said.
        Assert.True(id IsNot Nothing AndAlso Not IsDBNull(id), String.Join(" | ", _textos))
        Return CInt(id)
    End Function

    ''' <summary>The row of the collections list (LVRemessa) for the given collection.</summary>
    Private Shared Function ItemDaRemessa(cb As Faturacao.Web.CobrancasBancarias, id As Integer) As WF.ListViewItem
        Dim lv = Campo(Of WF.ListView)(cb, "LVRemessa")
        ' Rows carry a RemessaBancaria in Tag; First throws when the collection isn't listed.
        Return lv.Items.Cast(Of WF.ListViewItem)().First(Function(i) CType(i.Tag, Faturacao.RemessaBancaria).Id = id)
    End Function

    ''' <summary>The controls (buttons, boxes) the collection row shows in its columns.</summary>
    Private Shared Function ControlosDoItem(item As WF.ListViewItem) As List(Of WF.Control)
        ' Keeps only the subitems that host a control, in column order.
        Return item.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().OfType(Of Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)().
            Select(Function(s) s.Control).ToList()
    End Function

    ''' <summary>The SEPA file (pain.008) generated for the collection.</summary>
    Private Shared Function XmlSepa(idRemessa As Integer) As String
        ' The latest file generated for the collection, by highest id.
        Return CStr(Escalar("SELECT xml FROM ficheiros_sepa_gerados WHERE id_remessa = @p0 ORDER BY id DESC LIMIT 1", idRemessa))
    End Function

    ''' <summary>
    ''' The bank's return report (pain.002 in a zip) for the collection: one transaction per EndToEndId of its SEPA file,
    ''' with the status estado(EndToEndId) gives ("ACSC" accepted, "RJCT/AM04" rejected with the reason).
    ''' </summary>
    Private Shared Function RelatorioBanco(idRemessa As Integer, estado As Func(Of String, String)) As String
        ' msg_id of the same latest SEPA file; the report quotes it as OrgnlMsgId so that it
        ' refers to that file.
        Dim msgId = CStr(Escalar("SELECT msg_id FROM ficheiros_sepa_gerados WHERE id_remessa = @p0 ORDER BY id DESC LIMIT 1", idRemessa))
        Dim txs = ""
        ' Each EndToEndId in the SEPA file becomes one transaction of the report, in the file's
        ' order.
        For Each e2e As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(XmlSepa(idRemessa), "<EndToEndId>([^<]*)</EndToEndId>")
            ' estado returns "STATUS" or "STATUS/REASON"; for example, "RJCT/AM04" splits into
            ' "RJCT" and "AM04".
            Dim st = estado(e2e.Groups(1).Value).Split("/"c)
            ' With one part, no reason element is written; with two, the second part becomes the
            ' reason code.
            Dim rsn = If(st.Length = 1, "", "<StsRsnInf><Rsn><Cd>" & st(1) & "</Cd></Rsn></StsRsnInf>")
            txs &= "<TxInfAndSts><OrgnlEndToEndId>" & e2e.Groups(1).Value & "</OrgnlEndToEndId><TxSts>" & st(0) & "</TxSts>" & rsn & "</TxInfAndSts>"
        Next
        ' The group status is always PART and the original message name is always pain.008.001.02,
        ' whatever statuses the transactions get.
        Dim rel = "<?xml version=""1.0"" encoding=""UTF-8""?><Document xmlns=""urn:iso:std:iso:20022:tech:xsd:pain.002.001.03""><CstmrPmtStsRpt>" &
                  "<GrpHdr><MsgId>RET1</MsgId></GrpHdr><OrgnlGrpInfAndSts><OrgnlMsgId>" & msgId & "</OrgnlMsgId><OrgnlMsgNmId>pain.008.001.02</OrgnlMsgNmId>" &
                  "<GrpSts>PART</GrpSts></OrgnlGrpInfAndSts><OrgnlPmtInfAndSts>" & txs & "</OrgnlPmtInfAndSts></CstmrPmtStsRpt></Document>"
        ' Named after the collection, in the temp folder. An old file is deleted first, because
        ' ZipFile.Open in Create mode fails when the file already exists; File.Delete ignores a
        ' missing file.
        Dim zip = Path.Combine(Path.GetTempPath(), "retorno" & idRemessa & ".zip")
        File.Delete(zip)
        Using z = IO.Compression.ZipFile.Open(zip, IO.Compression.ZipArchiveMode.Create)
            ' The archive holds one entry, relatorio.xml; the Usings flush the writer and close
            ' the archive before the path is returned.
            Using w As New StreamWriter(z.CreateEntry("relatorio.xml").Open())
                w.Write(rel)
            End Using
        End Using
        Return zip
    End Function

    ''' <summary>The bank's return report with the same status (and reason) for every transaction of the collection.</summary>
    Private Shared Function RelatorioBanco(idRemessa As Integer, estadoTx As String, motivo As String) As String
        ' With motivo "" every transaction gets estadoTx alone; otherwise it gets
        ' "estadoTx/motivo", so ("RJCT", "AM04") becomes "RJCT/AM04".
        Return RelatorioBanco(idRemessa, Function(e2e) If(motivo = "", estadoTx, estadoTx & "/" & motivo))
    End Function

    ''' <summary>Importar relatórios: the file chosen in the open-file dialog is the given one.</summary>
    Private Sub ImportaRelatorio(cb As Faturacao.Web.CobrancasBancarias, ficheiro As String)
        ' Nothing is uploaded. The dialog's file is built through its non-public constructor and
        ' stored in the private _File field, then the screen's OpenFileDialog1_FileOk is invoked
        ' directly with the dialog as sender, under Avisos so its warnings are recorded.
        Dim dlg = Campo(Of Gizmox.WebGUI.Forms.OpenFileDialog)(cb, "OpenFileDialog1")
        dlg.FileName = ficheiro
        Dim env = GetType(Gizmox.WebGUI.Forms.OpenFileDialog.FicheiroEnviado).GetConstructors(BindingFlags.Instance Or BindingFlags.NonPublic)(0).Invoke(New Object() {ficheiro})
        GetType(Gizmox.WebGUI.Forms.OpenFileDialog).GetField("_File", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dlg, env)
        Avisos(Sub() cb.GetType().GetMethod("OpenFileDialog1_FileOk", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cb, New Object() {dlg, New ComponentModel.CancelEventArgs()}))
    End Sub

    Private Shared Function DadosRemessa(id As Integer) As String
        ' The collection's dados text; tests look in it for fragments such as
        ' "TotalmenteRejeitada":true.
        Return CStr(Escalar("SELECT dados FROM remessasbanco WHERE id = @p0", id))
    End Function

    ''' <summary>"Recibos" (JReciboPagamentoEmMassa): issues the receipt of the given document; returns the documents the screen offered.</summary>
    Private Function Recibos(cb As Faturacao.Web.CobrancasBancarias, doc As Documento) As List(Of String)
        ' Every row's Iddoc is recorded before ticking, so the caller can check which documents
        ' the screen offered.
        Dim propostos As New List(Of String)
        Janelas(Of Faturacao.Web.JReciboPagamentoEmMassa)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DG")
                Dim sel = Campo(Of WF.DataGridViewColumn)(j, "dgChkSel").Index
                For Each r As WF.DataGridViewRow In g.Rows
                    propostos.Add(CType(r.Tag, DocumentosHistorico).Iddoc)
                    ' Ticks only the row of doc and unticks every other row.
                    r.Cells(sel).Value = (CType(r.Tag, DocumentosHistorico).Iddoc = doc.IDdoc)
                Next
                Clica(Campo(Of WF.Control)(j, "BtGravar"))
            End Sub, Sub() Clica(Campo(Of WF.Control)(cb, "btRecibos")))
        Return propostos
    End Function

    ''' <summary>
    ''' From the start, as the school does it: student 2's monthly fee is paid by two new guardians (60% and 40%), clients of
    ''' the invoicing program with an active mandate and a valid IBAN; a plan with it is applied to the agenda and its lines are
    ''' invoiced in Vendas > Processamento (JDadosFaturar: invoice FA, series A). Returns the invoices, in the guardians' order.
    ''' </summary>
    Private Function FaturasDDDaAgenda(resps As List(Of Responsavel), ByRef plano As Faturacao.DBASE.Models.Planos.PlanoPagamento) As List(Of Documento)
        ' The school year as an integer; the invoicing date is September 1 of that year.
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        ' Find returns Nothing when no article has reference MENSALIDADE, and art.Id below then
        ' throws.
        Dim art = New Faturacao.API.V1.ArtigosServicos(Cnn).Get().Find(Function(a) a.Referencia = "MENSALIDADE")
        Dim dataFat As New Date(ano, 9, 1)
        ' Six hex characters of a Guid make the plan's name unique per run. The plan has one line
        ' of 100, expected on dataFat and applicable for two years.
        plano = New Faturacao.DBASE.Models.Planos.PlanoPagamento(0, "Plano débito direto " & Guid.NewGuid().ToString("N").Substring(0, 6), ano, New List(Of Faturacao.DBASE.Models.Planos.LinhasPlano) From {
            New Faturacao.DBASE.Models.Planos.LinhasPlano With {.IdProduto = art.Id, .NomeProduto = art.Descricao, .Referencia = art.Referencia, .Descricao = "Mensalidade 09/" & ano,
                                                               .DataFaturacaoEsperada = dataFat, .AplicavelAte = dataFat.AddYears(2), .PrSD = 100, .Valor = 100}})
        ' Saved before the guardians so AplicarPlano can use plano.Id. plano is ByRef, so the
        ' caller holds it for cleanup even if a later step fails.
        Call New Faturacao.API.V1.PlanosDePagamento(Cnn).Save(plano)
        Dim ibans = {"PT50000201231234567890154", "PT50003500010000123456764"}
        For i = 0 To 1
            Dim nif = NovoNif()
            ' Contributions of 60% and 40% split the line's 100, which is why the test later
            ' expects amounts of 60 and 40.
            Dim r As New Responsavel With {.IdAluno = 2, .NomeResponsavel = "Responsável DD " & nif, .Nif = nif, .NIFfaturacao = nif, .CodEntidade = nif, .Parentesco = "Pai",
                                           .ContribuicaoPerc = {60, 40}(i), .IdsProdutos = New List(Of Integer) From {art.Id}}
            Call New Faturacao.API.V1.ResponsaveisFinanceiros(Cnn).Save(r, "testes")
            ' Added as soon as it is saved, so the caller's Finally deletes it even if a later
            ' step fails.
            resps.Add(r)
            Call New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = r.NomeResponsavel}, "")
            ' A recurring-type mandate with send state FRST, linked to student 2 and to the
            ' guardian just saved.
            Call New Faturacao.API.V2.MandatosCliente(Cnn).Save(New Mandatos With {.NIF = nif, .NomeCliente = r.NomeResponsavel, .IBAN = ibans(i), .BIC = "CGDIPTPL", .IdAluno = 2, .IdResponsavel = r.Id,
                                                                                 .AutorizacaoAtiva = True, .TipoCobranca = "RCUR", .EstadoEnvio = "FRST", .DataAssinatura = Date.Today.AddMonths(-1)})
        Next
        ' Applies the plan to student 2's agenda for the year, with the student's NFiscal read
        ' from I_IdentAluno.
        Call New Faturacao.DBASE.Services.Agendas.AgendaService().AplicarPlano(plano.Id, 2, ano, Date.Now, CStr(Escalar("SELECT NFiscal FROM I_IdentAluno WHERE PK_IdentAluno = 2")),
                                                                             False, True, Cnn, "testes", New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1))
        ' A separate FormVendas window, closed in the Finally below even if processing fails.
        Dim vendas = CType(Host.Programa.AbreEntrada(New String() {"FormVendas"}), WF.Form)
        vendas.Show()
        Try
            Dim proc = Procura(Of Faturacao.Web.ProcessarDocumentos)(vendas)
            ' Start and end are the same day, so the search covers only lines expected on
            ' September 1.
            Procura(Of WF.DateTimePicker)(proc, "DpDataInicio").Value = dataFat
            Procura(Of WF.DateTimePicker)(proc, "DpDataFim").Value = dataFat
            ' The search runs under Avisos, so any warning it shows is recorded and closed.
            Avisos(Sub() Clica(Procura(Of WF.Button)(proc, "BtAtualizarPesquisa")))
            For Each linha As WF.DataGridViewRow In Procura(Of WF.DataGridView)(proc, "DGDocumentosProcessar").Rows
                ' Only rows whose agenda line belongs to one of the new guardians are ticked; rows
                ' without a Tag, and lines of other guardians, stay unticked. IdResponsavel is
                ' read late-bound from the object Campo returns for LinhaAgenda.
                linha.Cells("dgChkProcessar").Value = linha.Tag IsNot Nothing AndAlso resps.Exists(Function(r) r.Id = CInt(Campo(Of Object)(linha.Tag, "LinhaAgenda").IdResponsavel))
            Next
            Janelas(Of Faturacao.Web.JDadosFaturar)(
                Sub(j)
                    ' FindString picks the first item whose text starts with "A". Invoicing is
                    ' then confirmed under Sim.
                    Dim series = Procura(Of WF.ComboBox)(j, "cmbSerie")
                    j.Activate()
                    series.Focus()
                    series.SelectedIndex = series.FindString("A")
                    Sim(Sub() Clica(Procura(Of WF.Button)(j, "BtFaturar")))
                End Sub, Sub() Clica(Procura(Of WF.Button)(proc, "btProcessar")))
        Finally
            vendas.Close()
        End Try
        Dim fas As New List(Of Documento)
        For Each r In resps
            ' Looked up by each guardian's NIF; NovoNif made the NIFs fresh, so the invoice found
            ' is this run's.
            Dim idDoc = Escalar("SELECT id_doc FROM ws_documentos WHERE nif = @p0 AND tipo_doc = 'FA'", r.Nif)
            Assert.True(idDoc IsNot Nothing, String.Join(" | ", _textos))
            ' An invoice generated from the agenda must carry direct debit as its paying mode.
            Assert.Equal("DD", CStr(Escalar("SELECT modo_pag FROM ws_documentos WHERE id_doc = @p0", idDoc)))
            ' Only IDdoc and Numero are filled; callers build the references "FA A/<Numero>" from
            ' them.
            fas.Add(New Documento With {.IDdoc = CStr(idDoc), .Numero = CInt(Escalar("SELECT numero FROM ws_documentos WHERE id_doc = @p0", idDoc))})
        Next
        Return fas
    End Function

#End Region

    <Fact>
    Public Sub RegularizaPendentesDoClienteComRecibo()
        Dim nif = NovoNif()
        ' An invoice of 50 for a fresh client.
        Dim fa = Fatura(nif, "Cliente CC recibo", 50D)
        ' Stored as one-off sales are (Vendas (Outros)): a sales document with no agenda.
        Call New Faturacao.DBASE.Services.Documentos.DocumentosVendaService().SaveDocumento(
            New Faturacao.DBASE.Models.Documentos.DocumentoDeVenda With {.ExternalIDdoc = fa.IDdoc, .TipoDoc = fa.TipoDocumento, .Serie = fa.Serie, .Numero = fa.Numero.ToString(), .DataDocumento = fa.DataDoc}, "testes")
        ' A pending credit of the client, as Importar pendentes leaves it, is offered as a negative amount.
        Dim nc = New WsFaturacaoDocumentosV2(Nothing).CriaPendente(New Documento With {.TipoDocumento = "NC", .DataDoc = Date.Today, .Cliente = fa.Cliente,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Crédito", .Valor = 11D, .Quantidade = 1, .Iva = 0}}}, "")
        ' Once the client is picked, the pending grid lists the invoice and the credit.
        Dim op = EscolheCliente(nif)
        Dim g = Campo(Of WF.DataGridView)(op, "DGPendentes")
        Assert.Equal(2, g.Rows.Count)
        ' Column 0 holds each row's tick; both documents are ticked.
        g.Rows(0).Cells(0).Value = True
        g.Rows(1).Cells(0).Value = True
        ' Receipts are paid by cheque too.
        Campo(Of WF.ComboBox)(op, "CmbModoPag").SelectedValue = "CHQ"
        ' Saved under Avisos, so a warning is recorded instead of blocking the test.
        Avisos(Sub() Clica(Campo(Of WF.Control)(op, "BtGravar")))
        Assert.Equal("CHQ", CStr(Escalar("SELECT modo_pag FROM ws_documentos WHERE nif = @p0 AND tipo_doc = 'REC'", nif)))
        For Each id In {fa.IDdoc, nc.IDdoc}
            ' Both documents end fully settled, with a pending amount of 0.
            Assert.True(0D = CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", id)), String.Join(" | ", _textos))
        Next
        ' The receipt total is the invoice less the credit: 50 − 11 = 39.
        Assert.Equal(39D, CDec(Escalar("SELECT total_documento FROM ws_documentos WHERE nif = @p0 AND tipo_doc = 'REC'", nif)))
    End Sub

    <Fact>
    Public Sub ValorAPagarEditaComCliqueNaCelulaDoLapis()
        Dim nif = NovoNif()
        Fatura(nif, "Cliente CC lápis", 30D)
        Dim g = Campo(Of WF.DataGridView)(EscolheCliente(nif), "DGPendentes")
        ' A mouse click near the corner of the edit icon's cell, not on the icon itself.
        Dim r = g.GetCellDisplayRectangle(g.Columns("dgImgEditar").Index, 0, False)
        Dim abriu = False
        ' abriu is set only if JEditarValor opens. The left click at 3,3 inside the cell's
        ' top-left corner is raised through OnMouseClick.
        Janelas(Of Faturacao.Web.JEditarValor)(Sub(j) abriu = True,
                                                Sub() Dispara(g, "OnMouseClick", New WF.MouseEventArgs(WF.MouseButtons.Left, 1, r.Left + 3, r.Top + 3, 0)))
        Assert.True(abriu)
    End Sub

    <Fact>
    Public Sub ReciboDeAdiantamentoSoComCreditoNaoEEmitido()
        Dim nif = NovoNif()
        ' A client whose only document is a pending credit of 11.
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente CC adiantamento"}, "")
        Dim nc = New WsFaturacaoDocumentosV2(Nothing).CriaPendente(New Documento With {.TipoDocumento = "NC", .DataDoc = Date.Today, .Cliente = cli,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Crédito", .Valor = 11D, .Quantidade = 1, .Iva = 0}}}, "")
        Dim op = EscolheCliente(nif)
        ' The only pending row, the credit, is ticked.
        Campo(Of WF.DataGridView)(op, "DGPendentes").Rows(0).Cells(0).Value = True
        Dim tipo = Campo(Of WF.ComboBox)(op, "cmbTipoDoc")
        tipo.Focus()
        ' Receipt type RA is set while the combo has focus.
        tipo.SelectedValue = "RA"
        Avisos(Sub() Clica(Campo(Of WF.Control)(op, "BtGravar")))
        ' The receipt's total would be −11, below zero, so no RA is issued, the credit keeps its
        ' 11 pending and the warning is recorded.
        Assert.Equal(0L, CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE nif = @p0 AND tipo_doc = 'RA'", nif)))
        Assert.Equal(11D, CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", nc.IDdoc)))
        Assert.Contains(_textos, Function(t) t.Contains("O total do recibo não pode ser inferior a zero"))
    End Sub

    <Fact>
    Public Sub RegularizarSemLinhasMarcadasAvisa()
        Dim nif = NovoNif()
        Fatura(nif, "Cliente CC sem linhas", 10D)
        Dim op = EscolheCliente(nif)
        ' Nothing is ticked, so saving only warns.
        Avisos(Sub() Clica(Campo(Of WF.Control)(op, "BtGravar")))
        Assert.Contains(_textos, Function(t) t.Contains("Indique os documentos que pretende regularizar"))
    End Sub

    <Fact>
    Public Sub ListaCobrancasEExportaExcel()
        Dim nif = NovoNif()
        ' A collection holding one direct-debit invoice of 20.
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(nif, 20D))
        Dim cb = DebitoDirecto()
        Dim lv = Campo(Of WF.ListView)(cb, "LVRemessa")
        Assert.Contains(lv.Items.Cast(Of WF.ListViewItem)(), Function(i) CType(i.Tag, Faturacao.RemessaBancaria).Id = id)
        ' Deleted first, so the file's presence afterwards shows this click wrote it.
        File.Delete(Descarga("Cobrança bancária.xls"))
        Avisos(Sub() Clica(Campo(Of WF.Control)(cb, "btExcel")))
        Assert.True(File.Exists(Descarga("Cobrança bancária.xls")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub DescarregaFicheiroSepaDaCobranca()
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(NovoNif(), 31D))
        Dim cb = DebitoDirecto()
        ' The name the SEPA file was generated with, read from the database.
        Dim nome = CStr(Escalar("SELECT nome_ficheiro FROM ficheiros_sepa_gerados WHERE id_remessa = @p0 ORDER BY id DESC LIMIT 1", id))
        ' Among the row's controls, the download button is the one with empty text.
        Dim bt = ControlosDoItem(ItemDaRemessa(cb, id)).First(Function(c) TypeOf c Is WF.Button AndAlso c.Text = "")
        Avisos(Sub() Clica(bt))
        Assert.True(File.Exists(Descarga(nome)), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ImportaRelatorioDoBancoEAtualizaAsCobrancas()
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(NovoNif(), 33D))
        Dim cb = DebitoDirecto()
        ' A report that rejects every transaction with reason AM04.
        ImportaRelatorio(cb, RelatorioBanco(id, "RJCT", "AM04"))
        Dim dados = DadosRemessa(id)
        Assert.Contains("""CodigoReversao"":""AM04""", dados)
        ' PART comes from the report's GrpSts.
        Assert.Contains("""RespCodigoMsgCabecalho"":""PART""", dados)
        ' Escalar returns the boxed boolean of the collection's line, compared here with True.
        Assert.Equal(True, Escalar("SELECT rejeitada FROM linhasremessa WHERE idremessa = @p0", id))
        ' Same content under a name ending in .txt; only the extension changes, and the screen
        ' refuses it with a warning.
        ImportaRelatorio(cb, Path.ChangeExtension(RelatorioBanco(id, "RJCT", "AM04"), ".txt"))
        Assert.Contains(_textos, Function(t) t.Contains("Indique o ficheiro no formato .zip"))
    End Sub

    <Fact>
    Public Sub MarcaCobrancaComoTotalmenteRejeitada()
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(NovoNif(), 12D))
        Dim cb = DebitoDirecto()
        ' The first visible checkbox in the row marks the collection as fully rejected.
        Dim chk = ControlosDoItem(ItemDaRemessa(cb, id)).OfType(Of WF.CheckBox)().First(Function(c) c.Visible)
        Clica(chk)
        Assert.Contains("""TotalmenteRejeitada"":true", DadosRemessa(id))
        ' Once rejected, the collection can be marked to generate its file again at the next invoicing order.
        Clica(ControlosDoItem(ItemDaRemessa(cb, id)).OfType(Of WF.CheckBox)().Single(Function(c) c IsNot chk AndAlso c.Visible))
        Assert.Contains("""ReExportar"":true", DadosRemessa(id))
    End Sub

    <Fact>
    Public Sub RemoveLinhaDaCobranca()
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(NovoNif(), 17D))
        Dim cb = DebitoDirecto()
        Dim item = ItemDaRemessa(cb, id)
        Dim lv = Campo(Of WF.ListView)(cb, "LVRemessa")
        ' Selecting the item and clicking the list opens the item's panel, a GrupoLinhaRemessa.
        item.Selected = True
        Clica(lv)
        Dim grupo = CType(CType(item, Gizmox.WebGUI.Forms.ListViewPanelItem).Panel, Faturacao.Web.GrupoLinhaRemessa)
        Assert.True(grupo.Visible)
        Dim g = Campo(Of WF.DataGridView)(grupo, "DGListaRemessa")
        g.CurrentCell = g.Rows(0).Cells(0)
        ' The remove image of row 0 is clicked under Sim, so the confirmation is answered yes and
        ' the "Removido" notice is recorded.
        Sim(Sub() CarregaCelula(g, Campo(Of WF.DataGridViewColumn)(grupo, "dgImgRemover").Index, 0))
        Assert.Contains(_textos, Function(t) t.Contains("Removido"))
        ' The collection has no lines left.
        Assert.Equal(0L, CLng(Escalar("SELECT count(*) FROM linhasremessa WHERE idremessa = @p0", id)))
    End Sub

    ' CC-4, CC-7, CC-9 and CC-5 in a row, from the agenda: the invoices of guardians with a mandate are issued as direct debits,
    ' the collection writes the SEPA file, the bank's return accepts one and rejects the other, the accepted one gets its
    ' receipt and the rejected one is collected again with its reference and settled after the next return.
    <Fact>
    Public Sub DebitoDiretoDaAgendaAteAoReciboDaRecobranca()
        ' The series are communicated first; the test stops here if that fails.
        Assert.True(New WsFaturacaoDocumentosV3(Nothing).ComunicarSeries(New Faturacao.API.V1.AcessoAoServico(Cnn).GetListaSeries(), "escola", "senha").Success)
        ' Declared before Try, so Finally can clean up whatever was created before a failure.
        Dim resps As New List(Of Responsavel)
        Dim plano As Faturacao.DBASE.Models.Planos.PlanoPagamento = Nothing
        Try
            Dim fas = FaturasDDDaAgenda(resps, plano)
            ' fas follows the order of resps: the 60% guardian's invoice is accepted and the 40%
            ' guardian's is rejected.
            Dim aceite = fas(0), rejeitada = fas(1)
            ' New collection of the documents of mandates not yet collected ("Mostrar documentos 1º envio"): each invoice goes into
            ' the SEPA file as a first send (FRST) with its reference, its amount, the guardian's IBAN and mandate.
            _primeiroEnvio = True
            Dim id = NovaCobranca(DebitoDirecto(), aceite, rejeitada)
            ' Reset so that later NovaCobranca calls in this instance don't tick the filter.
            _primeiroEnvio = False
            ' Both lines are stored with EstadoCobranca FRST.
            Assert.Equal(2L, CLng(Escalar("SELECT count(*) FROM linhasremessa WHERE idremessa = @p0 AND dados LIKE '%""EstadoCobranca"":""FRST""%'", id)))
            Dim sepa = XDocument.Parse(XmlSepa(id))
            For i = 0 To 1
                ' The active mandate is read after the collection, so its EstadoEnvio reflects
                ' what creating the collection did.
                Dim m = New Faturacao.API.V2.MandatosCliente(Cnn).GetNIFAtivo(resps(i).Nif)
                Dim referencia = "FA A/" & fas(i).Numero
                ' The transaction element is two levels above its EndToEndId.
                Dim tx = sepa.Descendants().First(Function(e) e.Name.LocalName = "EndToEndId" AndAlso e.Value = referencia).Parent.Parent
                ' Returns the first descendant with the given local name, ignoring the XML
                ' namespace.
                Dim valor = Function(nome As String) tx.Descendants().First(Function(e) e.Name.LocalName = nome).Value
                ' 100 × 60% = 60 and 100 × 40% = 40; invariant culture because the file writes
                ' amounts with a dot.
                Assert.Equal({60D, 40D}(i), Decimal.Parse(valor("InstdAmt"), Globalization.CultureInfo.InvariantCulture))
                Assert.Equal(m.IBAN, valor("IBAN"))
                Assert.Equal(m.Id.ToString(), valor("MndtId"))
                ' SeqTp is read from the transaction's parent, the payment block that holds it.
                Assert.Equal("FRST", tx.Parent.Descendants().First(Function(e) e.Name.LocalName = "SeqTp").Value)
                ' The mandate moves on to recurring collections.
                Assert.Equal("RCUR", m.EstadoEnvio)
            Next
            ' Bank return: the first accepted, the second rejected (AM04); only the accepted one is offered for a receipt.
            Dim cb = DebitoDirecto()
            ' The accepted invoice's reference gets ACSC; any other reference gets RJCT with AM04.
            ImportaRelatorio(cb, RelatorioBanco(id, Function(e2e) If(e2e = "FA A/" & aceite.Numero, "ACSC", "RJCT/AM04")))
            Assert.Equal(True, Escalar("SELECT rejeitada FROM linhasremessa WHERE idremessa = @p0 AND iddocorig = @p1", id, rejeitada.IDdoc))
            Dim propostos = Recibos(cb, aceite)
            ' The rejected invoice must not be among the documents offered for a receipt.
            Assert.DoesNotContain(rejeitada.IDdoc, propostos)
            Assert.True(0D = CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", aceite.IDdoc)), String.Join(" | ", _textos))
            ' Exactly one receipt for the first guardian.
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE nif = @p0 AND tipo_doc = 'REC'", resps(0).Nif)))
            ' Re-collect rejected documents: the new line carries the invoice's type and reference, and so does the file.
            Janelas(Of Faturacao.Web.JCriarRemBancaria)(
                Sub(j)
                    Dim g = Campo(Of WF.DataGridView)(j, "DGListaDocumentos")
                    Dim usar = Campo(Of WF.DataGridViewColumn)(j, "dgChkUsar").Index
                    For Each r As WF.DataGridViewRow In g.Rows
                        ' Rows carry LinhasRemessasBanc; only the line of the rejected invoice is
                        ' ticked.
                        r.Cells(usar).Value = (CType(r.Tag, Faturacao.LinhasRemessasBanc).IDDocOrig = rejeitada.IDdoc)
                    Next
                    Sim(Sub() Clica(Campo(Of WF.Control)(j, "BtCriarCobranca")))
                End Sub, Sub() Clica(Campo(Of WF.Control)(cb, "btReCobrarInvalidas")))
            ' idremessa > id excludes the first collection, which also holds this line.
            Dim id2 = Escalar("SELECT max(idremessa) FROM linhasremessa WHERE iddocorig = @p0 AND idremessa > @p1", rejeitada.IDdoc, id)
            Assert.True(id2 IsNot Nothing AndAlso Not IsDBNull(id2), String.Join(" | ", _textos))
            Dim referencia2 = "FA A/" & rejeitada.Numero
            Assert.Contains("""Referencia"":""" & referencia2 & """", CStr(Escalar("SELECT dados FROM linhasremessa WHERE idremessa = @p0", id2)))
            Assert.Contains("<EndToEndId>" & referencia2 & "</EndToEndId>", XmlSepa(CInt(id2)))
            ' The second send of the invoice is recurring (RCUR).
            Assert.Contains("<SeqTp>RCUR</SeqTp>", XmlSepa(CInt(id2)))
            ' The next return accepts it and the receipt settles the invoice.
            cb = DebitoDirecto()
            ' This return accepts every transaction of the new collection.
            ImportaRelatorio(cb, RelatorioBanco(CInt(id2), "ACSC", ""))
            Recibos(cb, rejeitada)
            Assert.True(0D = CDec(Escalar("SELECT valor_pendente FROM ws_documentos WHERE id_doc = @p0", rejeitada.IDdoc)), String.Join(" | ", _textos))
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE nif = @p0 AND tipo_doc = 'REC'", resps(1).Nif)))
        Finally
            Dim api As New Faturacao.API.V1.ResponsaveisFinanceiros(Cnn)
            ' Guardians are deleted first; then the plan's agenda lines are deleted by SQL before
            ' the plan itself.
            resps.ForEach(Sub(r) api.Delete(r))
            If plano IsNot Nothing Then
                Escalar("DELETE FROM linhasagenda WHERE idplano = @p0", plano.Id)
                Call New Faturacao.API.V1.PlanosDePagamento(Cnn).Delete(plano)
            End If
        End Try
    End Sub

    <Fact>
    Public Sub LancaPendenteOutros()
        Dim nif = NovoNif()
        Dim msg As String = ""
        ' Saved so that the client list can find this NIF.
        Call New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente outros " & nif}, msg)
        ' The Utilitarios tab first, then PendentesOutros on the inner tab control.
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabUtilitarios")
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl2"), "TabPendentesOutros")
        Dim np = Procura(Of Faturacao.Web.NovoPendenteOutros)(_menu)
        Janelas(Of Faturacao.Web.JListaClientes)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DGClientes")
                g.CurrentCell = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(x) CType(x.Tag, DadosCliente).Nif = nif).Cells(1)
                Clica(Campo(Of WF.Control)(j, "BtAplicar"))
            End Sub, Sub() Clica(Campo(Of WF.Control)(np, "BtProcesso")))
        ' Creating the document with no lines only warns.
        Avisos(Sub() Clica(Campo(Of WF.Control)(np, "BtCriarDoc")))
        Assert.Contains(_textos, Function(t) t.Contains("Não existem linhas para criar o documento"))
        ' Adds one line of 15 through the line editor.
        Janelas(Of Faturacao.Web.JEditarLinhaDocumentoPen)(
            Sub(j)
                Campo(Of WF.Control)(j, "TxtDescricao").Text = "Material escolar"
                Campo(Of WF.Control)(j, "TxtValor").Text = "15"
                Clica(Campo(Of WF.Control)(j, "BtGravar"))
            End Sub, Sub() Clica(Campo(Of WF.Control)(np, "btAdicionar")))
        Sim(Sub() Clica(Campo(Of WF.Control)(np, "BtCriarDoc")))
        ' Exactly one document exists for the NIF.
        Assert.True(CLng(Escalar("SELECT count(*) FROM ws_documentos WHERE nif = @p0", nif)) = 1, String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ConsultasListaOsMapasDeContaCorrente()
        ' The tab switch runs under Avisos, so any window opened while the tab loads is recorded
        ' and closed.
        Avisos(Sub() Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabConsultaCC"))
        Dim g = Campo(Of WF.DataGridView)(Procura(Of Faturacao.Web.ListaMapasCtrl)(_menu), "DGMapas")
        ' The maps list must not be empty.
        Assert.True(g.Rows.Count > 0, String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub ExtratoMostraOsDocumentosDoCliente()
        Dim nif = NovoNif()
        Dim doc = Fatura(nif, "Responsável grupo " & nif, 37D)
        Dim linhas As New List(Of String)
        ' The lambda receives the JExtratoContaCorrente window.
        AbreMapa(Of Faturacao.Web.JExtratoContaCorrente)(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.ExtratoContaCorrente,
            Sub(j)
                Campo(Of WF.Control)(j, "txtCliente").Text = nif
                Clica(Campo(Of WF.Control)(j, "BtAtualizarPesquisa"))
                ' Clicking the client opens the panel with its documents (GrupoLinhaExtratoConta).
                Dim lv = Campo(Of WF.ListView)(j, "LVDocumentos")
                Dim item = CType(lv.Items(0), Gizmox.WebGUI.Forms.ListViewPanelItem)
                item.Selected = True
                ' Invokes the protected OnClick on the list with the item selected, as a click
                ' would.
                GetType(WF.Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lv, New Object() {EventArgs.Empty})
                Dim grupo = CType(item.Panel, Faturacao.Web.GrupoLinhaExtratoConta)
                Assert.True(grupo.Visible)
                For Each l As WF.ListViewItem In Campo(Of WF.ListView)(grupo, "LVLinhas").Items
                    ' Each line is its subitems' texts joined by spaces.
                    linhas.Add(String.Join(" ", l.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().Select(Function(x) x.Text)))
                Next
            End Sub)
        ' Exactly one line, the invoice; the message shows the lines read and the recorded texts.
        Assert.True(linhas.Count = 1, String.Join(" | ", linhas.Concat(_textos)))
        Assert.Contains(doc.Numero.ToString(), linhas(0))
        ' "F" formats the amount with two decimals in the current culture, as the list's text is
        ' expected to show it.
        Assert.Contains(37D.ToString("F"), linhas(0))
    End Sub

    <Fact>
    Public Sub CobrancaComIbanInvalidoListaOsErros()
        ' Direct-debit invoice of a client whose mandate has a wrong IBAN.
        Dim nif = NovoNif()
        ' The mandate is saved through the connection string ApplicationHelper returns, not
        ' through Cnn.
        Dim cnnIdent = Faturacao.Web.ApplicationHelper.GetCnnStrIdent()
        Call New Faturacao.API.V2.MandatosCliente(cnnIdent).Save(New Mandatos With {.NIF = nif, .NomeCliente = "Cliente DD " & nif, .IBAN = "PT50000201231234567890199", .BIC = "CGDIPTPL",
                                    .AutorizacaoAtiva = True, .TipoCobranca = "FRST", .EstadoEnvio = "Aceite", .DataAssinatura = Date.Today.AddMonths(-1)})
        Dim msg As String = ""
        Dim cli = New WsFaturacaoClientes(Nothing).GuardarCliente(New DadosCliente With {.Nif = nif, .Nome = "Cliente DD " & nif}, msg)
        Dim fa = New WsFaturacaoDocumentosV3(Nothing).CriaDocumento(New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .Cliente = cli, .ModoPag = "DD", .NifResponsavel = nif,
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina", .Referencia = "PROP", .Valor = 21D, .Quantidade = 1, .Iva = 0}}}, "", "testes").Dados
        ' Novas cobranças: tick the invoice and create the collection; the account check shows the errors (JListarMensagensTexto).
        Janelas(Of Faturacao.Web.JCriarRemBancariaDocs)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DGListaDocumentos")
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(x) CType(x.Tag, Documento).IDdoc = fa.IDdoc)
                linha.Cells(Campo(Of WF.DataGridViewColumn)(j, "dgChkUsar").Index).Value = True
                Campo(Of WF.DateTimePicker)(j, "dtDataNovaCobranca").Value = Date.Today.AddDays(14)
                Sim(Sub() Clica(Campo(Of WF.Control)(j, "BtCriarCobranca")))
            End Sub, Sub() Clica(Campo(Of WF.Control)(DebitoDirecto(), "btNovasCobrancas")))
        ' The header message and the NIF's IBAN message must both appear in a single recorded
        ' text.
        Assert.Contains(_textos, Function(t) t.Contains("Existem erros na validação dos débitos diretos.") AndAlso t.Contains("O NIF " & nif & " tem o IBAN inválido"))
    End Sub

    <Fact>
    Public Sub FiltroPorClienteTotalizaSoAsCobrancasListadas()
        ' Two collections; the client filter lists only one, and the total is that one's.
        Dim nif = NovoNif()
        ' Another client's collection of 40, which the filter must leave out.
        NovaCobranca(DebitoDirecto(), FaturaDD(NovoNif(), 40D))
        Dim id = NovaCobranca(DebitoDirecto(), FaturaDD(nif, 23D))
        Dim cb = DebitoDirecto()
        Dim txt = Campo(Of WF.TextBox)(cb, "txtCliente")
        txt.Text = "Cliente DD " & nif
        ' Enter on the filter box, raised through the protected OnKeyDown.
        GetType(WF.Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(txt, New Object() {New WF.KeyEventArgs(WF.Keys.Enter)})
        ' TryCast and Where leave out rows whose Tag isn't a RemessaBancaria.
        Dim listadas = Campo(Of WF.ListView)(cb, "LVRemessa").Items.Cast(Of WF.ListViewItem)().Select(Function(i) TryCast(i.Tag, Faturacao.RemessaBancaria)).Where(Function(r) r IsNot Nothing).ToList()
        Assert.Equal(id, listadas.Single().Id)
        ' The total shows only the listed 23, not 63.
        Assert.Equal(23D.ToString("F"), Campo(Of WF.TextBox)(cb, "TxtTotalRemessas").Text)
    End Sub

    <Fact>
    Public Sub MarcarTodosNaoMarcaDocumentoComMandatoIncompleto()
        ' Direct-debit invoice of a client whose active mandate has no BIC: its tick is read-only, and "all" leaves it unticked.
        Dim fa = FaturaDD(NovoNif(), 19D, "")
        ' Starts as a non-boolean string: if the row is never found, CBool below throws and the
        ' test fails instead of passing.
        Dim marcada As Object = "sem linha"
        Janelas(Of Faturacao.Web.JCriarRemBancariaDocs)(
            Sub(j)
                Dim g = Campo(Of WF.DataGridView)(j, "DGListaDocumentos")
                Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().FirstOrDefault(Function(x) CType(x.Tag, Documento).IDdoc = fa.IDdoc)
                Dim chk = Campo(Of WF.CheckBox)(j, "ChkTodos")
                j.Activate()
                chk.Focus()
                ' "All" is ticked with the window active and the box focused.
                chk.Checked = True
                ' The tick's value is read after "all" was ticked.
                If linha IsNot Nothing Then marcada = linha.Cells(Campo(Of WF.DataGridViewColumn)(j, "dgChkUsar").Index).Value
            End Sub, Sub() Clica(Campo(Of WF.Control)(DebitoDirecto(), "btNovasCobrancas")))
        Assert.False(CBool(marcada), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub PendenteOutrosRemoverLinhaAtualizaOTotal()
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl1"), "TabUtilitarios")
        Separador(Procura(Of WF.TabControl)(_menu, "TabControl2"), "TabPendentesOutros")
        Dim np = Procura(Of Faturacao.Web.NovoPendenteOutros)(_menu)
        ' Two lines are added, of 15 and 10.
        For Each valor In {"15", "10"}
            Janelas(Of Faturacao.Web.JEditarLinhaDocumentoPen)(
                Sub(j)
                    Campo(Of WF.Control)(j, "TxtDescricao").Text = "Linha de " & valor
                    Campo(Of WF.Control)(j, "TxtValor").Text = valor
                    Clica(Campo(Of WF.Control)(j, "BtGravar"))
                End Sub, Sub() Clica(Campo(Of WF.Control)(np, "btAdicionar")))
        Next
        Dim g = Campo(Of WF.DataGridView)(np, "DGLinhasDoc")
        Assert.Equal(2, g.Rows.Count)
        ' The delete image of the first line: the total is the remaining line's.
        Dim apagar = Campo(Of WF.DataGridViewColumn)(np, "dgImgApagar").Index
        g.CurrentCell = g.Rows(0).Cells(apagar)
        ' Raises the delete image's content click on row 0.
        CarregaCelula(g, apagar, 0)
        Assert.Equal(1, g.Rows.Count)
        ' After the 15 line is deleted, the total equals column 3 of the remaining line, the 10.
        Assert.Equal(CStr(g.Rows(0).Cells(3).Value), Campo(Of WF.Control)(np, "TxtTotal").Text)
    End Sub

    <Fact>
    Public Sub OutrasCobrancasPendentesSemDocumentosRejeitados()
        ' No fully rejected collection is due by the date: the pop-up still opens and saving hands back its remittance.
        Dim frm As New Faturacao.Web.JOutrasCobrancasPendentes
        Dim devolvida As Faturacao.RemessaBancaria = Nothing
        ' The GravouDados handler keeps the remittance it is given.
        AddHandler frm.GravouDados, Sub(docs, remessa) devolvida = remessa
        ' An empty document list and a date in 2000.
        frm.PopulateForm(New List(Of Documento), New Date(2000, 1, 1), False)
        Clica(Campo(Of WF.Control)(frm, "BtGravar"))
        Assert.NotNull(devolvida)
        ' The returned remittance is not marked for export again.
        Assert.False(devolvida.ReExportar)
    End Sub

End Class
