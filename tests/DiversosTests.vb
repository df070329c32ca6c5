' Tests of the general menu's own jobs (MenuFaturacaoDiversos) and of the screens that open only from
' the agenda (LAgenda) or from Ferramentas, on the local PostgreSQL database. The tabs only Inovar users
' see are opened by calling PopulateForm with UtilizadorInovar = True, as the school's program does.
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WF = System.Windows.Forms

''' <summary>
''' Drives the school-invoicing screens end to end against the local database, checking both what
''' appears on screen and what is written to the tables. Each test hosts a screen, either the
''' general menu opened through Host.Programa or a single query control, in a plain form kept in
''' _janela. Actions that can open modal windows run through Janelas, where a 50 ms timer hands each
''' new modal window to a named action or records its text in _textos and closes it. Tests then
''' assert on _textos, on generated files and on database rows. Rows a test creates are removed in
''' Finally blocks in child-before-parent order, and Dispose closes the host form.
''' </summary>
Public Class DiversosTests
    Implements IDisposable

    ''' <summary>
    ''' Collects the text of every modal window that Janelas does not hand to a named action, plus
    ''' one "ERRO " entry for each exception thrown inside a handler. xUnit builds a new instance
    ''' for each test, so the list starts empty, but it keeps growing across Janelas calls within a
    ''' test. Tests therefore call Clear before a step whose assertion must not see earlier
    ''' warnings.
    ''' </summary>
    Private ReadOnly _textos As New List(Of String)
    ''' <summary>
    ''' The form that hosts the screen under test. Janelas skips it, so the timer never closes it,
    ''' and Dispose closes it. Each opening helper overwrites it, so only the last form assigned
    ''' here is closed by Dispose.
    ''' </summary>
    Private _janela As WF.Form

    Public Sub New()
        ' Runs once per test because xUnit constructs the class for each test, so every test
        ' starts with a freshly created host context.
        Host.Programa.CriaContexto()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Tests that never host a screen, such as S6, leave _janela as Nothing and nothing is
        ' closed.
        If _janela IsNot Nothing Then _janela.Close()
    End Sub

#Region "Ajudas"

    ''' <summary>
    ''' While it runs, each modal window that opens is passed to the action of its name (if any) and
    ''' closed. The text of the others (warnings, questions answered Yes) goes to _textos.
    ''' </summary>
    Private Sub Janelas(acoes As Dictionary(Of String, Action(Of WF.Form)), corre As Action)
        ' The timer fires every 50 ms while a window stays open until its posted handler has run,
        ' so this set stops the same form from being dispatched twice.
        Dim tratadas As New HashSet(Of WF.Form)
        ' Captured on the test's thread and re-assigned inside each posted handler, so code behind
        ' the window that reads the web session sees the same context as the test.
        Dim contexto = System.Web.HttpContext.Current
        ' A Windows Forms timer ticks through the UI thread's message loop. A modal ShowDialog
        ' runs its own loop, so ticks keep arriving while corre is blocked inside a dialog.
        Dim tm As New WF.Timer With {.Interval = 50}
        AddHandler tm.Tick,
            Sub()
                ' Iterates over a snapshot of OpenForms because handlers that run from the message
                ' queue can open or close forms while the loop is running.
                For Each f In WF.Application.OpenForms.Cast(Of WF.Form)().ToList()
                    ' Only visible modal windows that have not been seen before are handled. The
                    ' host form is excluded so that it survives the whole test.
                    If f Is _janela OrElse Not f.Visible OrElse Not f.Modal OrElse tratadas.Contains(f) Then Continue For
                    ' Progress-bar windows are neither recorded nor closed, so they do not end up
                    ' in _textos.
                    If TypeOf f Is TaskBarEx.FrmProgressBar Then Continue For
                    tratadas.Add(f)
                    Dim janela = f
                    ' The handling is posted rather than run inside Tick, so Tick returns at once.
                    ' When a handler clicks a button that opens another modal window, that
                    ' window's nested loop keeps the timer ticking and the new window is
                    ' dispatched as well.
                    f.BeginInvoke(New Action(
                        Sub()
                            System.Web.HttpContext.Current = contexto
                            Try
                                ' Dispatch uses the simple runtime class name of the window, so
                                ' the dictionary keys must match those names exactly.
                                If acoes.ContainsKey(janela.GetType().Name) Then
                                    acoes(janela.GetType().Name)(janela)
                                Else
                                    ' Warnings are recorded first. If the window has a btnSim
                                    ' button it is clicked, which answers a question with Yes
                                    ' before the window is closed.
                                    _textos.Add(TextoDe(janela))
                                    Dim sim = Procura(Of WF.Button)(janela, "btnSim")
                                    If sim IsNot Nothing Then Clica(sim)
                                End If
                            Catch ex As Exception
                                ' Exceptions, including failed Assert calls inside actions, are
                                ' not propagated. They become "ERRO " entries that AbreMapaMapas
                                ' rejects and that other tests show in their failure messages.
                                _textos.Add("ERRO " & ex.ToString())
                            End Try
                            ' The action or the Yes click may already have closed or disposed the
                            ' window, so Close is called only when it is still open.
                            If Not janela.IsDisposed AndAlso janela.Visible Then janela.Close()
                        End Sub))
                Next
            End Sub
        ' The timer is started before corre so that windows opened synchronously by corre are
        ' caught. It is stopped in Finally even when corre throws.
        tm.Start()
        Try
            corre()
        Finally
            tm.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' With no named actions, every modal window is recorded in _textos, answered Yes when it can
    ''' be, and closed.
    ''' </summary>
    Private Sub Avisos(corre As Action)
        Janelas(New Dictionary(Of String, Action(Of WF.Form)), corre)
    End Sub

    ''' <summary>
    ''' Opens the general menu as the start does, but filled for an Inovar user (the tabs
    ''' Importar Pendentes Angola, Ferramentas, Serviços externos and Registo de e-mails).
    ''' </summary>
    Private Function AbreDiversosInovar(ano As Integer, anos As List(Of Integer)) As Object
        ' The menu returned by the start is used only to borrow its DcAlunos. It is never placed
        ' in a window.
        Dim doArranque As Object = Host.Programa.AbreEntrada(New String() {"MenuFaturacaoDiversos"})
        Dim menu As New Faturacao.Web.MenuFaturacaoDiversos
        menu.DcAlunos = doArranque.DcAlunos
        ' The connection string is read from the "UtilizadoresCnnStr" entry of the configuration,
        ' which must therefore exist. The e-mail data and the list of extra activities are passed
        ' in empty.
        menu.PopulateForm(ano, anos, Faturacao.Web.SessionHelper.NIFEscola, "escola@escola.pt", True, System.Configuration.ConfigurationManager.ConnectionStrings("UtilizadoresCnnStr").ConnectionString, Faturacao.Web.SessionHelper.PKUtilizador, True,
                          New Faturacao.ExternalServices.Domain.DadosEmailAlunos, 1.0, New List(Of Faturacao.DTOs.AtividadesExtraAluno))
        ' A fixed 1280×800 size gives the docked menu room to lay out. Show, not ShowDialog, keeps
        ' the test in control.
        _janela = New WF.Form With {.Width = 1280, .Height = 800}
        menu.Dock = WF.DockStyle.Fill
        _janela.Controls.Add(menu)
        _janela.Show()
        Return menu
    End Function

    ''' <summary>
    ''' Looks in both TabControl1 and TabControl2 and selects the named page in whichever one holds
    ''' it. Both tab controls must exist, otherwise t is Nothing and reading TabPages throws.
    ''' DoEvents lets the handlers tied to the selection run before the test reads the page. Nested
    ''' pages are reached by calling this once for the outer page and again for the inner one.
    ''' </summary>
    Private Shared Sub Seleciona(menu As WF.Control, separador As String)
        For Each tabs In {"TabControl1", "TabControl2"}
            Dim t = Procura(Of WF.TabControl)(menu, tabs)
            Dim p = t.TabPages.Cast(Of WF.TabPage)().FirstOrDefault(Function(x) x.Name = separador)
            If p IsNot Nothing Then
                t.SelectedTab = p
                WF.Application.DoEvents()
            End If
        Next
    End Sub

#End Region

#Region "Ajudas dos mapas"

    ''' <summary>
    ''' General menu maps (opened by the start): clicks the print icon of the map of the given type. Each
    ''' window that opens goes to the action of its name (the others go to _textos).
    ''' </summary>
    Private Sub AbreMapaMapas(tipo As Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa, acoes As Dictionary(Of String, Action(Of WF.Form)), Optional inovar As Boolean = False)
        ' The second start argument is "inovar" only when inovar is True, which lets the menu open
        ' as it would for an Inovar user.
        Dim menu = Host.Programa.AbreEntrada(New String() {"MenuFaturacaoDiversos", If(inovar, "inovar", "")})
        _janela = New WF.Form With {.Width = 1280, .Height = 800}
        menu.Dock = WF.DockStyle.Fill
        _janela.Controls.Add(menu)
        _janela.Show()
        ' Selecting the maps tab can raise warnings, so it runs under Avisos. Any warnings raised
        ' here stay in _textos for the later assertions.
        Avisos(Sub() Seleciona(menu, "TabMapas"))
        Dim lm As Object = Campo(menu, "ListaMapasCtrl1")
        Dim g = CType(Campo(lm, "DGMapas"), WF.DataGridView)
        ' Picks the first row whose Tag InfoMapas has the wanted type. First throws, failing the
        ' test, when that map is not listed.
        Dim linha = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.InfoMapas).Tipo = tipo)
        Dim coluna = CType(Campo(lm, "dgImgImprimir"), WF.DataGridViewColumn).Index
        ' OnCellContentClick is protected, so it is invoked by reflection with the print column
        ' and the map's row, raising CellContentClick as a click on the icon would. It runs inside
        ' Janelas so that the options windows reach their actions.
        Janelas(acoes, Sub() GetType(WF.DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, New Object() {New WF.DataGridViewCellEventArgs(coluna, linha.Index)}))
        ' This assertion is the only check here. It fails when any handler threw, which includes
        ' an Assert that failed inside an action.
        Assert.DoesNotContain(_textos, Function(t) t.StartsWith("ERRO "))
    End Sub

    ''' <summary>Deletes the files of the given pattern from the downloads folder and returns the folder.</summary>
    Private Shared Function LimpaDescargasMapas(padrao As String) As String
        ' Removing matching files first means a later existence or count check proves that this
        ' run produced the file. The pattern is a Directory.GetFiles search pattern, so "*.xlsx"
        ' clears every workbook in the folder.
        Dim pasta = MilaLia.Core.Web.Descargas.Pasta()
        For Each f In Directory.GetFiles(pasta, padrao)
            File.Delete(f)
        Next
        Return pasta
    End Function

    ''' <summary>
    ''' Payment plan of the given school year (a monthly fee of the demo school), applied to student 2's agenda
    ''' in that year. The year belongs to these tests only, so it does not count towards the trial version's limits in the others.
    ''' </summary>
    Private Shared Function PlanoAplicadoMapas(ano As Integer) As Faturacao.DBASE.Models.Planos.PlanoPagamento
        ' The product is looked up by its MENSALIDADE reference. Find returns Nothing when it is
        ' absent, and then reading art.Id throws.
        Dim cnn = Faturacao.Web.ApplicationHelper.GetCnnStrIdent()
        Dim art = New Faturacao.API.V1.ArtigosServicos(cnn).Get().Find(Function(a) a.Referencia = "MENSALIDADE")
        Dim pl As New Faturacao.DBASE.Models.Planos.PlanoPagamento(0, "Plano mapas " & ano, ano, New List(Of Faturacao.DBASE.Models.Planos.LinhasPlano))
        ' The single plan line is expected on 1 September of ano and remains applicable until the
        ' same day two years later, for 250 before and after discount.
        Dim d As New Date(ano, 9, 1)
        pl.LinhasPlano.Add(New Faturacao.DBASE.Models.Planos.LinhasPlano With {.IdProduto = art.Id, .NomeProduto = art.Descricao, .Referencia = art.Referencia,
                           .Descricao = "Mensalidade 09/" & ano, .DataFaturacaoEsperada = d, .AplicavelAte = d.AddYears(2), .PrSD = 250, .Valor = 250})
        Dim api As New Faturacao.API.V1.PlanosDePagamento(cnn)
        api.Save(pl)
        ' Applies the saved plan to student 2 for ano, so that student's agenda for that year
        ' gains the plan's lines.
        Call New Faturacao.DBASE.Services.Agendas.AgendaService().AplicarPlano(pl.Id, 2, ano, Date.Now, "213456788", False, True, cnn, "testes", New Faturacao.API.V1.AcessoAoServico(cnn).Get(1))
        Return pl
    End Function

    Private Shared Sub ApagaPlanoMapas(pl As Faturacao.DBASE.Models.Planos.PlanoPagamento)
        ' Lines are deleted before their agendas because they point to them through idagenda.
        ' Every agenda of the year is removed, not just student 2's, which is why each of these
        ' years is used only by its own test.
        Escalar("DELETE FROM linhasagenda WHERE idagenda IN (SELECT id FROM agendas WHERE anoletivo = @p0)", pl.AnoLetivo)
        Escalar("DELETE FROM agendas WHERE anoletivo = @p0", pl.AnoLetivo)
        Call New Faturacao.API.V1.PlanosDePagamento(Faturacao.Web.ApplicationHelper.GetCnnStrIdent()).Delete(pl)
    End Sub

#End Region

    <Fact>
    Public Sub D16_GravaETestaAcessoAoServicoExterno()
        ' The JSON of access row 1 is kept so the Finally block can put it back whatever the test
        ' changed.
        Dim original = CStr(Escalar("SELECT dados FROM acessoservico WHERE id = 1"))
        Try
            Dim menu As WF.Control = AbreDiversosInovar(Faturacao.Web.SessionHelper.AnoLetivoInteiro, New List(Of Integer))
            Seleciona(menu, "TabServicos")
            ' With an empty NIF, saving must stop at the validation warning.
            CType(Campo(menu, "txtNIF"), WF.TextBox).Text = ""
            Avisos(Sub() Clica(Campo(menu, "BtGravar")))
            Assert.Contains(_textos, Function(t) t.Contains("Indique o NIF"))
            ' The test button runs with a valid-looking NIF and a new secret. The next assertion
            ' reads the secret back from the stored JSON to show it was persisted.
            CType(Campo(menu, "txtNIF"), WF.TextBox).Text = "500000000"
            CType(Campo(menu, "TxtSecret"), WF.TextBox).Text = "segredo-d16"
            _textos.Clear()
            Avisos(Sub() Clica(Campo(menu, "BtTestar")))
            Assert.Contains(_textos, Function(t) t.Contains("Ligado com Sucesso"))
            Assert.Equal("segredo-d16", CStr(Escalar("SELECT dados::json->>'Secret' FROM acessoservico WHERE id = 1")))
        Finally
            ' Restores the JSON and then calls SetDadosAcesso, so the access data the application
            ' works from reflects the restored row for later tests.
            Escalar("UPDATE acessoservico SET dados = @p0 WHERE id = 1", original)
            Faturacao.Web.ApplicationHelper.SetDadosAcesso()
        End Try
    End Sub

    <Fact>
    Public Sub D12_ImportaPendentesAngolaDeExcel()
        ' School year 2018 with the years 2017 and 2018, matching the debt columns of the workbook
        ' built below.
        Dim menu As WF.Control = AbreDiversosInovar(2018, New List(Of Integer) From {2017, 2018})
        Seleciona(menu, "TabProcDoc")
        ' The import control sits on a page nested inside TabProcDoc, so the outer page is
        ' selected first.
        Seleciona(menu, "tabImportarPedentesAngola")
        Dim ip As Object = Campo(menu, "ipendentesAngola")
        Dim dlg = CType(Campo(ip, "OpenFileDialog1"), Gizmox.WebGUI.Forms.OpenFileDialog)
        ' Simulates an upload without a browser. It sets FileName, builds the non-public
        ' FicheiroEnviado from the path, stores it in the dialog's private _File, and invokes the
        ' control's FileOk handler under Avisos.
        Dim escolhe = Sub(ficheiro As String)
                          dlg.FileName = ficheiro
                          Dim env = GetType(Gizmox.WebGUI.Forms.OpenFileDialog.FicheiroEnviado).GetConstructors(BindingFlags.Instance Or BindingFlags.NonPublic)(0).Invoke(New Object() {ficheiro})
                          GetType(Gizmox.WebGUI.Forms.OpenFileDialog).GetField("_File", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(dlg, env)
                          Avisos(Sub() ip.GetType().GetMethod("OpenFileDialog1_FileOk", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ip, New Object() {dlg, New ComponentModel.CancelEventArgs()}))
                      End Sub
        ' A file that is not Excel: the check's warning.
        Dim txt = Path.Combine(Path.GetTempPath(), "dividas.txt")
        ' A .txt file must be rejected by the file-type check before any parsing.
        File.WriteAllText(txt, "x")
        escolhe(txt)
        Assert.Contains(_textos, Function(t) t.Contains("São permitidos apenas Ficheiros do tipo Excel"))
        ' The SIGE Excel: process, name and the amounts owed for 2017 and 2018.
        Dim dt As New DataTable
        For Each c In {"Processo", "Nome", "2017", "2018"}
            dt.Columns.Add(c, GetType(String))
        Next
        ' The 2018 column holds 35 for process 101 and -40 for process 102. With both ticked the
        ' total is 35 + (-40) = -5. With only the first ticked it is 35.
        dt.Rows.Add("101", "Ana Sofia Martins", "", "35")
        dt.Rows.Add("102", "Bruno Miguel Costa", "", "-40")
        Dim xlsx = Path.Combine(Path.GetTempPath(), "dividas.xlsx")
        ' The workbook is produced by the application's own Excel 2007 export, so its layout is
        ' one the importer reads.
        File.WriteAllBytes(xlsx, Faturacao.Helpers.Utils.ExportToNewByteArrayExcel2007(dt))
        escolhe(xlsx)
        Dim grelha = CType(Campo(ip, "DGPendentes"), WF.DataGridView)
        ' Two rows show that both workbook lines were parsed.
        Assert.Equal(2, grelha.Rows.Count)
        ' With both lines the total is negative: the check refuses.
        For Each r As WF.DataGridViewRow In grelha.Rows : r.Cells(0).Value = True : Next
        _textos.Clear()
        Avisos(Sub() Clica(Campo(ip, "BtGravar")))
        Assert.Contains(_textos, Function(t) t.Contains("O total deve ser superior a zero"))
        ' Only Ana's debt: creates the pending document in the 2018 agenda.
        grelha.Rows(1).Cells(0).Value = False
        _textos.Clear()
        ' The row count before saving proves that exactly one pending document is added.
        Dim antes = CLng(Escalar("SELECT count(*) FROM documentospendentescc"))
        Try
            Avisos(Sub() Clica(Campo(ip, "BtGravar")))
            Assert.Contains(_textos, Function(t) t.Contains("Foram criados (1) documentos com sucesso"))
            Assert.Equal(antes + 1, CLng(Escalar("SELECT count(*) FROM documentospendentescc")))
        Finally
            ' The documents created in the invoicing service, their pending lines and the 2018 agendas.
            Escalar("DELETE FROM documentospendentescc WHERE idagenda IN (SELECT id FROM agendas WHERE anoletivo = 2018)")
            ' The temporary table is created in the same command, so both deletes see the same set
            ' of document ids.
            Escalar("CREATE TEMP TABLE docs_d12 AS SELECT DISTINCT id_doc FROM ws_linhas_documento WHERE descricao = @p0; " &
                    "DELETE FROM ws_linhas_documento WHERE id_doc IN (SELECT id_doc FROM docs_d12); DELETE FROM ws_documentos WHERE id_doc IN (SELECT id_doc FROM docs_d12)", "importação sige 2018")
            Escalar("DELETE FROM agendas WHERE anoletivo = 2018")
        End Try
    End Sub

    <Fact>
    Public Sub D19_UtilizadoresNasConfiguracoes()
        ' The row may be absent, in which case original is Nothing and False is written back in
        ' the Finally block.
        Dim original = Escalar("SELECT permite FROM permissoes_funcionario WHERE id_funcionario = 2 AND funcionalidade = 'AnularRc'")
        Dim menu As WF.Control = AbreDiversosInovar(Faturacao.Web.SessionHelper.AnoLetivoInteiro, New List(Of Integer))
        Try
            Avisos(Sub() Seleciona(menu, "TabConfig"))
            Dim conf As WF.Control = Campo(menu, "CtrConfiguracao1")
            Dim tabs = Procura(Of WF.TabControl)(conf, "TabControlCofiguracoes")
            Dim pagina = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(p) p.Name = "tabPermissoes")
            ' The permissions page is selected under Avisos. Because _textos is never cleared in
            ' this test, that step must raise no window either for the later Empty check.
            Avisos(Sub()
                       tabs.SelectedTab = pagina
                       WF.Application.DoEvents()
                   End Sub)
            Dim ctrl = pagina.Controls(0)
            Procura(Of WF.CheckBox)(ctrl, "cbMostrarTodos").Checked = True
            Dim grelha = Procura(Of WF.DataGridView)(ctrl, "dg")
            ' The row is found by the text of its first cell. First throws when that row is not
            ' shown.
            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "Secretaria")
            ' The column's index is read from the control's column object, so the tick lands in
            ' the AnularRE column whatever its position.
            linha.Cells(CInt(Campo(ctrl, "colAnularRE").Index)).Value = True
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "BtCriarDoc")))
            ' Saving must open no window at all. Together with the earlier steps, this means the
            ' whole test produced no warning.
            Assert.Empty(_textos)
            ' Reads back the AnularRc permission of funcionário 2 to confirm the tick was saved.
            Assert.True(CBool(Escalar("SELECT permite FROM permissoes_funcionario WHERE id_funcionario = 2 AND funcionalidade = 'AnularRc'")))
        Finally
            ' Restores the earlier value, or False when the row had none.
            Escalar("UPDATE permissoes_funcionario SET permite = @p0 WHERE id_funcionario = 2 AND funcionalidade = 'AnularRc'", If(original Is Nothing, False, CBool(original)))
        End Try
    End Sub

    <Fact>
    Public Sub D23_RegistoDeEnvioDeEmails()
        ' The time suffix down to milliseconds makes the client name unique, so the filter matches
        ' only the log written here.
        Dim nome = "Cliente D23 " & DateTime.Now.ToString("HHmmssfff")
        Dim docs As New List(Of Faturacao.Logs.Models.EnvioDeEmail.DocsEmail) From {New Faturacao.Logs.Models.EnvioDeEmail.DocsEmail With {.IDDoc = "D23-" & nome, .NumDoc = "FA A/23"}}
        Dim logs As New Faturacao.Logs.LogsService()
        ' The log entry is written straight through the logs service before the screen opens, so
        ' the query has something to find.
        logs.GravaLogEnvioDocumentoEmail(docs, "pais@escola.pt", "Não Enviado", "123456789", nome, "", "1", "Testes", "Administrador")
        Dim menu As WF.Control = AbreDiversosInovar(Faturacao.Web.SessionHelper.AnoLetivoInteiro, New List(Of Integer))
        Seleciona(menu, "TabLogEmails")
        Dim ctrl As Object = Campo(menu, "ConsultaDeLogsEmail1")
        CType(Campo(ctrl, "txtNome"), WF.TextBox).Text = nome
        Avisos(Sub() Clica(Campo(ctrl, "tbnFiltrar")))
        ' The name must appear in some grid cell under the list control.
        Assert.Contains(nome, TextoDeGrelhas(CType(Campo(ctrl, "listaEmails1"), WF.Control)))
        ' No records ticked: the check's warning.
        Avisos(Sub() Clica(Campo(ctrl, "btEnviarEmail")))
        Assert.Contains(_textos, Function(t) t.Contains("Não existem registos selecionados para envio de e-mail"))
    End Sub

    ''' <summary>
    ''' Walks every child control depth first and appends each DataGridView cell value with a
    ''' leading space. Convert.ToString turns Nothing into an empty string. The result is meant for
    ''' Contains checks, not exact comparison.
    ''' </summary>
    Private Shared Function TextoDeGrelhas(raiz As WF.Control) As String
        Dim s = ""
        For Each c As WF.Control In raiz.Controls
            If TypeOf c Is WF.DataGridView Then
                For Each r As WF.DataGridViewRow In CType(c, WF.DataGridView).Rows
                    For Each cel As WF.DataGridViewCell In r.Cells
                        s &= " " & Convert.ToString(cel.Value)
                    Next
                Next
            End If
            s &= TextoDeGrelhas(c)
        Next
        Return s
    End Function

    <Fact>
    Public Sub S4_FerramentasAbremOsSeusEcras()
        Dim menu As WF.Control = AbreDiversosInovar(Faturacao.Web.SessionHelper.AnoLetivoInteiro, New List(Of Integer))
        Avisos(Sub() Seleciona(menu, "TabFerramentas"))
        Dim ferr As WF.Control = Campo(menu, "Ferramentas1")
        Dim tabs = Procura(Of WF.TabControl)(ferr, "TabControlFerramentas")
        ' Each page is selected under Avisos and must have gained at least one child control. The
        ' page name is used as the failure message.
        For Each nome In {"TabCtrlCorrigeDocumentos", "TabCtrMovimentosTesouraria", "TabCtrAlterarEstadoCobranca", "TabCtrLogPagamentosMB"}
            Dim p = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(x) x.Name = nome)
            Avisos(Sub()
                       tabs.SelectedTab = p
                       WF.Application.DoEvents()
                   End Sub)
            Assert.True(p.Controls.Count > 0, nome)
        Next
        ' Recuperar recibos opens the window that holds CtrlCorrigeRecibos.
        Dim abriu = False
        ' The action records whether the recovery window holds a CtrlCorrigeRecibos anywhere in
        ' its controls.
        Janelas(New Dictionary(Of String, Action(Of WF.Form)) From {{"JRecuperarRecibos", Sub(f) abriu = Procura(Of Faturacao.Web.CtrlCorrigeRecibos)(f) IsNot Nothing}},
                Sub() Clica(Campo(ferr, "btRecuperarRecibos")))
        Assert.True(abriu, String.Join(" | ", _textos))
        ' No unexpected window may appear anywhere in the test, including while the tool pages
        ' were being selected.
        Assert.Empty(_textos)
    End Sub

    <Fact>
    Public Sub S4_AgendaAbreGestaoDeDocumentos()
        Dim criada As Faturacao.DBASE.Models.Agenda.Agenda = Nothing
        ' Gives student 1 an agenda for the session's year. criada is set only when the helper had
        ' to create it.
        AgendaDoAluno1(criada)
        ' Payment notes show only to Inovar users (or Mozambique schools).
        Try
            ' Opens the invoicing menu for "1" with "inovar", so the payment notes tab is offered.
            Dim menu = Host.Programa.AbreEntrada(New String() {"MenuFaturacao", "1", "inovar"})
            _janela = New WF.Form With {.Width = 1280, .Height = 800}
            menu.Dock = WF.DockStyle.Fill
            _janela.Controls.Add(menu)
            _janela.Show()
            ' Find with searchAllChildren True reaches nested controls. First throws when the
            ' control is absent.
            Dim tabs = CType(menu.Controls.Find("TabControl1", True).First(), WF.TabControl)
            Avisos(Sub()
                       ' Index 1 is the page that holds LAgenda1, which the next lookup needs.
                       tabs.SelectedIndex = 1
                       WF.Application.DoEvents()
                   End Sub)
            Dim lg = menu.Controls.Find("LAgenda1", True).First()
            ' The agenda's "Documentos": document management with the query tabs.
            Dim abertos As New List(Of String)
            ' The action selects each tab of the management window in turn, letting DoEvents load
            ' it, and records the class names of the controls each page then holds.
            Janelas(New Dictionary(Of String, Action(Of WF.Form)) From {
                    {"JGestaoDocumentos", Sub(f)
                                              Dim t = Procura(Of WF.TabControl)(f, "TabControl1")
                                              For Each p In t.TabPages.Cast(Of WF.TabPage)().ToList()
                                                  t.SelectedTab = p
                                                  WF.Application.DoEvents()
                                                  For Each c As WF.Control In p.Controls
                                                      abertos.Add(c.GetType().Name)
                                                  Next
                                              Next
                                          End Sub}},
                Sub() Clica(Campo(lg, "BtDocumentos")))
            Assert.Empty(_textos)
            ' Each of the five query screens must have appeared on some tab.
            For Each ecra In {"ConsultaLiquidacoes", "ConsultaNotasCredito", "ConsultaNotasDebito", "ConsultaNotasLancamento", "ConsultaNotasPagamento"}
                Assert.Contains(ecra, abertos)
            Next
        Finally
            ' Deletes only an agenda this test created, leaving a pre-existing one in place.
            If criada IsNot Nothing Then Escalar("DELETE FROM agendas WHERE id = @p0", criada.ID)
        End Try
    End Sub

    <Fact>
    Public Sub M1_EstatisticasDeVendas()
        ' Issues a fresh invoice so the statistics map has at least one document to print.
        ContasCorrentesTests.Fatura(ContasCorrentesTests.NovoNif(), "Cliente estatísticas", 30D)
        Dim pasta = LimpaDescargasMapas("EstatVendas_*")
        AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.Estatisticas, New Dictionary(Of String, Action(Of WF.Form)) From {
            {"JOpcoesEstatisticas", Sub(j)
                                        Dim lst = CType(Campo(j, "chkLstTiposDoc"), WF.CheckedListBox)
                                        ' Remembers which document types were ticked, unticks them
                                        ' all, and prints so that the empty-selection warning
                                        ' appears. It then re-ticks the same ones and prints for
                                        ' real.
                                        Dim marcados = Enumerable.Range(0, lst.Items.Count).Where(Function(i) lst.GetItemChecked(i)).ToList()
                                        For Each i In marcados : lst.SetItemChecked(i, False) : Next
                                        Clica(Campo(j, "BtImprimir"))
                                        ' The warning window is dispatched by the timer during the
                                        ' nested loop of the click, so its text is already in
                                        ' _textos here.
                                        Assert.Contains(_textos, Function(t) t.Contains("Indique os tipos de documento a considerar para o mapa"))
                                        For Each i In marcados : lst.SetItemChecked(i, True) : Next
                                        Clica(Campo(j, "BtImprimir"))
                                    End Sub}})
        ' Exactly one statistics PDF must exist, and the earlier clean-up makes that count
        ' meaningful.
        Assert.True(Directory.GetFiles(pasta, "EstatVendas_*.pdf").Length = 1, String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub M3_DocumentosDeVendaEmitidos()
        Dim nif = ContasCorrentesTests.NovoNif()
        ContasCorrentesTests.Fatura(nif, "Cliente emitidos " & nif, 25D)
        Dim pasta = LimpaDescargasMapas("DocsVendaEmitidos_*")
        AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.DocumentosVendaEmitidos, New Dictionary(Of String, Action(Of WF.Form)) From {
            {"JOpcoesDocsEmitidos", Sub(j)
                                        ' btProcurar opens the client list, whose action picks the
                                        ' client. Only after that is printing requested.
                                        Clica(Campo(j, "btProcurar"))
                                        Clica(Campo(j, "BtImprimir"))
                                    End Sub},
            {"JListaClientes", Sub(j)
                                   Dim g = CType(Campo(j, "DGClientes"), WF.DataGridView)
                                   ' The client row is located by the NIF in its DadosCliente tag,
                                   ' and column 1 is made current before applying.
                                   g.CurrentCell = g.Rows.Cast(Of WF.DataGridViewRow)().First(Function(x) CType(x.Tag, Faturacao.ExternalServices.Domain.DadosCliente).Nif = nif).Cells(1)
                                   Clica(Campo(j, "BtAplicar"))
                               End Sub}})
        ' The PDF name joins the current year and the NIF. In year Y, NIF 123456789 gives
        ' DocsVendaEmitidos_Y_123456789.pdf.
        Assert.True(File.Exists(Path.Combine(pasta, "DocsVendaEmitidos_" & Date.Today.Year & "_" & nif & ".pdf")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub M4_AnaliseDeLiquidacoesDasVendas()
        ContasCorrentesTests.Fatura(ContasCorrentesTests.NovoNif(), "Cliente análise", 18D)
        Dim pasta = LimpaDescargasMapas("AnaliseLiquidacoesVendas_*")
        AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.AnaliseLiquidacoesVendas, New Dictionary(Of String, Action(Of WF.Form)) From {
            {"JOpcoesDocsEmitidosAno", Sub(j) Clica(Campo(j, "BtImprimir"))}})
        ' No client is chosen here, so the name ends with the year and an underscore, as in
        ' AnaliseLiquidacoesVendas_Y_.pdf.
        Assert.True(File.Exists(Path.Combine(pasta, "AnaliseLiquidacoesVendas_" & Date.Today.Year & "_.pdf")), String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub M8_PlanosDePagamentoPorAluno()
        ' Year 2031 is used only by this test. The plan applied for it is removed in Finally.
        Dim pl = PlanoAplicadoMapas(2031)
        Try
            Dim pasta = LimpaDescargasMapas("PlanoPagamentos.pdf")
            AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.PlanosPagamentosPorAluno, New Dictionary(Of String, Action(Of WF.Form)) From {
                {"JOpcoesClienteAno", Sub(j)
                                          ' The options window's year must match the plan's year,
                                          ' or the map would have no student to list.
                                          CType(Campo(j, "txtAno"), WF.TextBox).Text = "2031"
                                          Clica(Campo(j, "BtImprimir"))
                                      End Sub}})
            Assert.True(File.Exists(Path.Combine(pasta, "PlanoPagamentos.pdf")), String.Join(" | ", _textos))
        Finally
            ApagaPlanoMapas(pl)
        End Try
    End Sub

    <Fact>
    Public Sub M11_ExportacoesExcelDosAlunos()
        Dim pl = PlanoAplicadoMapas(2032)
        ' The school year is the one the host puts in the session when opening the menu.
        Faturacao.Web.SessionHelper.AnoLetivoInteiro = 2032
        Try
            Dim pasta = LimpaDescargasMapas("*.xlsx")
            ' No window is expected to need an action. Anything that opens is recorded and closed.
            AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.ExportAlunosAssociadosAosPlanos, New Dictionary(Of String, Action(Of WF.Form)))
            AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.ExportProdutosPorAluno, New Dictionary(Of String, Action(Of WF.Form)))
            For Each nome In {"AlunosAssocPlano.xlsx", "ProdutosPorAluno.xlsx"}
                Dim ficheiro = Path.Combine(pasta, nome)
                Assert.True(File.Exists(ficheiro), String.Join(" | ", _textos))
                ' An .xlsx file is a zip archive, so the first worksheet's XML is read directly to
                ' find the plan's student by name.
                Using z = IO.Compression.ZipFile.OpenRead(ficheiro), r As New StreamReader(z.GetEntry("xl/worksheets/sheet1.xml").Open())
                    Assert.Contains("Bruno Miguel Costa", r.ReadToEnd())
                End Using
            Next
        Finally
            ' Puts back the configured school year. CInt throws if the AnoLetivo setting is
            ' missing.
            Faturacao.Web.SessionHelper.AnoLetivoInteiro = CInt(System.Configuration.ConfigurationManager.AppSettings("AnoLetivo"))
            ApagaPlanoMapas(pl)
        End Try
    End Sub

    <Fact>
    Public Sub M12_MapaDeIva()
        ContasCorrentesTests.Fatura(ContasCorrentesTests.NovoNif(), "Cliente IVA", 40D)
        Dim pasta = LimpaDescargasMapas("MapaIVA.pdf")
        AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.MapaDeIVA, New Dictionary(Of String, Action(Of WF.Form)) From {
            {"JOpcoesData", Sub(j) Clica(Campo(j, "BtImprimir"))}})
        Assert.True(File.Exists(Path.Combine(pasta, "MapaIVA.pdf")), String.Join(" | ", _textos))
    End Sub

    ''' <summary>Relação de documentos: searches the given NIF's documents in the month (BtRefrescar) and returns the grid.</summary>
    Private Shared Function CarregaRelacaoMapas(j As WF.Form, nif As String) As WF.DataGridView
        ' The search is limited to the given NIF, so a fresh NIF yields exactly the test's own
        ' invoice.
        CType(Campo(j, "txtCliente"), WF.TextBox).Text = nif
        Clica(Campo(j, "BtRefrescar"))
        Return CType(Campo(j, "DGDocumentos"), WF.DataGridView)
    End Function

    <Fact>
    Public Sub M9_RelacaoDeDocumentosImprimeEnviaEExporta()
        Dim nif = ContasCorrentesTests.NovoNif()
        Dim nome = "Cliente relação " & nif
        ContasCorrentesTests.Fatura(nif, nome, 22D)
        ' The one pattern clears both Documento.pdf and Documentos.xls from earlier runs.
        Dim pasta = LimpaDescargasMapas("Documento*.*")
        Dim recebidas As New List(Of String)
        ' A local SMTP receiver collects incoming messages in recebidas. It is stopped in Finally
        ' so it does not outlive the test.
        Dim recetor = ContasCorrentesTests.RecetorSmtp(recebidas)
        ' Written by the JMostraLogsEmails action and polled by the JRelacaoDocumentos action,
        ' which runs in the same UI thread through nested message loops.
        Dim registou = False
        Try
            AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.RelacaoDocumentos, New Dictionary(Of String, Action(Of WF.Form)) From {
                {"JRelacaoDocumentos", Sub(j)
                                           Dim g = CarregaRelacaoMapas(j, nif)
                                           ' A fresh NIF with one invoice must show exactly one
                                           ' row.
                                           Assert.Equal(1, g.Rows.Count)
                                           Dim col = CType(Campo(j, "dgImgImprimir"), WF.DataGridViewColumn).Index
                                           ' A click on the print icon of row 0 opens the print
                                           ' options, whose action prints Documento.pdf.
                                           GetType(WF.DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, New Object() {New WF.DataGridViewCellEventArgs(col, 0)})
                                           Clica(Campo(j, "BtExportarDados"))
                                           ' The client has no e-mail: sending the ticked document (answering Yes to sending the rest) is refused.
                                           g.Rows(0).Cells(CType(Campo(j, "dgChkSelDoc"), WF.DataGridViewColumn).Index).Value = True
                                           Clica(Campo(j, "btEnviarEmail"))
                                           Assert.Contains(_textos, Function(t) t.Contains("Não existem emails válidos para enviar documentos"))
                                           ' With the e-mail on the client's record, the document goes by e-mail.
                                           Dim msg As String = ""
                                           ' Saves the client again with an e-mail, so the second
                                           ' send has a valid recipient.
                                           Call New Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(Nothing).GuardarCliente(New Faturacao.ExternalServices.Domain.DadosCliente With {.Nif = nif, .Nome = nome, .Email = "cliente.m9@example.org"}, msg)
                                           Clica(Campo(j, "btEnviarEmail"))
                                           ' Sending runs in the background and ends with the log of sends (JMostraLogsEmails).
                                           Dim limite = Date.Now.AddSeconds(30)
                                           ' Pumps messages for up to 30 seconds so the timer can
                                           ' dispatch the log window that appears when the
                                           ' background send ends. The loop stops as soon as that
                                           ' window has shown the recipient.
                                           Do While Not registou AndAlso Date.Now < limite
                                               WF.Application.DoEvents()
                                               Threading.Thread.Sleep(50)
                                           Loop
                                       End Sub},
                {"JOcoesImpressao", Sub(j) Clica(Campo(j, "BtImprimir"))},
                {"JMostraLogsEmails", Sub(j) registou = TextoDeGrelhas(j).Contains("cliente.m9@example.org")},
                {"JConfirmaEnvioEmail", Sub(j)
                                            ' Fills the sender, subject and message before
                                            ' confirming the send.
                                            CType(Campo(j, "txtDe"), WF.TextBox).Text = "escola@example.org"
                                            CType(Campo(j, "txtAssunto"), WF.TextBox).Text = "Documentos"
                                            CType(Campo(j, "txtMensagem"), WF.TextBox).Text = "Segue em anexo."
                                            Clica(Campo(j, "BtEnviarEmail"))
                                        End Sub}})
        Finally
            recetor.Stop()
        End Try
        ' The four checks run after the receiver has stopped. Each shows _textos on failure.
        Assert.True(File.Exists(Path.Combine(pasta, "Documento.pdf")), String.Join(" | ", _textos))
        Assert.True(File.Exists(Path.Combine(pasta, "Documentos.xls")), String.Join(" | ", _textos))
        Assert.True(recebidas.Any(Function(m) m.Contains("cliente.m9@example.org")), String.Join(" | ", _textos))
        Assert.True(registou, String.Join(" | ", _textos))
    End Sub

    <Fact>
    Public Sub M10_AnulaDocumentoNaRelacaoDeDocumentos()
        Dim nif = ContasCorrentesTests.NovoNif()
        Dim fa = ContasCorrentesTests.Fatura(nif, "Cliente anular " & nif, 19D)
        AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.RelacaoDocumentos, New Dictionary(Of String, Action(Of WF.Form)) From {
            {"JRelacaoDocumentos", Sub(j)
                                       ' Without loading the grid there is no current document, so
                                       ' annulling must warn first.
                                       Clica(Campo(j, "btnAnularDocumento"))
                                       Assert.Contains(_textos, Function(t) t.Contains("Indique o Documento que pretende Anular"))
                                       Dim g = CarregaRelacaoMapas(j, nif)
                                       ' Makes a cell of the only row current, which selects the
                                       ' document to annul.
                                       g.CurrentCell = g.Rows(0).Cells(2)
                                       Clica(Campo(j, "btnAnularDocumento"))
                                   End Sub}})
        ' The invoice's anulado flag in the invoicing service must now be true.
        Assert.True(CBool(Escalar("SELECT anulado FROM ws_documentos WHERE id_doc = @p0", fa.IDdoc)), String.Join(" | ", _textos))
        Assert.Contains(_textos, Function(t) t.Contains("Concluido"))
    End Sub

    <Fact>
    Public Sub M13_ListaECorrigeResponsaveisFinanceiros()
        Dim nif = ContasCorrentesTests.NovoNif()
        ' A new financial guardian with a fresh NIF, so the search below finds exactly one row.
        Dim r As New Faturacao.ExternalServices.Domain.Responsavel(0, 1, "Responsável M13", nif, 0, False, "Pai", "", "", "", "", "", "Pai", False, nif, nif)
        r.Country = "PT" : r.Moeda = "EUR"
        Dim api As New Faturacao.API.V1.ResponsaveisFinanceiros(Faturacao.Web.ApplicationHelper.GetCnnStrIdent())
        ' Saved through the API so that the list screen reads it from the database.
        api.Save(r, "testes")
        Dim pasta = LimpaDescargasMapas("Responsaveis.xls")
        ' The fix (double click) is offered only to Inovar users, as the host marks them in the session.
        Try
            AbreMapaMapas(Faturacao.ExternalServices.WebServiceFaturacao.Mapas.MapasBase.TipoMapa.ResponsaveisFinanceiros, New Dictionary(Of String, Action(Of WF.Form)) From {
                {"JGenerico", Sub(j)
                                  ' The generic window hosts a ResponsaveisCtrl, which is found by
                                  ' type rather than by name.
                                  Dim ctrl = Procura(Of Faturacao.Web.ResponsaveisCtrl)(j)
                                  CType(Campo(ctrl, "txtPesquisa"), WF.TextBox).Text = nif
                                  Clica(Campo(ctrl, "btnPesquisa"))
                                  Dim g = CType(Campo(ctrl, "DGResponsaveis"), WF.DataGridView)
                                  Assert.Equal(1, g.Rows.Count)
                                  Clica(Campo(ctrl, "BtExcel"))
                                  ' The protected double-click handler is invoked on cell (0,0),
                                  ' opening the correction window offered only with inovar.
                                  GetType(WF.DataGridView).GetMethod("OnCellContentDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, New Object() {New WF.DataGridViewCellEventArgs(0, 0)})
                              End Sub},
                {"JCorrigirDadosResponsaveis", Sub(j)
                                                   ' Saving with an empty name must warn. Then the
                                                   ' corrected name is saved.
                                                   CType(Campo(j, "TxtNome"), WF.TextBox).Text = ""
                                                   Clica(Campo(j, "BtGravar"))
                                                   CType(Campo(j, "TxtNome"), WF.TextBox).Text = "Responsável M13 corrigido"
                                                   Clica(Campo(j, "BtGravar"))
                                               End Sub}}, inovar:=True)
            Assert.Contains(_textos, Function(t) t.Contains("Indique um nome para o Responsável"))
            Assert.True(File.Exists(Path.Combine(pasta, "Responsaveis.xls")), String.Join(" | ", _textos))
            ' Reads the guardian back through the API to prove the correction reached the
            ' database.
            Assert.Equal("Responsável M13 corrigido", api.Get(r.Id).NomeResponsavel)
        Finally
            Escalar("DELETE FROM responsaveis WHERE nif = @p0", nif)
        End Try
    End Sub

    <Fact>
    Public Sub S5_NotasDeLancamentoFiltramPeloInicioDoNif()
        Dim criada As Faturacao.DBASE.Models.Agenda.Agenda = Nothing
        Dim agenda = AgendaDoAluno1(criada)
        Dim nif = ContasCorrentesTests.NovoNif()
        ' A pending NL document for the NIF, tied to student 1's agenda, with ExternalIDdoc "S5-"
        ' plus the NIF.
        Dim doc As New Faturacao.DBASE.Models.Documentos.DocumentoPendenteCC(0, "S5-" & nif, "C-S5", "Cliente S5", nif, "NL", "NL", "A", 1, Date.Today,
                                                                           Date.Today, 10, False, "", "", "", "", Date.Now, Date.Now, agenda.ID)
        Call New Faturacao.DBASE.Services.Documentos.DocumentosPendentesCCService().SaveDocumento(doc, "testes")
        Try
            ' The client filter is the start of the client's NIF.
            Dim consulta As New Faturacao.Web.ConsultaNotasLancamento
            _janela = New WF.Form With {.Width = 1280, .Height = 800}
            consulta.Dock = WF.DockStyle.Fill
            _janela.Controls.Add(consulta)
            _janela.Show()
            Avisos(Sub() consulta.PopulateForm(Faturacao.Web.ApplicationHelper.DadosAcesso(), New List(Of Faturacao.DBASE.Models.Agenda.Agenda) From {agenda},
                                               New Dictionary(Of Integer, Faturacao.ExternalServices.Domain.Responsavel), nif.Substring(0, 6), Date.Today, Date.Today))
            Dim grelha = CType(Campo(consulta, "DGDocumentos"), WF.DataGridView)
            ' The row is identified through the DocumentoPendenteCC held in its Tag.
            Assert.Contains(grelha.Rows.Cast(Of WF.DataGridViewRow)(), Function(r) CType(r.Tag, Faturacao.DBASE.Models.Documentos.DocumentoPendenteCC).ExternalIDdoc = "S5-" & nif)
        Finally
            ' The pending document is removed before the agenda it points to.
            Escalar("DELETE FROM documentospendentescc WHERE iddoc = @p0", "S5-" & nif)
            If criada IsNot Nothing Then Escalar("DELETE FROM agendas WHERE id = @p0", criada.ID)
        End Try
    End Sub

    <Fact>
    Public Sub S6_HistoricoDeAvisosDeFaturacaoProcuraPorTermos()
        Dim lista As New List(Of Faturacao.Logs.Models.AvisosFaturacaoEmail) From {
            New Faturacao.Logs.Models.AvisosFaturacaoEmail With {.CriadoEm = Date.Now, .CriadoPor = "Secretaria", .NomeAluno = "Ana Sofia Martins", .NumProcesso = "101", .Responsavel = "Pai", .Detalhes = "Aviso"},
            New Faturacao.Logs.Models.AvisosFaturacaoEmail With {.CriadoEm = Date.Now, .CriadoPor = "Tesouraria", .NomeAluno = "Bruno Miguel Costa", .NumProcesso = "102", .Responsavel = "Mãe", .Detalhes = "Aviso"}}
        ' The control is filled directly and never shown, and _janela stays Nothing.
        Dim logs As New Faturacao.Web.LogsAvisosFaturacao
        logs.PopulateForm(lista)
        ' Sets the search box and calls FiltraDados itself, returning the filtered list without
        ' any click.
        Dim procura = Function(texto As String)
                          CType(Campo(logs, "txtProcurar"), WF.TextBox).Text = texto
                          Return logs.FiltraDados()
                      End Function
        ' The user is found by name whatever the case typed.
        Assert.Equal({"Secretaria"}, procura("secretaria").Select(Function(x) x.CriadoPor))
        ' A term that matches nothing leaves nothing for the next one.
        Assert.Empty(procura("Carlos; Bruno"))
    End Sub

    ''' <summary>Student 1's agenda for the school year; created (and handed back in criada, for the test to delete) when missing.</summary>
    Private Shared Function AgendaDoAluno1(ByRef criada As Faturacao.DBASE.Models.Agenda.Agenda) As Faturacao.DBASE.Models.Agenda.Agenda
        ' Uses the session's school year, so it follows any change a test makes to that year.
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        ' Creates the agenda only when missing and reports it through criada. Callers then delete
        ' only what they made.
        If ag.GetAgenda(1, ano) Is Nothing Then criada = ag.SaveAgenda(New Faturacao.DBASE.Models.Agenda.Agenda(0, ano, 1, ""), "testes")
        ' Reads the agenda again, so the caller gets the stored record even when it was just
        ' created.
        Return ag.GetAgenda(1, ano)
    End Function

    ''' <summary>
    ''' Issues a plain receipt (REC) for a new invoice of one client per value, stores the first on student 1's agenda,
    ''' opens ConsultaLiquidacoes with that receipt selected and runs anula with the receipt's id; removes what it stored.
    ''' </summary>
    Private Sub AnulaNasLiquidacoes(valores As Decimal(), anula As Action(Of Faturacao.Web.ConsultaLiquidacoes, String))
        Dim criada As Faturacao.DBASE.Models.Agenda.Agenda = Nothing
        Dim agenda = AgendaDoAluno1(criada)
        ' All invoices share one NIF, so their receipts belong to the same client and come from
        ' the same series.
        Dim nif = ContasCorrentesTests.NovoNif()
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV3(Nothing)
        Dim msg As String = ""
        Dim recibos As New List(Of Faturacao.ExternalServices.Domain.Documento)
        ' Each value gets its own invoice and a REC receipt for its full amount. With {15, 5} two
        ' receipts are issued, so the first is no longer the last of its series.
        For Each v In valores
            Dim fa = ContasCorrentesTests.Fatura(nif, "Cliente Liquidações", v)
            recibos.Add(ws.CriaRecibo(New List(Of Faturacao.ExternalServices.Domain.Documento) From {New Faturacao.ExternalServices.Domain.Documento With {.IDdoc = fa.IDdoc, .TotalDocumento = v}}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", ""))
            ' A Nothing receipt fails the test with the service's message.
            Assert.True(recibos.Last() IsNot Nothing, msg)
        Next
        Dim rec = recibos.First()
        ' Only the first receipt is stored with its lines on student 1's agenda, so it is the one
        ' the query lists.
        Call New Faturacao.DBASE.Services.Documentos.DocumentosLiquidacaoService().GravaReciboLinhas(rec, agenda.ID, False, Faturacao.Web.ApplicationHelper.DadosAcesso(), "testes")
        Try
            Dim consulta As New Faturacao.Web.ConsultaLiquidacoes
            _janela = New WF.Form With {.Width = 1280, .Height = 800}
            consulta.Dock = WF.DockStyle.Fill
            _janela.Controls.Add(consulta)
            _janela.Show()
            Avisos(Sub() consulta.PopulateForm(Faturacao.Web.ApplicationHelper.DadosAcesso(), New List(Of Faturacao.DBASE.Models.Agenda.Agenda) From {agenda},
                                               New Dictionary(Of Integer, Faturacao.ExternalServices.Domain.Responsavel), nif, Date.Today, Date.Today))
            Dim grelha = CType(Campo(consulta, "DGDocumentos"), WF.DataGridView)
            ' The row is found through the DocumentoDeLiquidacao in its Tag, by the receipt's
            ' external id.
            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CType(r.Tag, Faturacao.DBASE.Models.Documentos.DocumentoDeLiquidacao).ExternalIDRecibo = rec.IDdoc)
            ' A DataGridView refuses an invisible cell as CurrentCell, so the first visible cell
            ' of the row is used.
            grelha.CurrentCell = linha.Cells.Cast(Of WF.DataGridViewCell)().First(Function(c) c.Visible)
            anula(consulta, rec.IDdoc)
        Finally
            ' Lines are deleted before the settlement document they belong to. The agenda goes
            ' last, and only when it was created here.
            Escalar("DELETE FROM linhasdocliquidacao WHERE iddocliquidacao IN (SELECT id FROM documentosliquidacao WHERE iddoc = @p0)", rec.IDdoc)
            Escalar("DELETE FROM documentosliquidacao WHERE iddoc = @p0", rec.IDdoc)
            If criada IsNot Nothing Then Escalar("DELETE FROM agendas WHERE id = @p0", criada.ID)
        End Try
    End Sub

    <Fact>
    Public Sub S7_LiquidacoesAnulaUmReciboSimples()
        ' A plain receipt (type REC), the last of its series, is annulled from the receipts tab.
        AnulaNasLiquidacoes({20D},
                            Sub(consulta, idRecibo)
                                ' Annulling the last REC of its series must not bring up the
                                ' invoice-receipt message.
                                Avisos(Sub() Clica(Campo(consulta, "btnAnular")))
                                Assert.DoesNotContain(_textos, Function(t) t.Contains("fatura-recibo"))
                                ' The receipt's anulado flag in the invoicing service confirms the
                                ' annulment.
                                Assert.True(CBool(Escalar("SELECT anulado FROM ws_documentos WHERE id_doc = @p0", idRecibo)), String.Join(" | ", _textos))
                            End Sub)
    End Sub

    <Fact>
    Public Sub S8_LiquidacoesOfereceEstornoDoReciboQueNaoEOUltimo()
        ' A plain receipt that is no longer the last of its series cannot be annulled: the reversal is offered.
        AnulaNasLiquidacoes({15D, 5D},
                            Sub(consulta, idRecibo)
                                Dim estorno = False
                                ' The reversal window only needs to appear. Its action notes it
                                ' and the window is then closed.
                                Janelas(New Dictionary(Of String, Action(Of WF.Form)) From {{"JEstornoRecibos", Sub(f) estorno = True}}, Sub() Clica(Campo(consulta, "btnAnular")))
                                Assert.True(estorno, String.Join(" | ", _textos))
                            End Sub)
    End Sub

End Class
