' Tests of the jobs of the configuration menus (FormConf / MenuConfiguracao) and of the general menu
' (MenuFaturacaoDiversos), opened by the start as the school's program opens them, on the local
' PostgreSQL database. Screens are handled by name (late binding), as the start creates them.
Imports System.IO
Imports System.Reflection
Imports Xunit
Imports WF = System.Windows.Forms

' Opens the configuration menu through the start (with the given entry) and drives its screens; base of this menu's test classes.
Public MustInherit Class TestesDoMenuConfiguracao
    Implements IDisposable

    ''' <summary>
    ''' The window the start opened for this test. Janelas never treats it as a dialog, and Dispose
    ''' closes it.
    ''' </summary>
    Protected ReadOnly _janela As WF.Form
    ''' <summary>
    ''' The menu control named MenuConfiguracao1 inside _janela. Separador finds its "tabPages"
    ''' control from here.
    ''' </summary>
    Protected ReadOnly _menu As WF.Control
    ''' <summary>
    ''' Holds the text of each modal window that Janelas answers without a named action, plus "ERRO
    ''' " with the exception text of any action that throws. xUnit builds a new instance for each
    ''' test, so the list starts empty in every test and assertions such as Assert.Empty(_textos)
    ''' mean no warning appeared.
    ''' </summary>
    Protected ReadOnly _textos As New List(Of String)

    ''' <summary>
    ''' Sets up the context before AbreEntrada. The window is then shown so its controls exist, and
    ''' their load code has run, before _menu is looked up inside it. The entry words go to
    ''' AbreEntrada as given, e.g. "FormConf" from ConfiguracaoTests.
    ''' </summary>
    Protected Sub New(ParamArray entrada As String())
        Host.Programa.CriaContexto()
        _janela = CType(Host.Programa.AbreEntrada(entrada), WF.Form)
        _janela.Show()
        _menu = Procura(Of WF.Control)(_janela, "MenuConfiguracao1")
    End Sub

    ''' <summary>
    ''' xUnit calls Dispose after each test, so each test's window is closed before the next test
    ''' opens its own.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _janela.Close()
    End Sub

#Region "Ajudas"

    ''' <summary>Clicks the cell (row, column) of a grid.</summary>
    Protected Shared Sub ClicaCelula(grelha As WF.DataGridView, linha As Integer, coluna As Integer)
        ' Raises the grid's protected OnCellContentClick by reflection, so the CellContentClick
        ' handlers run as they would for a click on an image or check cell, with no mouse.
        ' DataGridViewCellEventArgs takes the column first, so ClicaCelula(g, 0, 4) passes column
        ' 4 of row 0.
        GetType(WF.DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grelha, New Object() {New WF.DataGridViewCellEventArgs(coluna, linha)})
    End Sub

    ''' <summary>
    ''' Selects the page of _menu's "tabPages" control whose Name is nome and returns it. Callers
    ''' take Controls(0), the page's first control. First throws if no page has that name.
    ''' </summary>
    Protected Function Separador(nome As String) As WF.TabPage
        Dim tabs = Procura(Of WF.TabControl)(_menu, "tabPages")
        Dim pagina = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(p) p.Name = nome)
        tabs.SelectedTab = pagina
        ' DoEvents processes the messages raised by the change of tab, so whatever the page loads
        ' when it is shown is in place before the caller reads it.
        WF.Application.DoEvents()
        Return pagina
    End Function

    ''' <summary>
    ''' While it runs, each modal window that opens and is named nome is passed to acao and closed. The
    ''' text of the others (warnings, questions answered Yes) goes to _textos.
    ''' </summary>
    Protected Sub Janelas(nome As String, acao As Action(Of WF.Form), corre As Action)
        ' Wraps the one name and action in a dictionary for the overload below. Avisos passes ""
        ' and Nothing, which sends every window to the text-and-Yes path.
        Janelas(New Dictionary(Of String, Action(Of WF.Form)) From {{nome, acao}}, corre)
    End Sub

    ''' <summary>As above, with one action per window name.</summary>
    Protected Sub Janelas(acoes As Dictionary(Of String, Action(Of WF.Form)), corre As Action)
        ' Holds the forms already dispatched. A form stays in OpenForms for several ticks until
        ' its posted action closes it, and without this set it would be handled again on each of
        ' those ticks.
        Dim tratadas As New HashSet(Of WF.Form)
        ' The HttpContext of the test's thread when Janelas starts. Each posted action assigns it
        ' back before driving a window, so code running in the dialogs sees that same
        ' HttpContext.Current.
        Dim contexto = System.Web.HttpContext.Current
        ' A WinForms timer ticks on the UI thread through the message loop. It therefore keeps
        ' firing while corre is blocked inside ShowDialog, whose modal loop pumps messages. Open
        ' forms are scanned every 50 ms.
        Dim tm As New WF.Timer With {.Interval = 50}
        AddHandler tm.Tick,
            Sub()
                ' ToList takes a snapshot first, because actions open and close forms and so
                ' change OpenForms while the loop reads it.
                For Each f In WF.Application.OpenForms.Cast(Of WF.Form)().ToList()
                    ' Only visible modal windows other than _janela are handled. A non-modal host,
                    ' such as the form AbreDiversos shows, is skipped.
                    If f Is _janela OrElse Not f.Visible OrElse Not f.Modal OrElse tratadas.Contains(f) Then Continue For
                    ' Progress bar windows are left alone: they are neither recorded in _textos
                    ' nor closed.
                    If TypeOf f Is TaskBarEx.FrmProgressBar Then Continue For
                    tratadas.Add(f)
                    ' Outside the Tick, so that the windows this one opens are handled too.
                    Dim janela = f
                    ' BeginInvoke posts the work so it runs after this Tick returns. The timer can
                    ' then tick again and reach any window this action opens.
                    f.BeginInvoke(New Action(
                        Sub()
                            System.Web.HttpContext.Current = contexto
                            Try
                                ' The window's type name picks the action, e.g. a form of type
                                ' JEditarPlano runs acoes("JEditarPlano"). A name missing from the
                                ' dictionary, or mapped to Nothing, falls to the Else branch.
                                If acoes.ContainsKey(janela.GetType().Name) AndAlso acoes(janela.GetType().Name) IsNot Nothing Then
                                    acoes(janela.GetType().Name)(janela)
                                Else
                                    ' A window with no action counts as a message. Its text is
                                    ' kept, and if it has a btnSim button that button is pressed,
                                    ' which answers a question Yes. A plain warning has no btnSim
                                    ' and is only closed below.
                                    _textos.Add(TextoDe(janela))
                                    Dim sim = Procura(Of WF.Button)(janela, "btnSim")
                                    If sim IsNot Nothing Then Clica(sim)
                                End If
                            Catch ex As Exception
                                ' An exception in an action is recorded as text instead of
                                ' escaping into the message loop. Tests see it as an entry
                                ' starting with "ERRO"; J16 checks that none does.
                                _textos.Add("ERRO " & ex.ToString())
                            End Try
                            ' Closes the window if the action left it open. This ends its
                            ' ShowDialog, so the code that opened it carries on. A window the
                            ' action already closed or disposed is left alone.
                            If Not janela.IsDisposed AndAlso janela.Visible Then janela.Close()
                        End Sub))
                Next
            End Sub
        tm.Start()
        Try
            ' corre clicks whatever opens the first window. If that click shows a dialog with
            ' ShowDialog, corre returns only after the dialog has been closed.
            corre()
        Finally
            ' Stops the timer even when corre throws, so no scanning goes on into the test's next
            ' steps.
            tm.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Runs corre while each modal window that appears is recorded in _textos and answered Yes
    ''' where it has btnSim.
    ''' </summary>
    Protected Sub Avisos(corre As Action)
        Janelas("", Nothing, corre)
    End Sub

#End Region

End Class

Public Class ConfiguracaoTests
    Inherits TestesDoMenuConfiguracao

    Public Sub New()
        ' Opens the configuration menu through the "FormConf" entry.
        MyBase.New("FormConf")
    End Sub

    <Fact>
    Public Sub CadaSeparadorAbreSemErros()
        ' Selects each tab in turn under Avisos. Any warning or action error raised while a page
        ' opens lands in _textos and fails the final Empty check.
        Dim tabs = Procura(Of WF.TabControl)(_menu, "tabPages")
        For Each p In tabs.TabPages.Cast(Of WF.TabPage)().ToList()
            Avisos(Sub() Separador(p.Name))
        Next
        Assert.Empty(_textos)
    End Sub

    ''' <summary>Opens the Produtos tab and creates a product through the edit window.</summary>
    Private Function CriaProduto(referencia As String, descricao As String, preco As String) As WF.Control
        ' The product edit window opened by btAdicionar is filled in and saved by the action. The
        ' returned lista is the Produtos page's first control, which holds DGProdutos and
        ' btAdicionar.
        Dim lista = Separador("TabProdutos").Controls(0)
        Janelas("JEditarProdutoV2",
                Sub(f)
                    Procura(Of WF.TextBox)(f, "TxtReferencia").Text = referencia
                    Procura(Of WF.TextBox)(f, "TxtDescricao").Text = descricao
                    Procura(Of WF.TextBox)(f, "TxtPreco").Text = preco
                    Dim iva = Procura(Of WF.ComboBox)(f, "CmbIVA")
                    ' If no VAT rate is selected, the first entry is taken, so the window always
                    ' has a rate before BtGravar.
                    If iva.SelectedIndex < 0 Then iva.SelectedIndex = 0
                    Clica(Procura(Of WF.Button)(f, "BtGravar"))
                End Sub,
                Sub() Clica(Procura(Of WF.Button)(lista, "btAdicionar")))
        Return lista
    End Function

    Private Shared Sub ApagaProduto(referencia As String)
        ' Deletes every artigos row with that reference, duplicates included. It does nothing if
        ' there is none.
        Escalar("DELETE FROM artigos WHERE referencia = @p0", referencia)
    End Sub

    Private Shared Function TemLinha(grelha As WF.DataGridView, teste As Func(Of Object, Boolean)) As Boolean
        ' Only rows with a Tag, the object bound to the row, are tested. teste receives it as
        ' Object, and late binding reads members such as Referencia or Nome.
        Return grelha.Rows.Cast(Of WF.DataGridViewRow)().Any(Function(r) r.Tag IsNot Nothing AndAlso teste(r.Tag))
    End Function

    <Fact>
    Public Sub J02_CriaProdutoComPrecoEIva()
        ' HHmmssfff makes the reference unique per millisecond within a day, e.g. "TK143005123" at
        ' 14:30:05.123.
        Dim ref = "TK" & DateTime.Now.ToString("HHmmssfff")
        Try
            ' 12.5D.ToString() formats with the current culture, so under pt-PT it becomes "12,5".
            ' The database must then hold 12.5.
            Dim lista = CriaProduto(ref, "Visita de estudo", 12.5D.ToString())
            Assert.Empty(_textos)
            Assert.Equal(12.5D, CDec(Escalar("SELECT (dados::json->>'Preco')::numeric FROM artigos WHERE referencia = @p0", ref)))
            Assert.True(TemLinha(Procura(Of WF.DataGridView)(lista, "DGProdutos"), Function(a) a.Referencia = ref))
            ' The same reference again: the check's warning.
            CriaProduto(ref, "Outra", "1")
            ' The duplicate warning opens from inside the edit window. The timer handles it as a
            ' window with no action, so its text reaches _textos.
            Assert.Contains(_textos, Function(t) t.Contains("Já Existe um produto com a Referência " & ref))
            ' A price typed with a dot is not a number in pt-PT: the box says so on leaving it (the screens' own "0.00" stays valid).
            Dim aviso = "", zero = ""
            ' Only the price box's validation is exercised here. The window is closed by Janelas
            ' without saving.
            Janelas("JEditarProdutoV2", Sub(f)
                                            Dim preco = Procura(Of WF.TextBox)(f, "TxtPreco")
                                            preco.Text = "0.00"
                                            ' Validating is raised by hand, as leaving the box
                                            ' would raise it. The error text set for each value is
                                            ' then read back.
                                            Dispara(preco, "OnValidating", New ComponentModel.CancelEventArgs())
                                            zero = Campo(Of WF.ErrorProvider)(preco, "_erro").GetError(preco)
                                            preco.Text = "12.30"
                                            Dispara(preco, "OnValidating", New ComponentModel.CancelEventArgs())
                                            aviso = Campo(Of WF.ErrorProvider)(preco, "_erro").GetError(preco)
                                        End Sub, Sub() Clica(Procura(Of WF.Button)(lista, "btAdicionar")))
            Assert.Equal("Indique um valor numérico positivo.", aviso)
            Assert.Equal("", zero)
        Finally
            ' Runs even when an assertion fails, so the product never outlives the test.
            ApagaProduto(ref)
        End Try
    End Sub

    ''' <summary>Opens the configuration menu as an Inovar user (buttons of that profile only) on the Produtos tab.</summary>
    Private Shared Function ProdutosInovarEcras(ByRef janela As WF.Form) As WF.Control
        ' Opens a second configuration window, separate from _janela, with the extra "inovar"
        ' entry word. The caller receives it through janela so it can close it.
        janela = CType(Host.Programa.AbreEntrada(New String() {"FormConf", "inovar"}), WF.Form)
        janela.Show()
        ' The tab control is searched from this window itself, because _menu belongs to _janela.
        Dim tabs = Procura(Of WF.TabControl)(janela, "tabPages")
        tabs.SelectedTab = tabs.TabPages.Cast(Of WF.TabPage)().First(Function(p) p.Name = "TabProdutos")
        WF.Application.DoEvents()
        Return tabs.SelectedTab.Controls(0)
    End Function

    <Fact>
    Public Sub J08_LogDaConfiguracaoDasAtividadesExtra()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        ' antes is the highest log id before the test (0 on an empty table), so the cleanup
        ' deletes only the logs written after it.
        Dim antes = CInt(Escalar("SELECT coalesce(max(id), 0) FROM fac_logs"))
        Try
            CriaPlano(nome)
            ' The plan was created through _janela's Planos tab. Its id is read back by its
            ' time-stamped name.
            Dim idPlano = CInt(Escalar("SELECT id FROM planospagamento WHERE nome = @p0", nome))
            Dim janela As WF.Form = Nothing
            Dim botao = Procura(Of WF.Button)(ProdutosInovarEcras(janela), "btConfigurarAtividadesExtra")
            ' Links Natação to the new plan and saves.
            Janelas("JConfAtividadesExtraPlano",
                    Sub(f)
                        Dim grelha = Procura(Of WF.DataGridView)(f, "DGDados")
                        ' Finds the row whose bound object has DescricaoAtividade Natação and puts
                        ' the new plan's id in that row's plan combo column.
                        Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.DescricaoAtividade = "Natação")
                        linha.Cells(CInt(Campo(f, "dgCmbPlano").Index)).Value = idPlano
                        Clica(Procura(Of WF.Button)(f, "btGravar"))
                    End Sub, Sub() Clica(botao))
            ' The save must have stored the plan id in atividadesextraplano for the current school
            ' year.
            Assert.Equal(idPlano, CInt(Escalar("SELECT fkplano FROM atividadesextraplano WHERE anoletivo = @p0 AND fkatividade = 12", ano)))
            ' "Ver logs": the change shows in the list.
            Dim logs As New List(Of String)
            ' The outer window's action clicks btVerLogs. The log window this opens is handled on
            ' a later tick by its own entry, which turns each ListView item into one string of its
            ' subitem texts joined by spaces. Only after it closes is the outer window closed.
            Dim acoes As New Dictionary(Of String, Action(Of WF.Form)) From {
                {"JConfAtividadesExtraPlano", Sub(f) Clica(Procura(Of WF.Button)(f, "btVerLogs"))},
                {"JLogAtividadesExtra", Sub(f) logs.AddRange(Procura(Of WF.ListView)(f, "LVLogs").Items.Cast(Of WF.ListViewItem)().Select(Function(i) String.Join(" ", i.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().Select(Function(x) x.Text))))}}
            Janelas(acoes, Sub() Clica(botao))
            ' E.g. with plan id 57, some log line must mention both Natação and "Plano 57".
            Assert.Contains(logs, Function(t) t.Contains("Natação") AndAlso t.Contains("Plano " & idPlano))
            janela.Close()
        Finally
            ' Unlinks the plans from the rows the test may have touched this year and removes the
            ' logs written since antes, then deletes the plan.
            Escalar("UPDATE atividadesextraplano SET fkplano = 0 WHERE anoletivo = @p0 AND fkatividade IN (12, 13)", ano)
            Escalar("DELETE FROM fac_logs WHERE id > @p0", antes)
            ApagaPlano(nome)
        End Try
    End Sub

    <Fact>
    Public Sub J03_RemoveProduto()
        Dim ref = "TK" & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaProduto(ref, "Material escolar", "3")
            Dim grelha = Procura(Of WF.DataGridView)(lista, "DGProdutos")
            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Referencia = ref)
            ' Makes the product's row current before the click on its remove image, as a user's
            ' click would.
            grelha.CurrentCell = linha.Cells(1)
            ' Avisos answers the confirmation Yes through btnSim and keeps its text for the next
            ' check.
            Avisos(Sub() ClicaCelula(grelha, linha.Index, CInt(Campo(lista, "dgImgRemover").Index)))
            Assert.Contains(_textos, Function(t) t.Contains("Deseja Remover o Produto ?"))
            Assert.Equal(0L, CLng(Escalar("SELECT count(*) FROM artigos WHERE referencia = @p0", ref)))
            ' The grid must have dropped the row as well as the database.
            Assert.False(TemLinha(grelha, Function(a) a.Referencia = ref))
        Finally
            ApagaProduto(ref)
        End Try
    End Sub

    <Fact>
    Public Sub J04_PesquisaEExportaProdutos()
        Dim ref = "TK" & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaProduto(ref, "Caderno pautado", "2")
            Procura(Of WF.TextBox)(lista, "txtPesquisa").Text = "pautado"
            Avisos(Sub() Clica(Procura(Of WF.Button)(lista, "btnPesquisa")))
            ' The search for "pautado" must leave exactly one row, the product just created.
            Assert.Equal(1, Procura(Of WF.DataGridView)(lista, "DGProdutos").Rows.Count)
            Dim ficheiro = Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), "Produtos.xls")
            ' Deleting any earlier export first makes the existence check prove that this click
            ' wrote the file.
            If File.Exists(ficheiro) Then File.Delete(ficheiro)
            Avisos(Sub() Clica(Procura(Of WF.Button)(lista, "BtExcel")))
            Assert.True(File.Exists(ficheiro))
            Assert.Empty(_textos)
        Finally
            ApagaProduto(ref)
        End Try
    End Sub

    ''' <summary>Opens the Planos tab and creates a plan through the edit window.</summary>
    Private Function CriaPlano(nome As String) As WF.Control
        ' Same pattern as CriaProduto, on the Planos page: JEditarPlano gets the name and is
        ' saved.
        Dim lista = Separador("TabPlanos").Controls(0)
        Janelas("JEditarPlano",
                Sub(f)
                    Procura(Of WF.TextBox)(f, "TxtDescricao").Text = nome
                    Clica(Procura(Of WF.Button)(f, "BtGravar"))
                End Sub,
                Sub() Clica(Procura(Of WF.Button)(lista, "btAdicionar")))
        Return lista
    End Function

    Private Shared Sub ApagaPlano(nome As String)
        ' Deletes by name in every school year, so copies made by J15 go too.
        Escalar("DELETE FROM planospagamento WHERE nome = @p0", nome)
    End Sub

    <Fact>
    Public Sub J12_CriaPlanoDePagamento()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaPlano(nome)
            Assert.Empty(_textos)
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM planospagamento WHERE nome = @p0", nome)))
            Assert.True(TemLinha(Procura(Of WF.DataGridView)(lista, "DGPlanos"), Function(p) p.Nome = nome))
            ' A second plan with the same name must be refused with the warning checked next.
            CriaPlano(nome)
            Assert.Contains(_textos, Function(t) t.Contains("Já existe um plano com este nome no ano letivo selecionado"))
        Finally
            ApagaPlano(nome)
        End Try
    End Sub

    <Fact>
    Public Sub J12_EscolheSerieDoPlanoEmJSeries()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        ' ON CONFLICT DO NOTHING keeps the insert from failing when a KS series for FA already
        ' exists.
        Escalar("INSERT INTO ws_series (tipo_doc, serie, descricao) VALUES ('FA', 'KS', 'Série KS de faturas') ON CONFLICT DO NOTHING")
        Try
            Dim lista = Separador("TabPlanos").Controls(0)
            Dim acoes As New Dictionary(Of String, Action(Of WF.Form)) From {
                {"JEditarPlano", Sub(f)
                                     Procura(Of WF.TextBox)(f, "TxtDescricao").Text = nome
                                     ' Unticking the default series lets a series be chosen for
                                     ' each document type in DGSeries.
                                     Procura(Of WF.CheckBox)(f, "chkUsarSeriePorDefeito").Checked = False
                                     Dim series = Procura(Of WF.DataGridView)(f, "DGSeries")
                                     Dim fa = series.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.TipoDoc = "FA")
                                     ' The choose image on the FA row opens JSeries, which the
                                     ' JSeries entry handles. BtGravar is clicked after that click
                                     ' returns.
                                     ClicaCelula(series, fa.Index, CInt(Campo(f, "dgImgEscolherSerie").Index))
                                     Clica(Procura(Of WF.Button)(f, "BtGravar"))
                                 End Sub},
                {"JSeries", Sub(f)
                                Dim grelha = Procura(Of WF.DataGridView)(f, "DGSeries")
                                ' Makes the KS row current, so BtEscolher picks it as the FA
                                ' series.
                                grelha.CurrentCell = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Serie = "KS").Cells(0)
                                Clica(Procura(Of WF.Button)(f, "BtEscolher"))
                            End Sub}}
            Janelas(acoes, Sub() Clica(Procura(Of WF.Button)(lista, "btAdicionar")))
            Assert.True(_textos.Count = 0, String.Join(" | ", _textos))
            ' Reads the Serie of the FA element in the LstTiposSeries array stored in the plan's
            ' JSON.
            Dim serie = Escalar("SELECT x->>'Serie' FROM planospagamento, json_array_elements(dados::json->'LstTiposSeries') x WHERE nome = @p0 AND x->>'TipoDoc' = 'FA'", nome)
            Assert.Equal("KS", CStr(serie))
        Finally
            ApagaPlano(nome)
            Escalar("DELETE FROM ws_series WHERE tipo_doc = 'FA' AND serie = 'KS'")
        End Try
    End Sub

    <Fact>
    Public Sub J14_RemovePlano()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaPlano(nome)
            Dim grelha = Procura(Of WF.DataGridView)(lista, "DGPlanos")
            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Nome = nome)
            grelha.CurrentCell = linha.Cells(1)
            ' The remove column on this page is named DgImgRemover, with a capital D.
            Avisos(Sub() ClicaCelula(grelha, linha.Index, CInt(Campo(lista, "DgImgRemover").Index)))
            Assert.Contains(_textos, Function(t) t.Contains("Deseja remover este plano?"))
            Assert.Equal(0L, CLng(Escalar("SELECT count(*) FROM planospagamento WHERE nome = @p0", nome)))
        Finally
            ApagaPlano(nome)
        End Try
    End Sub

    <Fact>
    Public Sub J18_ExportaAlunosPorPlano()
        Dim lista = Separador("TabPlanos").Controls(0)
        Dim ficheiro = Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), "AlunosPorPlano.xls")
        ' Deleted first so the check afterwards proves this export wrote the file.
        If File.Exists(ficheiro) Then File.Delete(ficheiro)
        Avisos(Sub() Clica(Procura(Of WF.Button)(lista, "btExportarExcelAlunosPlano")))
        Assert.Empty(_textos)
        Assert.True(File.Exists(ficheiro))
    End Sub

    ''' <summary>Opens the general menu (MenuFaturacaoDiversos) as the start opens it.</summary>
    Private Function AbreDiversos() As WF.Control
        ' For MenuFaturacaoDiversos, AbreEntrada returns a control rather than a form. It is
        ' docked into a new 1280 by 800 form and shown. That host is not modal, so Janelas never
        ' handles it.
        Dim ecra = Host.Programa.AbreEntrada(New String() {"MenuFaturacaoDiversos"})
        Dim janela As New WF.Form With {.Width = 1280, .Height = 800}
        ecra.Dock = WF.DockStyle.Fill
        janela.Controls.Add(ecra)
        janela.Show()
        Return ecra
    End Function

    <Fact>
    Public Sub Diversos_CadaSeparadorAbreSemErros()
        Dim menu = AbreDiversos()
        ' Both tab controls are walked. Each page is selected under Avisos, with DoEvents so the
        ' page's load runs inside the Avisos call.
        For Each nomeTabs In {"TabControl1", "TabControl2"}
            Dim tabs = Procura(Of WF.TabControl)(menu, nomeTabs)
            For Each p In tabs.TabPages.Cast(Of WF.TabPage)().ToList()
                Avisos(Sub()
                           tabs.SelectedTab = p
                           WF.Application.DoEvents()
                       End Sub)
            Next
        Next
        Assert.Empty(_textos)
    End Sub

    <Fact>
    Public Sub Diversos_D13_GravaDadosDoCredor()
        ' original holds the creditor JSON before the test. Finally writes it back only if the row
        ' existed.
        Dim original = Escalar("SELECT dados FROM dadoscredor WHERE id = 1")
        Try
            Dim menu = AbreDiversos()
            Procura(Of WF.TextBox)(menu, "txtNomeCredor").Text = "Escola K"
            Procura(Of WF.TextBox)(menu, "txtNumCredorSEPA").Text = "PT99ZZZ000111"
            ' This IBAN must be refused with "IBAN Inválido". The one set below must be accepted
            ' and the SEPA number stored.
            Procura(Of WF.TextBox)(menu, "txtIBAN").Text = "PT50000201231234567890199"
            Procura(Of WF.TextBox)(menu, "txtBIC").Text = "CGDIPTPL"
            Avisos(Sub() Clica(Procura(Of WF.Button)(menu, "btGravarDadosFin")))
            Assert.Contains(_textos, Function(t) t.Contains("IBAN Inválido"))
            Procura(Of WF.TextBox)(menu, "txtIBAN").Text = "PT50000201231234567890154"
            Avisos(Sub() Clica(Procura(Of WF.Button)(menu, "btGravarDadosFin")))
            Assert.Equal("PT99ZZZ000111", CStr(Escalar("SELECT dados::json->>'NumSEPA' FROM dadoscredor WHERE id = 1")))
        Finally
            If original IsNot Nothing Then Escalar("UPDATE dadoscredor SET dados = @p0 WHERE id = 1", original)
        End Try
    End Sub

    <Fact>
    Public Sub J01_PermissoesDoPessoal()
        ' Saved for Finally. If no row exists, False is written back.
        Dim original = Escalar("SELECT permite FROM permissoes_funcionario WHERE id_funcionario = 2 AND funcionalidade = 'EmitirFa'")
        Dim ctrl = Separador("TabUtilizadores").Controls(0)
        Dim grelha = Procura(Of WF.DataGridView)(ctrl, "dg")
        Dim todos = Procura(Of WF.CheckBox)(ctrl, "cbMostrarTodos")
        Try
            todos.Checked = True
            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "Secretaria")
            ' Ticks the create-invoice column on that row. BtCriarDoc then saves the grid.
            linha.Cells(CInt(Campo(ctrl, "colCriarFA").Index)).Value = True
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "BtCriarDoc")))
            Assert.Empty(_textos)
            Assert.True(CBool(Escalar("SELECT permite FROM permissoes_funcionario WHERE id_funcionario = 2 AND funcionalidade = 'EmitirFa'")))
            ' Without "Mostrar todos", the list shows only those with some permission.
            todos.Checked = False
            Dim linhas = grelha.Rows.Cast(Of WF.DataGridViewRow)().ToList()
            Assert.Contains(linhas, Function(r) CStr(r.Cells(0).Value) = "Secretaria")
            ' Each listed row must have at least one cell after the first that holds True, that
            ' is, some permission.
            Assert.All(linhas, Sub(r) Assert.Contains(r.Cells.Cast(Of WF.DataGridViewCell)().Skip(1), Function(c) TypeOf c.Value Is Boolean AndAlso CBool(c.Value)))
        Finally
            Escalar("UPDATE permissoes_funcionario SET permite = @p0 WHERE id_funcionario = 2 AND funcionalidade = 'EmitirFa'", If(original Is Nothing, False, CBool(original)))
        End Try
    End Sub

    <Fact>
    Public Sub J11_FamiliasDeProdutos()
        ' K plus minutes, seconds and milliseconds, e.g. "K3005123", giving a family code unique
        ' within an hour.
        Dim codigo = "K" & DateTime.Now.ToString("mmssfff")
        Try
            Dim ctrl = Separador("TabFamilias").Controls(0)
            Janelas("FamiliaProdutos",
                    Sub(f)
                        Procura(Of WF.TextBox)(f, "txtFamilia").Text = codigo
                        Procura(Of WF.TextBox)(f, "txtDescricao").Text = "Transportes"
                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(ctrl, "btnAddFamilia")))
            Assert.Empty(_textos)
            Assert.Equal("Transportes", CStr(Escalar("SELECT descricao FROM familias WHERE familia = @p0", codigo)))
            Assert.True(TemLinha(Procura(Of WF.DataGridView)(ctrl, "dgFamilias"), Function(f) f.Familia = codigo))
        Finally
            ' The code's subfamilies are deleted before the family itself.
            Escalar("DELETE FROM subfamilias WHERE familia = @p0", codigo)
            Escalar("DELETE FROM familias WHERE familia = @p0", codigo)
        End Try
    End Sub

    <Fact>
    Public Sub J24_ConfiguraContaDeEmail()
        Dim original = Escalar("SELECT dados FROM acessoservico WHERE id = 1")
        Try
            Dim ctrl = Separador("TabEMAIL").Controls(0)
            Procura(Of WF.TextBox)(ctrl, "txtSMTP").Text = "127.0.0.1"
            Procura(Of WF.TextBox)(ctrl, "txtLoginEmail").Text = "secretaria"
            ' A port given in words must be refused. The 2525 given next must be saved and read
            ' back from EmailPorta.
            Procura(Of WF.TextBox)(ctrl, "txtPortaEmail").Text = "vinte e cinco"
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "BtGravarConfEmail")))
            Assert.Contains(_textos, Function(t) t.Contains("O nº da porta que indicou não é válido"))
            Procura(Of WF.TextBox)(ctrl, "txtPortaEmail").Text = "2525"
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "BtGravarConfEmail")))
            Assert.Contains(_textos, Function(t) t.Contains("Gravado com sucesso"))
            Assert.Equal("2525", CStr(Escalar("SELECT dados::json->>'EmailPorta' FROM acessoservico WHERE id = 1")))
        Finally
            ' Writes the original row back, then calls SetDadosAcesso again after the restore, as
            ' the other tests here that change acessoservico do.
            Escalar("UPDATE acessoservico SET dados = @p0 WHERE id = 1", original)
            Faturacao.Web.ApplicationHelper.SetDadosAcesso()
        End Try
    End Sub

    <Fact>
    Public Sub J28_DadosDoCredorSepa()
        Dim original = Escalar("SELECT dados FROM dadoscredor WHERE id = 1")
        Try
            Dim ctrl = Separador("TabDadosFinanceiros").Controls(0)
            Procura(Of WF.TextBox)(ctrl, "txtNomeCredor").Text = "Escola K"
            Procura(Of WF.TextBox)(ctrl, "txtNumCredorSEPA").Text = "PT98ZZZ000222"
            ' A too-short IBAN must get the same warning before the full one is accepted.
            Procura(Of WF.TextBox)(ctrl, "txtIBAN").Text = "PT5000020123"
            Procura(Of WF.TextBox)(ctrl, "txtBIC").Text = "CGDIPTPL"
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btGravarDadosFin")))
            Assert.Contains(_textos, Function(t) t.Contains("IBAN Inválido"))
            Procura(Of WF.TextBox)(ctrl, "txtIBAN").Text = "PT50000201231234567890154"
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btGravarDadosFin")))
            Assert.Contains(_textos, Function(t) t.Contains("Gravado com sucesso"))
            Assert.Equal("PT98ZZZ000222", CStr(Escalar("SELECT dados::json->>'NumSEPA' FROM dadoscredor WHERE id = 1")))
        Finally
            If original IsNot Nothing Then Escalar("UPDATE dadoscredor SET dados = @p0 WHERE id = 1", original)
        End Try
    End Sub

    <Fact>
    Public Sub J15_CopiaPlanoParaOutroAno()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        Try
            Dim lista = CriaPlano(nome)
            Dim grelha = Procura(Of WF.DataGridView)(lista, "DGPlanos")
            grelha.CurrentCell = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Nome = nome).Cells(1)
            Janelas("JEscolherAnoLetivoPlano",
                    Sub(f)
                        ' Picks the school year before the current one.
                        Procura(Of WF.ComboBox)(f, "CmbAnoLetivo").SelectedValue = ano - 1
                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(lista, "BtCopiarPlano")))
            ' If ano is 2025, the message must name 2024/2025, and exactly one copy must exist
            ' with anoletivo 2024.
            Assert.Contains(_textos, Function(t) t.Contains("Plano(s) copiado(s) para o ano letivo " & (ano - 1) & "/" & ano))
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM planospagamento WHERE nome = @p0 AND anoletivo = @p1", nome, ano - 1)))
        Finally
            ' ApagaPlano deletes by name, so the plan and its copy both go.
            ApagaPlano(nome)
        End Try
    End Sub

    <Fact>
    Public Sub J22_ExportaSaft()
        Dim ctrl = Separador("TabComunicacaoAT").Controls(0)
        Dim pasta = MilaLia.Core.Web.Descargas.Pasta()
        ' Records every file with its last write time, so the export is found whether it creates a
        ' file or overwrites one.
        Dim antes = Directory.GetFiles(pasta).ToDictionary(Function(f) f, Function(f) File.GetLastWriteTimeUtc(f))
        Procura(Of WF.CheckBox)(ctrl, "ChkAno").Checked = True
        Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btExportarSaft")))
        ' A file counts as new if it was not in the record or its write time changed.
        Dim novos = Directory.GetFiles(pasta).Where(Function(f) Not antes.ContainsKey(f) OrElse antes(f) <> File.GetLastWriteTimeUtc(f)).ToList()
        ' Exactly one file must have changed. On failure, the recorded texts are shown.
        Assert.True(novos.Count = 1, String.Join(" | ", _textos))
        Assert.Contains("AuditFile", File.ReadAllText(novos(0)))
    End Sub

    <Fact>
    Public Sub J22_MesEscolhidoComASetaMudaAsDatas()
        Dim ctrl = Separador("TabComunicacaoAT").Controls(0)
        Dim cmb = Procura(Of WF.ComboBox)(ctrl, "CmbMes")
        ' The month after the current one, wrapping 12 to 1: March (3) gives 4, December (12)
        ' gives 1.
        Dim mes = Date.Today.Month Mod 12 + 1
        ' A press on the combo's arrow opens the list; then the month is picked in it.
        Dispara(cmb, "OnMouseDown", New WF.MouseEventArgs(WF.MouseButtons.Left, 1, cmb.Width - 5, cmb.Height \ 2, 0))
        cmb.SelectedValue = mes
        cmb.DroppedDown = False
        ' DpInicio must move to the first day of the chosen month in the current year.
        Assert.Equal(New Date(Date.Today.Year, mes, 1), Procura(Of WF.DateTimePicker)(ctrl, "DpInicio").Value.Date)
    End Sub

    <Fact>
    Public Sub J29_ConfiguracoesGerais()
        Dim original = Escalar("SELECT dados FROM configuracoes_gerais WHERE id = 1")
        ' acessoservico is saved too, because Finally restores it along with configuracoes_gerais.
        Dim acesso = Escalar("SELECT dados FROM acessoservico WHERE id = 1")
        Try
            Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
            Procura(Of WF.RadioButton)(ctrl, "rbSim").Checked = True
            Procura(Of WF.CheckBox)(ctrl, "chkMBwayServicoAtivo").Checked = True
            ' With MB Way active and an empty key, the save must warn. With MB Way off, the same
            ' save must go through.
            Procura(Of WF.TextBox)(ctrl, "txtMBWayKey").Text = ""
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btGravarConfGerais")))
            Assert.Contains(_textos, Function(t) t.Contains("Indique a senha necessária para o uso de MB Way"))
            Procura(Of WF.CheckBox)(ctrl, "chkMBwayServicoAtivo").Checked = False
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btGravarConfGerais")))
            Assert.Contains(_textos, Function(t) t.Contains("Gravado com sucesso"))
            ' The Sim radio button must end up stored as true in PermitirAnularFASoNoMes.
            Assert.Equal("true", CStr(Escalar("SELECT dados::json->>'PermitirAnularFASoNoMes' FROM configuracoes_gerais WHERE id = 1")))
        Finally
            If original IsNot Nothing Then Escalar("UPDATE configuracoes_gerais SET dados = @p0 WHERE id = 1", original)
            Escalar("UPDATE acessoservico SET dados = @p0 WHERE id = 1", acesso)
            Faturacao.Web.ApplicationHelper.SetDadosAcesso()
        End Try
    End Sub

    ''' <summary>Creates a product and a plan with two lines (May and June) of that product.</summary>
    Private Function CriaPlanoComLinhas(nome As String, ref As String) As WF.Control
        ' The product costs 40, so each plan line made below starts at 40.
        CriaProduto(ref, "Mensalidade " & ref, "40")
        Dim lista = CriaPlano(nome)
        Dim grelha = Procura(Of WF.DataGridView)(lista, "DGPlanos")
        Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Nome = nome)
        grelha.CurrentCell = linha.Cells(1)
        ' JLinhasPlano's action clicks btAdicionar1, whose JCriaLinhaPlano window is handled by
        ' the second entry, then saves the lines with btnSave.
        Dim acoes As New Dictionary(Of String, Action(Of WF.Form)) From {
            {"JLinhasPlano", Sub(f)
                                 Clica(Procura(Of WF.Button)(f, "btAdicionar1"))
                                 Clica(Procura(Of WF.Button)(f, "btnSave"))
                             End Sub},
            {"JCriaLinhaPlano", Sub(f)
                                    Dim cmb = Procura(Of WF.ComboBox)(f, "CmbProdutos")
                                    ' Finds the product by its Valor column, "Mensalidade " & ref.
                                    ' If it is absent, FindIndex gives -1, which leaves no product
                                    ' selected.
                                    cmb.SelectedIndex = cmb.Items.Cast(Of System.Data.DataRowView)().ToList().FindIndex(Function(i) CStr(i("Valor")) = "Mensalidade " & ref)
                                    ' May and June ticked give two plan lines, which J13 counts.
                                    Procura(Of WF.CheckBox)(f, "maio").Checked = True
                                    Procura(Of WF.CheckBox)(f, "junho").Checked = True
                                    ' One click saves.
                                    Clica(Procura(Of WF.Button)(f, "BtGravar"))
                                End Sub}}
        ' The lines image on the plan's row opens JLinhasPlano.
        Janelas(acoes, Sub() ClicaCelula(grelha, linha.Index, CInt(Campo(lista, "dgImgLinhas").Index)))
        Return lista
    End Function

    ''' <summary>Opens the pencil of the plan's first line (JLinhasPlano > JEditarLinhaPlanoV2), where edita works; returns the plan's row.</summary>
    Private Function EditaPrimeiraLinhaDoPlano(lista As WF.Control, nome As String, edita As Action(Of WF.Form)) As WF.DataGridViewRow
        Dim grelha = Procura(Of WF.DataGridView)(lista, "DGPlanos")
        Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Nome = nome)
        grelha.CurrentCell = linha.Cells(1)
        Janelas(New Dictionary(Of String, Action(Of WF.Form)) From {
            {"JLinhasPlano", Sub(f)
                                 ' The lines grid lives in the window's LinhasPlanoControl, found
                                 ' here by type alone.
                                 Dim ctl = Procura(Of Faturacao.Web.LinhasPlanoControl)(f)
                                 Dim dg = Procura(Of WF.DataGridView)(ctl, "DGLinhasPlano")
                                 ' Makes the first line current and clicks its edit image, which
                                 ' opens JEditarLinhaPlanoV2 for edita.
                                 dg.CurrentCell = dg.Rows(0).Cells(1)
                                 ClicaCelula(dg, 0, CInt(Campo(ctl, "dgImgEditar").Index))
                             End Sub},
            {"JEditarLinhaPlanoV2", edita}},
            Sub() ClicaCelula(grelha, linha.Index, CInt(Campo(lista, "dgImgLinhas").Index)))
        ' Returned so callers can read the row's Tag, e.g. its Id.
        Return linha
    End Function

    Private Shared Sub ApagaPlanoComLinhas(nome As String, ref As String)
        ' If the plan exists, its agenda lines and plan lines are deleted by plan id first, then
        ' the plan and the product. If it does not, only the last two deletes run.
        Dim id = Escalar("SELECT id FROM planospagamento WHERE nome = @p0", nome)
        If id IsNot Nothing Then
            Escalar("DELETE FROM linhasagenda WHERE idplano = @p0", id)
            Escalar("DELETE FROM linhasplano WHERE idplano = @p0", id)
        End If
        ApagaPlano(nome)
        ApagaProduto(ref)
    End Sub

    <Fact>
    Public Sub J13_LinhasDoPlano()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        Dim ref = "TK" & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim lista = CriaPlanoComLinhas(nome, ref)
            ' The lines save shows this message, which the Else branch of Janelas records.
            Assert.Contains(_textos, Function(t) t.Contains("Alterou os detalhes do plano."))
            Dim idPlano = CInt(Escalar("SELECT id FROM planospagamento WHERE nome = @p0", nome))
            Assert.Equal(2L, CLng(Escalar("SELECT count(*) FROM linhasplano WHERE idplano = @p0", idPlano)))
            ' Removing one line deletes that stored line only, even when the plan is closed without Gravar.
            Dim grelha = Procura(Of WF.DataGridView)(lista, "DGPlanos")
            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Nome = nome)
            grelha.CurrentCell = linha.Cells(1)
            Janelas("JLinhasPlano",
                    Sub(f)
                        Dim ctl = Procura(Of Faturacao.Web.LinhasPlanoControl)(f)
                        Dim dg = Procura(Of WF.DataGridView)(ctl, "DGLinhasPlano")
                        dg.CurrentCell = dg.Rows(0).Cells(1)
                        ' The first line's remove image asks for confirmation, answered Yes by
                        ' Janelas. The lines window is then closed without btnSave.
                        ClicaCelula(dg, 0, CInt(Campo(ctl, "dgImgRemover").Index))
                    End Sub,
                    Sub() ClicaCelula(grelha, linha.Index, CInt(Campo(lista, "dgImgLinhas").Index)))
            Assert.Contains(_textos, Function(t) t.Contains("Deseja remover esta linha do plano?"))
            ' From two lines to one.
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM linhasplano WHERE idplano = @p0", idPlano)))
        Finally
            ApagaPlanoComLinhas(nome, ref)
        End Try
    End Sub

    <Fact>
    Public Sub J13_EditaDataDeLinhaDoPlano()
        ' The line's pencil: the date typed dd-MM-yyyy (the start's pt-PT culture) is the 1st of November.
        Dim nome = "Plano E " & DateTime.Now.ToString("HHmmssfff")
        Dim ref = "TE" & DateTime.Now.ToString("HHmmssfff")
        Try
            Dim linha = EditaPrimeiraLinhaDoPlano(CriaPlanoComLinhas(nome, ref), nome,
                                                  Sub(f)
                                                      Procura(Of WF.MaskedTextBox)(f, "TxtDataFaturacao").Text = "01-11-2026"
                                                      Procura(Of WF.MaskedTextBox)(f, "TxtAplicavelAte").Text = "30-11-2026"
                                                      ' One click saves.
                                                      Clica(Procura(Of WF.Button)(f, "BtGravar"))
                                                  End Sub)
            ' Loads the plan through the API by the Id in the row's Tag. Single requires exactly
            ' one plan, and one of its lines must bill on the typed day.
            Dim plano = New Faturacao.API.V1.PlanosDePagamento(Faturacao.Web.ApplicationHelper.GetCnnStrIdent()).GetPorIds({CInt(linha.Tag.Id)}).Single()
            Assert.True(plano.LinhasPlano.Exists(Function(l) l.DataFaturacaoEsperada.Date = New Date(2026, 11, 1)), String.Join(" | ", _textos))
        Finally
            ApagaPlanoComLinhas(nome, ref)
        End Try
    End Sub

    <Fact>
    Public Sub J17_AplicaPlanoAosAlunos()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        Dim ref = "TK" & DateTime.Now.ToString("HHmmssfff")
        ' Student 1's agenda for the year (its id depends on the order in which the tests created agendas).
        Dim idAgenda = CInt(If(Escalar("SELECT id FROM agendas WHERE idaluno = 1 AND anoletivo = @p0", Faturacao.Web.SessionHelper.AnoLetivoInteiro), 0))
        Dim agenda = Escalar("SELECT dados FROM agendas WHERE id = @p0", idAgenda)
        Try
            Dim lista = CriaPlanoComLinhas(nome, ref)
            Dim grelha = Procura(Of WF.DataGridView)(lista, "DGPlanos")
            grelha.CurrentCell = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Nome = nome).Cells(1)
            Janelas("JAplicarPlanosProdutosAgendaAlunos",
                    Sub(f)
                        Dim alunos = Procura(Of WF.DataGridView)(f, "DGAlunos")
                        Dim coluna = CInt(Campo(f, "dgChkAplicar").Index)
                        Dim linha = alunos.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Agenda.IdAluno = 1)
                        ' Ticks Aplicar on student 1's row, then raises the content click on that
                        ' cell so the grid's handler sees the tick.
                        linha.Cells(coluna).Value = True
                        ClicaCelula(alunos, linha.Index, coluna)
                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(lista, "btAplicarPlanosAlunos")))
            Assert.Contains(_textos, Function(t) t.Contains("vai ser adicionado à agenda de 1 aluno(s)"))
            Dim idPlano = CInt(Escalar("SELECT id FROM planospagamento WHERE nome = @p0", nome))
            ' Two agenda lines, one per plan line (May and June), must now carry the plan's id.
            Assert.True(2L = CLng(Escalar("SELECT count(*) FROM linhasagenda l JOIN agendas a ON a.id = l.idagenda WHERE a.idaluno = 1 AND a.anoletivo = @p1 AND l.idplano = @p0", idPlano, Faturacao.Web.SessionHelper.AnoLetivoInteiro)), String.Join(" | ", _textos))
            ' A plan used in an agenda can no longer be removed.
            Dim linhaPlano = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Nome = nome)
            grelha.CurrentCell = linhaPlano.Cells(1)
            Avisos(Sub() ClicaCelula(grelha, linhaPlano.Index, CInt(Campo(lista, "DgImgRemover").Index)))
            ' With the plan now on an agenda, the remove image must give this refusal instead of
            ' deleting.
            Assert.Contains(_textos, Function(t) t.Contains("Este plano não pode ser removido porque esta associado a agendas?"))
        Finally
            ApagaPlanoComLinhas(nome, ref)
            ' Puts student 1's agenda JSON back as it was before the plan was applied.
            If agenda IsNot Nothing Then Escalar("UPDATE agendas SET dados = @p0 WHERE id = @p1", agenda, idAgenda)
        End Try
    End Sub

    <Fact>
    Public Sub J16_AtualizaPrecosDosPlanos()
        Dim nome = "Plano K " & DateTime.Now.ToString("HHmmssfff")
        Dim ref = "TK" & DateTime.Now.ToString("HHmmssfff")
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        Dim idAgenda = CInt(If(Escalar("SELECT id FROM agendas WHERE idaluno = 1 AND anoletivo = @p0", ano), 0))
        Dim agenda = Escalar("SELECT dados FROM agendas WHERE id = @p0", idAgenda)
        Try
            ' The pencil of a plan line (JEditarLinhaPlanoV2) gives it a 10 % discount: 36 instead of 40.
            EditaPrimeiraLinhaDoPlano(CriaPlanoComLinhas(nome, ref), nome,
                                      Sub(f)
                                          Procura(Of WF.TextBox)(f, "TxtDesconto").Text = "10"
                                          ' LostFocus is raised by hand so the discount takes
                                          ' effect as it would when the user leaves the box.
                                          Dispara(Procura(Of WF.TextBox)(f, "TxtDesconto"), "OnLostFocus", EventArgs.Empty)
                                          ' One click saves and closes.
                                          Clica(Procura(Of WF.Button)(f, "BtGravar"))
                                      End Sub)
            Assert.DoesNotContain(_textos, Function(t) t.StartsWith("ERRO"))
            Dim idPlano = CInt(Escalar("SELECT id FROM planospagamento WHERE nome = @p0", nome))
            ' Two lines of 40 with 10 % off one of them: 36 + 40 = 76.
            Assert.Equal(76D, CDec(Escalar("SELECT sum((dados::json->>'Valor')::numeric) FROM linhasplano WHERE idplano = @p0", idPlano)))
            ' The plan is on student 1's agenda.
            Call New Faturacao.DBASE.Services.Agendas.AgendaService().AplicarPlano(idPlano, 1, ano, Date.Today, "", False, False, Faturacao.Web.ApplicationHelper.GetCnnStrIdent(), "testes", New Faturacao.API.V1.AcessoAoServico(Faturacao.Web.ApplicationHelper.GetCnnStrIdent()).Get(1))
            ' The product now costs 45 (edited in the product window).
            Dim produtos = Separador("TabProdutos").Controls(0)
            Dim dgProdutos = Procura(Of WF.DataGridView)(produtos, "DGProdutos")
            Dim linhaProduto = dgProdutos.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Referencia = ref)
            ' Makes the product row current and then opens its edit window through the dgImgEditar
            ' cell.
            dgProdutos.CurrentCell = linhaProduto.Cells(1)
            Janelas("JEditarProdutoV2",
                    Sub(f)
                        Procura(Of WF.TextBox)(f, "TxtPreco").Text = "45"
                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                    End Sub,
                    Sub() ClicaCelula(dgProdutos, linhaProduto.Index, CInt(Campo(produtos, "dgImgEditar").Index)))
            Dim lista = Separador("TabPlanos").Controls(0)
            Dim grelha = Procura(Of WF.DataGridView)(lista, "DGPlanos")
            grelha.CurrentCell = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag.Nome = nome).Cells(1)
            Janelas("JEscolherPlanoAplicarPrecos",
                    Sub(f)
                        ' chkAplicarNasAgendas extends the price update to agendas already holding
                        ' the plan, such as student 1's.
                        Procura(Of WF.CheckBox)(f, "chkAplicarNasAgendas").Checked = True
                        Clica(Procura(Of WF.Button)(f, "BtGravar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(lista, "btAtualizarPrecos")))
            Assert.Contains(_textos, Function(t) t.Contains("todos os preços serão atualizados"))
            ' 45 and 45 less 10 %, in the plan and in the agenda.
            Assert.Equal(85.5D, CDec(Escalar("SELECT sum((dados::json->>'Valor')::numeric) FROM linhasplano WHERE idplano = @p0", idPlano)))
            ' The same 85.5 (45 + 40.5) must appear in student 1's agenda lines for the plan.
            Assert.Equal(85.5D, CDec(Escalar("SELECT sum((l.dados::json->>'Valor')::numeric) FROM linhasagenda l JOIN agendas a ON a.id = l.idagenda WHERE a.idaluno = 1 AND a.anoletivo = @p1 AND l.idplano = @p0", idPlano, ano)))
        Finally
            ApagaPlanoComLinhas(nome, ref)
            ' Restores student 1's agenda JSON saved before the plan and price changes.
            If agenda IsNot Nothing Then Escalar("UPDATE agendas SET dados = @p0 WHERE id = @p1", agenda, idAgenda)
        End Try
    End Sub

    <Fact>
    Public Sub J36_MultasPorDiasDeAtraso()
        ' Only fines with ids above antes are checked and later deleted.
        Dim antes = CInt(Escalar("SELECT coalesce(max(id), 0) FROM multas"))
        Try
            Dim ctrl = Separador("TabconfiguracoesGerais").Controls(0)
            Janelas("JMulta",
                    Sub(f)
                        Procura(Of WF.NumericUpDown)(f, "upDe").Value = 31
                        Procura(Of WF.NumericUpDown)(f, "upAte").Value = 60
                        ' The rate is typed with a comma, pt-PT's decimal sign, and must be stored
                        ' as 5.5 for days 31 to 60.
                        Procura(Of WF.TextBox)(f, "txtMultaPercentagem").Text = "5,5"
                        Clica(Procura(Of WF.Button)(f, "BtGravarMulta"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(ctrl, "btnAddMulta")))
            Assert.Empty(_textos)
            Assert.Equal(5.5D, CDec(Escalar("SELECT taxa FROM multas WHERE id > @p0 AND dia_de = 31 AND dia_ate = 60", antes)))
        Finally
            Escalar("DELETE FROM multas WHERE id > @p0", antes)
        End Try
    End Sub

    <Fact>
    Public Sub J26_AlunosComEmailInstitucional()
        Dim antes = CInt(Escalar("SELECT coalesce(max(id), 0) FROM alunoemailinstitucional"))
        Try
            Dim ctrl = Separador("TabEMAIL").Controls(0)
            Janelas("JListaAlunosV2",
                    Sub(f)
                        ' No student ticked: the check's warning; then tick the first.
                        Clica(Procura(Of WF.Button)(f, "BtAplicar"))
                        Dim alunos = Procura(Of WF.DataGridView)(f, "DGClientes")
                        ' Ticks the check in column 3 of the first student row before the second
                        ' BtAplicar.
                        alunos.Rows(0).Cells(3).Value = True
                        Clica(Procura(Of WF.Button)(f, "BtAplicar"))
                    End Sub,
                    Sub() Clica(Procura(Of WF.Button)(ctrl, "btAdicionarAlunoEmailInst")))
            Assert.Contains(_textos, Function(t) t.Contains("Não indicou o(s) Aluno(s)"))
            Assert.Contains(_textos, Function(t) t.Contains("Registo gravado"))
            Assert.Equal(1L, CLng(Escalar("SELECT count(*) FROM alunoemailinstitucional WHERE id > @p0", antes)))
            Dim grelha = Procura(Of WF.DataGridView)(ctrl, "DGConfigEmailInstitucional")
            ' The institutional e-mail grid must list exactly one student. That row's remove image
            ' is then clicked and confirmed Yes.
            Assert.Equal(1, grelha.Rows.Count)
            grelha.CurrentCell = grelha.Rows(0).Cells(0)
            Avisos(Sub() ClicaCelula(grelha, 0, CInt(Campo(ctrl, "dgImgRemover").Index)))
            Assert.Equal(0L, CLng(Escalar("SELECT count(*) FROM alunoemailinstitucional WHERE id > @p0", antes)))
        Finally
            ' Removes whatever the test added above antes, even if the removal step failed.
            Escalar("DELETE FROM alunoemailinstitucional WHERE id > @p0", antes)
        End Try
    End Sub

    <Fact>
    Public Sub J19_SeriePorDefeitoDosTiposDeDocumento()
        Dim acesso = Escalar("SELECT dados FROM acessoservico WHERE id = 1")
        ' Records every plan's id and JSON as a JSON array of [id, dados] pairs. json_agg gives
        ' NULL when there are no plans, hence the "[]".
        Dim planos = CStr(Escalar("SELECT coalesce(json_agg(json_build_array(id, dados))::text, '[]') FROM planospagamento"))
        Try
            Dim ctrl = Separador("TabDocumentosSeries").Controls(0)
            Dim grelha = Procura(Of WF.DataGridView)(ctrl, "DGTipoDocs")
            Dim linha = grelha.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag IsNot Nothing AndAlso r.Tag.CodTipoDoc = "FA")
            ' Sets K26 as the FA series in the grid.
            linha.Cells(CInt(Campo(ctrl, "dgtSerie").Index)).Value = "K26"
            Avisos(Sub() Clica(Procura(Of WF.Button)(ctrl, "btGravar")))
            ' btGravar's question about applying the series to existing plans is answered Yes,
            ' which is why Finally restores every plan.
            Assert.Contains(_textos, Function(t) t.Contains("Aplicar estas séries nos planos existentes?"))
            Assert.Contains(_textos, Function(t) t.Contains("Concluido"))
            Dim gravado = CStr(Escalar("SELECT dados FROM acessoservico WHERE id = 1"))
            Assert.Contains("""SeriePorDefeito"":""K26""", gravado)
        Finally
            ' Restores acessoservico. Then, for each element x of the recorded array, x.value->>0
            ' matches the plan id and x.value->>1 is the JSON written back.
            Escalar("UPDATE acessoservico SET dados = @p0 WHERE id = 1", acesso)
            ' The plans' series go back to what they were.
            Escalar("UPDATE planospagamento p SET dados = x.value->>1 FROM json_array_elements(@p0::json) x WHERE p.id = (x.value->>0)::int", planos)
            ' SetDadosAcesso runs after both restores, as in the other tests that change
            ' acessoservico.
            Faturacao.Web.ApplicationHelper.SetDadosAcesso()
        End Try
    End Sub

End Class
