' Tests of the jobs of a student's menu (MenuFaturacao, Financeiro tab): the menu is opened through the start's
' entry, as the school's program opens it, and its screens are driven as a user would (buttons, grids,
' modal windows); the test checks what ends up in the PostgreSQL database. Screens are read by control name.
Imports System.Configuration
Imports Faturacao.ExternalServices.Domain
Imports Xunit
Imports WF = System.Windows.Forms

Partial Public Class FaturacaoAlunoTests

    Private Const IdAluno As Integer = 1
    Private Const NifValido As String = "245831720"

#Region "Condução dos ecrãs"

    ''' <summary>Answers the modal windows the screens open, as the user would, and records what they show.</summary>
    Private Class Respondedor
        Implements IDisposable
        ''' <summary>
        ''' Every line a watched window yields, prefixed by kind ("W: ", "YN: ", "Avisos[title]: ",
        ''' "Janela: " or "ERRO em "). Tests read it through Mostrou and add their own markers to
        ''' it, such as "botão: ", "linhas: " or "pendentes: ".
        ''' </summary>
        Public ReadOnly Registo As New List(Of String)
        ''' <summary>
        ''' Keyed by the form's type name. A matching action takes the window over completely, so
        ''' the built-in handling of message boxes and warnings is skipped for that type. The window
        ''' is still closed afterwards if the action left it open.
        ''' </summary>
        Public ReadOnly Acoes As New Dictionary(Of String, Action(Of WF.Form))
        ''' <summary>
        ''' Answers for yes/no boxes, used in the order they are asked. Once the queue is empty
        ''' every further question is answered yes. For example, B13 queues True then False, so the
        ''' first question gets "Sim", the second "Não" and any third one "Sim".
        ''' </summary>
        Public ReadOnly RespostasYN As New Queue(Of Boolean)
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread through the message loop. It therefore
        ''' keeps firing while a ShowDialog call blocks the test code, which is how modal windows
        ''' opened by a click get answered.
        ''' </summary>
        Private ReadOnly Relogio As New WF.Timer With {.Interval = 50}
        ''' <summary>
        ''' Forms already dispatched to Trata. This keeps a window from being handled twice while it
        ''' is still open between the dispatch and its closing.
        ''' </summary>
        Private ReadOnly Tratadas As New HashSet(Of WF.Form)

        ''' <summary>
        ''' Polling starts as soon as the object exists, so each test creates it before opening the
        ''' menu. Windows that appear while the menu opens, such as JAvisos in A1, are then caught
        ''' too.
        ''' </summary>
        Public Sub New()
            AddHandler Relogio.Tick, AddressOf Tique
            Relogio.Start()
        End Sub

        Private Sub Tique(s As Object, e As EventArgs)
            ' OpenForms lists forms in the order they were opened, so LastOrDefault picks the
            ' newest untreated modal window. When a handled window opens another dialog, that
            ' inner one is found on a later tick because the outer one is already in Tratadas.
            Dim f = WF.Application.OpenForms.Cast(Of WF.Form)().LastOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso Not x.InvokeRequired AndAlso Not Tratadas.Contains(x))
            If f Is Nothing Then Exit Sub
            ' Marked before the asynchronous dispatch, because the next tick (50 ms later) may
            ' come before Trata has closed the form.
            Tratadas.Add(f)
            ' Under Mono the web session does not carry over to BeginInvoke, so it is set again.
            Dim ctx = System.Web.HttpContext.Current
            ' BeginInvoke queues Trata and lets the tick return. Trata may itself block in a
            ' nested ShowDialog, for example when an action clicks a save button that shows a
            ' message box, and the timer must keep ticking meanwhile.
            f.BeginInvoke(New Action(Sub()
                                         System.Web.HttpContext.Current = ctx
                                         Trata(f)
                                     End Sub))
        End Sub

        ''' <summary>
        ''' Any exception from a lookup or an action is turned into an "ERRO em" entry instead of
        ''' escaping into the message loop. A wrong control name therefore surfaces as a failed
        ''' assertion whose message is the joined Registo. B11 checks for that prefix explicitly.
        ''' </summary>
        Private Sub Trata(f As WF.Form)
            Dim nome = f.GetType().Name
            Try
                If Acoes.ContainsKey(nome) Then
                    Acoes(nome)(f)
                ElseIf nome = "MyOwnMessageBox" Then
                    Registo.Add("W: " & Ctl(f, "txtMsg").Text)
                ElseIf nome = "MyYesOrNoMessageBox" Then
                    ' The text of this box is read through the late-bound property
                    ' _ConteudoMensagem instead of a control, so only the message is recorded, not
                    ' the buttons.
                    Registo.Add("YN: " & CStr(CallByName(f, "_ConteudoMensagem", CallType.Get)))
                    ' OrElse short-circuits, so Dequeue is only called when the queue has an
                    ' answer left; an empty queue means yes.
                    Dim sim = RespostasYN.Count = 0 OrElse RespostasYN.Dequeue()
                    Clica(Ctl(f, If(sim, "btnSim", "btnNao")))
                ElseIf nome = "JAvisos" Then
                    Registo.Add("Avisos[" & f.Text & "]: " & Ctl(f, "TxtAvisos").Text)
                Else
                    Registo.Add("Janela: " & nome)
                End If
            Catch ex As Exception
                Registo.Add("ERRO em " & nome & ": " & ex.Message)
            End Try
            ' An action or a button click may already have closed or disposed the form. Otherwise
            ' it is closed here, which ends its ShowDialog and lets the code that opened it
            ' continue.
            If Not f.IsDisposed AndAlso f.Visible Then f.Close()
        End Sub

        ''' <summary>
        ''' A substring test over all recorded lines, not an exact match. Prefixes such as "YN: " or
        ''' "W: " can be included to require the kind of window as well.
        ''' </summary>
        Public Function Mostrou(texto As String) As Boolean
            Return Registo.Exists(Function(l) l.Contains(texto))
        End Function

        ''' <summary>
        ''' Stops polling first so nothing is dispatched while the windows close. It then closes
        ''' every host window opened by AbreMenu, which is shared state that would otherwise pile up
        ''' across tests in the same process.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Relogio.Stop()
            Relogio.Dispose()
            For Each j In Janelas
                j.Close()
            Next
            Janelas.Clear()
        End Sub
    End Class

    ''' <summary>The windows the menus were opened in (closed at the end of each test).</summary>
    Private Shared ReadOnly Janelas As New List(Of WF.Form)

    ''' <summary>
    ''' Controls.Find with searchAllChildren True searches the whole tree below raiz. First throws
    ''' when no control has that name, so a renamed control fails the test at once, or becomes an
    ''' "ERRO em" line inside an action. With several matches the first one found wins.
    ''' </summary>
    Private Shared Function Ctl(raiz As WF.Control, nome As String) As Object
        Return raiz.Controls.Find(nome, True).First()
    End Function

    ''' <summary>
    ''' PerformClick raises Click as a user click would. It runs synchronously, so a modal window
    ''' opened by the handler blocks this call until Respondedor closes it.
    ''' </summary>
    Private Shared Sub Clica(b As Object)
        CType(b, WF.Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Clicks a cell in a grid's image or checkbox column by its column name. CurrentCell is moved
    ''' to that cell first, so handlers that read the current row see the same row as the event
    ''' arguments.
    ''' </summary>
    Private Shared Sub ClicaIcone(grelha As Object, linha As Integer, coluna As String)
        Dim g = CType(grelha, WF.DataGridView)
        Dim ci = g.Columns(coluna).Index
        g.CurrentCell = g.Rows(linha).Cells(ci)
        ' The column index and row are passed as DataGridViewCellEventArgs with column first and
        ' row second, matching the constructor's order.
        Dispara(g, "OnCellContentClick", New WF.DataGridViewCellEventArgs(ci, linha))
    End Sub

    ''' <summary>
    ''' Pumps the message loop instead of plainly sleeping. Timer ticks, BeginInvoke callbacks and
    ''' layout still run, so modal windows opened asynchronously get handled. With the default 300
    ''' ms and 20 ms sleeps, that is roughly fifteen DoEvents calls.
    ''' </summary>
    Private Shared Sub Espera(Optional ms As Integer = 300)
        Dim fim = Date.Now.AddMilliseconds(ms)
        While Date.Now < fim
            WF.Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Opens the student menu (MenuFaturacao) in a window, as the start does.</summary>
    Private Shared Function AbreMenu(Optional inovar As Boolean = False, Optional idAluno As Integer = IdAluno) As WF.Control
        ' The arguments are the entry name, the student id as text, and "inovar" or an empty
        ' string, as the start passes them.
        Dim menu = Host.Programa.AbreEntrada(New String() {"MenuFaturacao", idAluno.ToString(), If(inovar, "inovar", "")})
        ' The menu is docked to fill a fixed 1280×800 window. It has to be shown so its controls
        ' are created and its load-time work runs; the wait after Show lets that work and any
        ' warning windows finish.
        Dim janela As New WF.Form With {.Width = 1280, .Height = 800}
        Janelas.Add(janela)
        menu.Dock = WF.DockStyle.Fill
        janela.Controls.Add(menu)
        janela.Show()
        Espera()
        Return menu
    End Function

    ''' <summary>The Financeiro tab (ListaResponsaveis) of the student menu.</summary>
    Private Shared Function AbreFinanceiro(Optional inovar As Boolean = False) As WF.Control
        ' The Financeiro tab's content is found by its control name, not by tab index, so it works
        ' whichever tab is selected.
        Return CType(Ctl(AbreMenu(inovar), "ListaResponsaveis1"), WF.Control)
    End Function

#End Region

#Region "Dados"

    Private Shared ReadOnly Property Cnn As String
        Get
            ' Every database call in these tests uses this one connection string from the
            ' configuration file.
            Return ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        End Get
    End Property

    ''' <summary>Puts the student's NIF in the school's table (of the host program) and returns what was there.</summary>
    Private Shared Function MudaNifAluno(nif As String, Optional idAluno As Integer = IdAluno) As String
        ' Rows(0)(0) assumes the student exists. The old value is returned so each test can put it
        ' back in its Finally block.
        Dim antes = CStr(MilaLia.Core.SQL.Q(Cnn, "SELECT NFiscal FROM I_IdentAluno WHERE PK_IdentAluno = @id", MilaLia.Core.SQL.Parameter("id", idAluno)).Rows(0)(0))
        MilaLia.Core.SQL.X(Cnn, "UPDATE I_IdentAluno SET NFiscal = @nif WHERE PK_IdentAluno = @id", MilaLia.Core.SQL.Parameter("nif", nif), MilaLia.Core.SQL.Parameter("id", idAluno))
        Return antes
    End Function

    ''' <summary>
    ''' A new API object is built on every call, so no state is kept between the calls a test makes.
    ''' </summary>
    Private Shared Function Responsaveis() As Faturacao.API.V1.ResponsaveisFinanceiros
        Return New Faturacao.API.V1.ResponsaveisFinanceiros(Cnn)
    End Function

    Private Shared Function Clientes() As Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes
        ' The service is reached with the access record of id 1, the same record the other helpers
        ' use.
        Return New Faturacao.ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1))
    End Function

    ''' <summary>Removes the student's guardians (and their invoicing clients), so the test starts from scratch.</summary>
    Private Shared Sub SemResponsaveis()
        ' The list is read once before the loop. Each guardian's client is removed from the
        ' invoicing service first, then the guardian row is deleted.
        For Each r In Responsaveis().GetResponsaveisAluno(IdAluno)
            Clientes().RemoveCliente(r.Nif, "")
            Responsaveis().Delete(r)
        Next
    End Sub

    Private Shared Function NovoResponsavel(nome As String, nif As String, perc As Double) As Responsavel
        ' The NIF is passed in three positions and the relationship twice. The tests then set
        ' country and currency before Save, and the services expect both.
        Dim r As New Responsavel(0, IdAluno, nome, nif, perc, False, "Mãe", "", "", "", "", "", "Mãe", False, nif, nif)
        r.Country = "PT" : r.Moeda = "EUR"
        Responsaveis().Save(r, "testes")
        Return r
    End Function

    ''' <summary>A product and a plan of three monthly fees in the session's school year, as the configuration menu saves them.</summary>
    Private Shared Function PlanoDeTeste() As Faturacao.DBASE.Models.Planos.PlanoPagamento
        Dim apiPl As New Faturacao.API.V1.PlanosDePagamento(Cnn)
        ' The plan belongs to the session's school year, so the lines built below are dated in
        ' that year.
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        ' Found by name and reused when it already exists, so repeated runs and several tests
        ' share one plan instead of creating duplicates.
        Dim pl = apiPl.GetAnoLetivo(ano).Find(Function(p) p.Nome = "Plano testes aluno")
        If pl IsNot Nothing Then Return pl
        Dim art = ArtigoDeTeste()
        pl = New Faturacao.DBASE.Models.Planos.PlanoPagamento(0, "Plano testes aluno", ano, New List(Of Faturacao.DBASE.Models.Planos.LinhasPlano))
        For m = 0 To 2
            ' For school year Y, m = 0, 1, 2 gives the first of September, October and November of
            ' Y. Each line is valid until two years after its own date, and priced at 100.
            Dim d = New Date(ano, 9, 1).AddMonths(m)
            pl.LinhasPlano.Add(New Faturacao.DBASE.Models.Planos.LinhasPlano With {.IdProduto = art.Id, .NomeProduto = art.Descricao, .Referencia = art.Referencia,
                               .Descricao = "Mensalidade " & d.ToString("MM/yyyy"), .DataFaturacaoEsperada = d, .AplicavelAte = d.AddYears(2), .PrSD = 100, .Valor = 100})
        Next
        ' The lines are built in memory and saved in a single call together with the plan.
        apiPl.Save(pl)
        Return pl
    End Function

    Private Shared Function MarcaPlano(lr As WF.Control, nome As String) As Boolean
        ' Ticked first so the plan grid lists every available plan, not only those already linked
        ' to the student.
        CType(Ctl(lr, "cbxMostraTodosOsPlanosDisponiveis"), WF.CheckBox).Checked = True
        For Each r As WF.DataGridViewRow In CType(Ctl(lr, "dgplanos"), WF.DataGridView).Rows
            ' Column 1 holds the plan's name and column 0 its tick box. Only the first row whose
            ' name matches is ticked. If no row matches, the result is False, which B2 asserts.
            If CStr(r.Cells(1).Value) = nome Then r.Cells(0).Value = True : Return True
        Next
        Return False
    End Function

    ''' <summary>Reports the configured series to the AT (what the configuration menu's ExportacaoAT screen does).</summary>
    Private Shared Sub SeriesComunicadas()
        Dim acesso = New Faturacao.API.V1.AcessoAoServico(Cnn)
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV3(acesso.Get(1))
        ' Issuing documents depends on the series having been reported. A failed report stops the
        ' test here instead of at the document's creation.
        Assert.True(ws.ComunicarSeries(acesso.GetListaSeries(), "utilizador-at", "senha-at").Success)
    End Sub

    Private Shared Function ContaDocumentos(tipo As String) As Integer
        ' Counts only documents of this type for the valid NIF, so tests compare the count before
        ' and after an action instead of expecting an absolute number.
        Return CInt(MilaLia.Core.SQL.Q(Cnn, "SELECT COUNT(*) FROM ws_documentos WHERE tipo_doc = @t AND nif = @nif",
                                       MilaLia.Core.SQL.Parameter("t", tipo), MilaLia.Core.SQL.Parameter("nif", NifValido)).Rows(0)(0))
    End Function

    ''' <summary>
    ''' Tab 1 is Faturação, 2 is Conta corrente and 3 is Consultas, as the tests use them. The menu
    ''' itself is returned so a call to Ctl can follow on the same line.
    ''' </summary>
    Private Shared Function AbreSeparador(menu As WF.Control, indice As Integer) As WF.Control
        CType(Ctl(menu, "TabControl1"), WF.TabControl).SelectedIndex = indice
        Espera()
        Return menu
    End Function

    Private Shared Function LinhasDoPlano(idPlano As Integer) As Integer
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        ' Reads the agenda of the session's year; the helper assumes it exists, since agenda.ID is
        ' read straight away.
        Dim agenda = ag.GetAgenda(IdAluno, Faturacao.Web.SessionHelper.AnoLetivoInteiro)
        ' With no guardians the student pays: lines without a guardian.
        Return ag.GetLinhasAgendas(agenda.ID).FindAll(Function(l) l.IdPlano = idPlano AndAlso Not l.PlanoRemovido AndAlso l.IdResponsavel = 0).Count
    End Function

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the host context is created again before every
    ''' test method.
    ''' </summary>
    Public Sub New()
        Dim n = ConfigurationManager.ConnectionStrings.Count
        Host.Programa.CriaContexto()
    End Sub

#End Region

    ' A1: on opening, the student's data that blocks documents shows in JAvisos.
    <Fact>
    Public Sub A1_AvisaQueONifDoAlunoNaoEValido()
        ' Set to a NIF the test expects to be refused. The warning's text repeats the NIF, so the
        ' assertion checks that exact value.
        Dim antes = MudaNifAluno("245831721")
        Try
            Using resp As New Respondedor()
                AbreFinanceiro()
                ' The joined Registo is the failure message, so a failing run shows every window
                ' that was recorded.
                Assert.True(resp.Mostrou("O NIF do aluno (245831721) não é válido."), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B1: on opening the Financeiro tab, the year's agenda exists and the student becomes a client of the invoicing service.
    <Fact>
    Public Sub B1_CriaAgendaEClienteDoAluno()
        Dim antes = MudaNifAluno(NifValido)
        Try
            ' The client and the HashIdAlunoClienteCriado entries are both cleared before opening,
            ' so a client found afterwards has to come from this opening of the tab.
            Clientes().RemoveCliente(NifValido, "")
            Faturacao.Web.Services.AlunosService.HashIdAlunoClienteCriado.Clear()
            Using resp As New Respondedor()
                Dim lr = AbreFinanceiro()
                Dim cli = Clientes().GetClienteNif(NifValido, "")
                Assert.NotNull(cli)
                Assert.Equal("Ana Sofia Martins", cli.Nome)
                Assert.NotNull(New Faturacao.DBASE.Services.Agendas.AgendaService().GetAgenda(IdAluno, Faturacao.Web.SessionHelper.AnoLetivoInteiro))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B2: the ticked plans are applied to the agenda ("Regenerar agenda"), after the percentages' sum is checked.
    <Fact>
    Public Sub B2_RegeneraAAgendaComOPlanoMarcado()
        Dim antes = MudaNifAluno(NifValido)
        Try
            ' Starting with no guardians makes the later sum check depend only on the guardian
            ' added below.
            SemResponsaveis()
            Dim plano = PlanoDeTeste()
            ' A single guardian at 50% leaves the percentages summing to 50 instead of 100. The
            ' first save must therefore show a difference of 50% and stop.
            Dim meia = NovoResponsavel("Sofia Martins", "287654320", 50)
            Using resp As New Respondedor()
                Dim lr = AbreFinanceiro()
                Assert.True(MarcaPlano(lr, plano.Nome))
                Clica(Ctl(lr, "BtGravar"))
                Assert.True(resp.Mostrou("A Soma Total da Percentagem não é válida. Faz uma diferença de 50%"), String.Join(" / ", resp.Registo))
                ' With the guardian deleted, no guardian is left for the sum check that refused
                ' the first save, and the second save finishes with "Concluido".
                Responsaveis().Delete(meia)
                Clica(Ctl(lr, "BtGravar"))
                Assert.True(resp.Mostrou("W: Concluido"), String.Join(" / ", resp.Registo))
            End Using
            ' Three lines, one for each monthly fee of PlanoDeTeste, all charged to the student as
            ' the payer.
            Assert.Equal(3, LinhasDoPlano(plano.Id))
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B3: "Pré-Validar" asks for ticked plans and shows the pre-validation in JAvisos.
    <Fact>
    Public Sub B3_PreValidaOsPlanosMarcados()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Dim plano = PlanoDeTeste()
            Using resp As New Respondedor()
                Dim lr = AbreFinanceiro()
                ' Every plan is listed and unticked, so the first pre-validation runs with no
                ' selection and must refuse.
                CType(Ctl(lr, "cbxMostraTodosOsPlanosDisponiveis"), WF.CheckBox).Checked = True
                For Each r As WF.DataGridViewRow In CType(Ctl(lr, "dgplanos"), WF.DataGridView).Rows
                    r.Cells(0).Value = False
                Next
                Clica(Ctl(lr, "BtAvisos"))
                Assert.True(resp.Mostrou("Não existem Planos Seleccionados para Validar"))
                MarcaPlano(lr, plano.Nome)
                Clica(Ctl(lr, "BtAvisos"))
                ' The warnings window is identified by its title, which Trata records inside the
                ' brackets.
                Assert.True(resp.Mostrou("Avisos[PRÉ-VALIDAÇÃO DE DADOS A APLICAR]"), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B4: "+" opens JEditarResponsaveis; an invalid NIF is refused and the valid guardian is saved and made a client.
    <Fact>
    Public Sub B4_AdicionaResponsavelQueFicaCliente()
        Dim antes = MudaNifAluno(NifValido)
        Try
            ' Both the student's guardians and the client with the second NIF are removed, so the
            ' final checks find only what this test saved.
            SemResponsaveis()
            Clientes().RemoveCliente("192837460", "")
            Using resp As New Respondedor()
                ' Saving a guardian asks whether to regenerate the agenda; this run answers no.
                resp.RespostasYN.Enqueue(False) ' Do not regenerate the agenda now.
                ' Runs inside the editor window once Respondedor dispatches it. Each BtGravar
                ' click can open a message box that blocks until Respondedor closes it, then the
                ' next step runs.
                resp.Acoes("JEditarResponsaveis") = Sub(f)
                                                        CType(Ctl(f, "CmbParentesco"), WF.ComboBox).SelectedValue = "Pai"
                                                        Ctl(f, "TxtNome").Text = "Rui Martins"
                                                        Ctl(f, "TxtEmail").Text = "rui.martins@example.org"
                                                        ' The first NIF must be refused with the
                                                        ' invalid-contributor message while the editor stays
                                                        ' open, so the second NIF can then be typed and
                                                        ' saved.
                                                        Ctl(f, "TxtNIFCodigo").Text = "123456780"
                                                        CType(Ctl(f, "ChkCliente"), WF.CheckBox).Checked = True
                                                        Clica(Ctl(f, "BtGravar"))
                                                        Ctl(f, "TxtNIFCodigo").Text = "192837460"
                                                        Clica(Ctl(f, "BtGravar"))
                                                    End Sub
                Dim lr = AbreFinanceiro()
                Clica(Ctl(lr, "btAdicionar"))
                Espera()
                Assert.True(resp.Mostrou("O Nº de Contribuinte é inválido"), String.Join(" / ", resp.Registo))
                ' After the editor closes, the grid on the Financeiro tab shows exactly the one
                ' guardian saved.
                Assert.Equal(1, CType(Ctl(lr, "DGResponsaveis"), WF.DataGridView).Rows.Count)
            End Using
            Dim r = Responsaveis().GetResponsaveisAluno(IdAluno).Single()
            Assert.Equal("192837460", r.Nif)
            ' The percentage is asserted as 100 although the action never typed one, so the editor
            ' or the save gives the single guardian the whole share.
            Assert.Equal(100.0, CDbl(r.ContribuicaoPerc))
            Assert.Equal("Rui Martins", Clientes().GetClienteNif("192837460", "").Nome)
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B11: a guardian typed with the NIF of an existing client: "Criar novo" in JDadosConfirmacaoCliente goes on with a new guardian.
    <Fact>
    Public Sub B11_NifDeClienteExistenteCriaNovoResponsavel()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Dim viu = False
            Using resp As New Respondedor()
                ' The flag proves the confirmation window appeared at all. Its handling picks
                ' "Criar novo" so the guardian goes on with the existing client's NIF.
                resp.Acoes("JDadosConfirmacaoCliente") = Sub(f)
                                                             viu = True
                                                             Clica(Ctl(f, "btCriarNovo"))
                                                         End Sub
                ' Here the action only types the NIF and leaves the window for Trata to close. The
                ' confirmation window has to appear while this happens for the test to pass.
                resp.Acoes("JEditarResponsaveis") = Sub(f) Ctl(f, "TxtNIFCodigo").Text = NifValido
                Dim lr = AbreFinanceiro()
                Clica(Ctl(lr, "btAdicionar"))
                Espera()
                Assert.True(viu AndAlso Not resp.Mostrou("ERRO"), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B5: in JEditarResponsaveis, "Produtos" > JProdutosResponsavel picks the products the guardian pays; they are saved with it.
    <Fact>
    Public Sub B5_EscolheOsProdutosDoResponsavel()
        Dim r = EditaProdutosDoResponsavel(Sub(f, resp)
                                               ' Ticks the first listed product only, so the
                                               ' editor's button must then read "Produtos (1)".
                                               CType(Ctl(f, "DGProdutos"), WF.DataGridView).Rows(0).Cells("dgChkSel").Value = True
                                               Clica(Ctl(f, "BtAplicar"))
                                           End Sub,
                                           Sub(resp) Assert.True(resp.Mostrou("botão: Produtos (1)"), String.Join(" / ", resp.Registo)))
        ' The guardian is read back from the database, confirming the product was saved with it
        ' and not only shown.
        Assert.Equal(1, Responsaveis().Get(r.Id).IdsProdutos.Count)
    End Sub

    ''' <summary>A new guardian of the student is edited: "Produtos" opens JProdutosResponsavel, where escolhe runs, and the guardian
    ''' is saved; confere then checks what was shown. Returns the guardian.</summary>
    Private Function EditaProdutosDoResponsavel(escolhe As Action(Of WF.Form, Respondedor), confere As Action(Of Respondedor)) As Responsavel
        ' The NIF is set and restored here, so B5 and B12 only supply what to do in the products
        ' window and what to check afterwards.
        Dim antes = MudaNifAluno(NifValido)
        Try
            SemResponsaveis()
            PlanoDeTeste()
            ' A single guardian at 100% is saved through the API before the menu opens, so row 0
            ' of the guardians grid is this guardian.
            Dim r = NovoResponsavel("Sofia Martins", "287654320", 100)
            Using resp As New Respondedor()
                resp.RespostasYN.Enqueue(False) ' Do not regenerate the agenda now.
                ' Both actions are registered before opening. The products window opens from
                ' inside the editor's action, and the timer catches it as a separate, newer modal
                ' window.
                resp.Acoes("JProdutosResponsavel") = Sub(f) escolhe(f, resp)
                resp.Acoes("JEditarResponsaveis") = Sub(f)
                                                        Clica(Ctl(f, "btProdutos"))
                                                        ' The button text is recorded after the products
                                                        ' window closes, so it reflects what that window
                                                        ' applied.
                                                        resp.Registo.Add("botão: " & Ctl(f, "btProdutos").Text)
                                                        Clica(Ctl(f, "BtGravar"))
                                                    End Sub
                Dim lr = AbreFinanceiro()
                ' Row 0 is the only guardian; the edit icon opens JEditarResponsaveis, handled by
                ' the action above.
                ClicaIcone(Ctl(lr, "DGResponsaveis"), 0, "dgImgEditar")
                Espera()
                confere(resp)
            End Using
            Return r
        Finally
            MudaNifAluno(antes)
        End Try
    End Function

    ' B8: in JEditarResponsaveis, the mandates button > JEditarMandatos saves the SEPA mandate (an invalid IBAN is refused) and prints it.
    <Fact>
    Public Sub B8_GravaEImprimeOMandatoSEPA()
        Dim antes = MudaNifAluno(NifValido)
        Try
            SemResponsaveis()
            Dim r = NovoResponsavel("Sofia Martins", "287654320", 100)
            Dim credor As New Faturacao.ExternalServices.Domain.DadosCredor With {.NomeCredor = "Escola de Demonstração", .NumSEPA = "PT12ZZZ123456", .IBAN = "PT50000201231234567890154", .BIC = "CGDIPTPL"}
            ' A creditor record is saved before the mandate is printed, so the print has creditor
            ' data to fill in.
            Call New Faturacao.API.V2.DadosDoCredor(Cnn).Save(credor)
            Dim pasta = MilaLia.Core.Web.Descargas.Pasta()
            ' Old mandate PDFs are deleted, so the final file check only passes when this run
            ' printed one.
            For Each f In IO.Directory.GetFiles(pasta, "Mandato N*.pdf") : IO.File.Delete(f) : Next
            Using resp As New Respondedor()
                resp.RespostasYN.Enqueue(False) ' Do not regenerate the agenda now.
                resp.Acoes("JEditarMandatos") = Sub(f)
                                                    Clica(Ctl(f, "btAdicionarMandato"))
                                                    Ctl(f, "TxtDescricao").Text = "Mandato propinas"
                                                    ' This IBAN differs from the valid one below only in
                                                    ' its last digits and must be refused with "IBAN
                                                    ' Inválido". The valid IBAN is then typed into the
                                                    ' same window and saved.
                                                    Ctl(f, "TxtIBAN").Text = "PT50000201231234567890150"
                                                    Ctl(f, "TxtSwift").Text = "CGDIPTPL"
                                                    Clica(Ctl(f, "BtGravar"))
                                                    Ctl(f, "TxtIBAN").Text = "PT50000201231234567890154"
                                                    Clica(Ctl(f, "BtGravar"))
                                                    Clica(Ctl(f, "btImprimir"))
                                                End Sub
                resp.Acoes("JEditarResponsaveis") = Sub(f)
                                                        ' The mandates window is handled by its own action
                                                        ' while this click blocks; the guardian is then
                                                        ' saved and the agenda question answered no.
                                                        Clica(Ctl(f, "btMandatos"))
                                                        Clica(Ctl(f, "BtGravar"))
                                                    End Sub
                Dim lr = AbreFinanceiro()
                ClicaIcone(Ctl(lr, "DGResponsaveis"), 0, "dgImgEditar")
                Espera()
                Assert.True(resp.Mostrou("W: IBAN Inválido"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("W: Dados guardados"), String.Join(" / ", resp.Registo))
            End Using
            ' Last takes the most recent mandate for the guardian's NIF, which should carry the
            ' IBAN that was accepted.
            Dim mandato = New Faturacao.API.V2.MandatosCliente(Cnn).GetNIF("287654320").Last()
            Assert.Equal("PT50000201231234567890154", mandato.IBAN)
            Assert.NotEmpty(IO.Directory.GetFiles(pasta, "Mandato N*.pdf"))
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B6: the remove icon asks for confirmation and deletes the guardian with no agenda lines.
    <Fact>
    Public Sub B6_RemoveResponsavel()
        Dim antes = MudaNifAluno(NifValido)
        Try
            SemResponsaveis()
            ' A guardian at 0% is saved, matching the case this test names: a guardian with no
            ' agenda lines can be removed.
            NovoResponsavel("Sofia Martins", "287654320", 0)
            Using resp As New Respondedor()
                Dim lr = AbreFinanceiro()
                ClicaIcone(Ctl(lr, "DGResponsaveis"), 0, "dgImgRemover")
                Espera()
                ' No answers are queued, so the confirmation is answered yes.
                Assert.True(resp.Mostrou("YN: Remover Responsável?"))
                ' The grid is checked after the click and the wait, then the database after the
                ' window closes.
                Assert.Equal(0, CType(Ctl(lr, "DGResponsaveis"), WF.DataGridView).Rows.Count)
            End Using
            Assert.Empty(Responsaveis().GetResponsaveisAluno(IdAluno))
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B7 (Inovar user): "Retirar Resp. da agenda" deletes the chosen guardian once confirmed.
    <Fact>
    Public Sub B7_RetiraResponsavelDaAgenda()
        Dim antes = MudaNifAluno(NifValido)
        Try
            SemResponsaveis()
            NovoResponsavel("Sofia Martins", "287654320", 100)
            Using resp As New Respondedor()
                ' Opening with inovar True runs the menu as an Inovar user. This test depends on
                ' the button btRetirarRespAgenda, which it finds by name.
                Dim lr = AbreFinanceiro(inovar:=True)
                Dim g = CType(Ctl(lr, "DGResponsaveis"), WF.DataGridView)
                ' The button acts on the grid's current row, so row 0 is made current before
                ' clicking.
                g.CurrentCell = g.Rows(0).Cells(1)
                Clica(Ctl(lr, "btRetirarRespAgenda"))
                Espera()
                Assert.True(resp.Mostrou("YN: Deseja retirar este responsável da agenda?"))
            End Using
            Assert.Empty(Responsaveis().GetResponsaveisAluno(IdAluno))
        Finally
            ' Reset in Finally, so the following tests run as a non-Inovar user whatever happened
            ' here.
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B9 (Inovar user): double click on the client code > JAlterarCodigoCliente changes the code in the invoicing service.
    <Fact>
    Public Sub B9_AlteraOCodigoDeClienteDoAluno()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Faturacao.Web.Services.AlunosService.HashIdAlunoClienteCriado.Clear()
            ' The client must exist so its current code can be read; it is created with the
            ' student's NIF when it is missing.
            Dim cli = Clientes().GetClienteNif(NifValido, "")
            If cli Is Nothing Then
                Clientes().GuardarCliente(New DadosCliente With {.Nif = NifValido, .Nome = "Ana Sofia Martins", .Country = "PT", .Moeda = "EUR"}, "")
                cli = Clientes().GetClienteNif(NifValido, "")
            End If
            Dim codigo = cli.CodEntidade
            Using resp As New Respondedor()
                resp.Acoes("JAlterarCodigoCliente") = Sub(f)
                                                          ' The first save has no new code and must be
                                                          ' refused. The second uses the old code with the
                                                          ' "ALU-T" prefix, so the new code is different yet
                                                          ' can be derived again for the checks and the
                                                          ' restore.
                                                          Clica(Ctl(f, "btGravar"))
                                                          Ctl(f, "txtCodigoNovo").Text = "ALU-T" & codigo
                                                          Clica(Ctl(f, "btGravar"))
                                                      End Sub
                Dim lr = AbreFinanceiro(inovar:=True)
                ' The code box has no button, so its double-click handler is raised directly to
                ' open JAlterarCodigoCliente.
                Dispara(Ctl(lr, "txtCodCliente"), "OnDoubleClick", EventArgs.Empty)
                Espera()
                Assert.True(resp.Mostrou("Indique o novo código de cliente"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("Código alterado com sucesso"), String.Join(" / ", resp.Registo))
                Assert.Equal("ALU-T" & codigo, Ctl(lr, "txtCodCliente").Text)
            End Using
            Assert.Equal("ALU-T" & codigo, Clientes().GetClienteNif(NifValido, "").CodEntidade)
            ' Puts the original code back in the service, so later runs start from the same code.
            Clientes().AlteraCodigoCliente("ALU-T" & codigo, codigo)
        Finally
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B10 (Inovar user): the chosen frequency is saved in the agenda.
    <Fact>
    Public Sub B10_GravaAPeriodicidadeDaAgenda()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Using resp As New Respondedor()
                Dim lr = AbreFinanceiro(inovar:=True)
                Dim cb = CType(Ctl(lr, "cmbPeriodicidade"), WF.ComboBox)
                ' The last item is chosen and its SelectedValue taken as an integer, so the check
                ' does not depend on what the list holds.
                cb.SelectedIndex = cb.Items.Count - 1
                Dim escolhida = CInt(cb.SelectedValue)
                Clica(Ctl(lr, "btGravarPeriodicidade"))
                Assert.True(resp.Mostrou("Dados gravados"))
                Dim agenda = New Faturacao.DBASE.Services.Agendas.AgendaService().GetAgenda(IdAluno, Faturacao.Web.SessionHelper.AnoLetivoInteiro)
                ' The agenda's saved frequency is compared as an integer with the chosen value.
                Assert.Equal(escolhida, CInt(agenda.Periodicidade))
            End Using
        Finally
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
            MudaNifAluno(antes)
        End Try
    End Sub

    ' C7: on the Faturação tab, "Adiantamento" > JCriarFaturasAdiantamentoAgenda creates the invoice with the given line.
    <Fact>
    Public Sub C7_EmiteFaturaDeAdiantamentoDaAgenda()
        Dim antes = MudaNifAluno(NifValido)
        Try
            ' With no guardians the student is the payer, so the invoice's client is the student's
            ' NIF.
            SemResponsaveis()
            SeriesComunicadas()
            ' The first article returned by the API is used for the invoice line.
            Dim art = New Faturacao.API.V1.ArtigosServicos(Cnn).Get().First()
            ' Counted before the action, so the final check expects exactly one more invoice for
            ' this NIF.
            Dim faturas = ContaDocumentos("FA")
            Using resp As New Respondedor()
                ' Opened from inside the advance window by "btAdicionarLinhaDoc". The product is
                ' chosen by calling SetProdutoSelecionado late-bound with the article's id before
                ' the text boxes are filled.
                resp.Acoes("JDadosLinhaDocumento") = Sub(f)
                                                         CallByName(Ctl(f, "SelecaoProduto1"), "SetProdutoSelecionado", CallType.Method, art.Id)
                                                         Ctl(f, "TxtDescricao").Text = "Adiantamento setembro"
                                                         Ctl(f, "TxtValor").Text = "50"
                                                         Ctl(f, "txtQuant").Text = "1"
                                                         Clica(Ctl(f, "BtGravar"))
                                                     End Sub
                resp.Acoes("JCriarFaturasAdiantamentoAgenda") = Sub(f)
                                                                    ' The first Faturar has no lines and must be refused
                                                                    ' with "Não existem produtos para processar.". After
                                                                    ' a line is added and the client chosen, the second
                                                                    ' Faturar asks "Deseja Criar Documento?", which gets
                                                                    ' the default yes.
                                                                    Clica(Ctl(f, "BtFaturar"))
                                                                    Clica(Ctl(f, "btAdicionarLinhaDoc"))
                                                                    CType(Ctl(f, "cmbCliente"), WF.ComboBox).SelectedValue = NifValido
                                                                    Clica(Ctl(f, "BtFaturar"))
                                                                End Sub
                ' Tab 1 of a freshly opened menu holds the agenda control LAgenda1, which has the
                ' advance and credit-note buttons.
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                Clica(Ctl(lg, "BtAdiantamento"))
                Espera()
                Assert.True(resp.Mostrou("Não existem produtos para processar."), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("YN: Deseja Criar Documento?"), String.Join(" / ", resp.Registo))
            End Using
            Assert.Equal(faturas + 1, ContaDocumentos("FA"))
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' C8: "Nota de crédito" > JNotasCredito copies the agenda lines (JEscolherLinhas) and creates the credit note.
    <Fact>
    Public Sub C8_EmiteNotaDeCreditoComLinhasDaAgenda()
        Dim antes = MudaNifAluno(NifValido)
        Try
            SeriesComunicadas()
            Dim plano = PlanoDeTeste()
            Dim acesso = New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1)
            Dim agendas As New Faturacao.DBASE.Services.Agendas.AgendaService()
            ' The plan is applied straight through the agenda service, so the agenda has lines to
            ' copy into the credit note.
            agendas.AplicarPlano(plano.Id, IdAluno, Faturacao.Web.SessionHelper.AnoLetivoInteiro, Date.Now, NifValido, False, True, Cnn, "testes", acesso)
            Dim notas = ContaDocumentos("NC")
            Using resp As New Respondedor()
                resp.Acoes("JEscolherLinhas") = Sub(f)
                                                    ' The first copy has no line ticked and must be
                                                    ' refused; every line is then ticked and copied.
                                                    Clica(Ctl(f, "BtCopiar"))
                                                    For Each r As WF.DataGridViewRow In CType(Ctl(f, "DGLinhas"), WF.DataGridView).Rows
                                                        r.Cells("dgChkProcessar").Value = True
                                                    Next
                                                    Clica(Ctl(f, "BtCopiar"))
                                                End Sub
                resp.Acoes("JNotasCredito") = Sub(f)
                                                  ' The first create has no lines and is refused. The
                                                  ' client is then chosen, lines are copied through
                                                  ' JEscolherLinhas and the second create makes the
                                                  ' note.
                                                  Clica(Ctl(f, "BtCriarDoc"))
                                                  CType(Ctl(f, "CmbClientes"), WF.ComboBox).SelectedValue = NifValido
                                                  Clica(Ctl(f, "BtCopiaLinhas"))
                                                  Clica(Ctl(f, "BtCriarDoc"))
                                              End Sub
                Dim lg = Ctl(AbreSeparador(AbreMenu(), 1), "LAgenda1")
                Clica(Ctl(lg, "BtNotaCredito"))
                Espera()
                Assert.True(resp.Mostrou("Não existem linhas para criar o documento"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("Não indicou as linhas que pretende copiar"), String.Join(" / ", resp.Registo))
                ' Expects exactly one more credit note for the valid NIF than before the window
                ' opened.
                Assert.True(notas + 1 = ContaDocumentos("NC"), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' D1: the Conta corrente tab shows one row per school year; the "Sem Agenda" row has only documents that are in no year.
    <Fact>
    Public Sub D1_ContaCorrentePorAnoLetivo()
        Dim antes = MudaNifAluno(NifValido)
        Try
            Using resp As New Respondedor()
                ' Conta corrente is tab 2; each item of this list is one school year, shown as
                ' text.
                Dim lv = CType(Ctl(AbreSeparador(AbreMenu(), 2), "LVLinhasCCAnoLetivo"), WF.ListView)
                Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
                ' For session year Y the current year's row must contain "Y/Y+1". For example,
                ' 2024 gives "2024/2025".
                Assert.Contains(lv.Items.Cast(Of WF.ListViewItem)(), Function(i) i.Text.Contains(ano & "/" & (ano + 1)))
                Dim nosAnos As New HashSet(Of String)
                Dim semAgenda As New List(Of String)
                For Each it As WF.ListViewItem In lv.Items
                    ' Each year item carries a Panel whose GetDocumentos method returns that
                    ' year's documents; both are reached late-bound.
                    Dim docs As IEnumerable = CallByName(CallByName(it, "Panel", CallType.Get), "GetDocumentos", CallType.Method)
                    For Each d In docs
                        ' Document ids are split into two groups by whether the row's text
                        ' contains "Sem Agenda".
                        If it.Text.Contains("Sem Agenda") Then semAgenda.Add(CStr(d.IdDoc)) Else nosAnos.Add(CStr(d.IdDoc))
                    Next
                Next
                ' No id may appear in both groups. The same id twice inside one group is allowed,
                ' since only membership is tested.
                Assert.DoesNotContain(semAgenda, Function(id) nosAnos.Contains(id))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' D2: after Refrescar, each line of the Conta corrente tab shows the balance after it (the one before, plus its debit, less
    ' its credit) and the receipt is named by its type (student 3: invoice, its credit note and the invoice's receipt, as in C10).
    <Fact>
    Public Sub D2_ContaCorrenteMostraOSaldoAposCadaLinha()
        ' Six hex characters of a new GUID make the description unique, so the lines looked up
        ' below belong to this run only.
        Dim descr = "Natação " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using resp As New Respondedor()
            Dim lg = LinhaFaturada(resp, descr)
            NotaCreditoDeValorLAgenda(resp, lg, descr)
            ' Single fails unless exactly one line with this description is found for student 3.
            Dim ln = LinhasComDescricao(descr, 3).Single()
            Dim recibo = ReciboDaFaturaLAgenda(ln.IDdoc)
            ' The receipt is saved against the line's agenda, so the receipt's document shows up
            ' in the current account.
            Call New Faturacao.DBASE.Services.Documentos.DocumentosLiquidacaoService().GravaReciboLinhas(recibo, ln.AgendaID, False, New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1), "testes")
            ' Student 3's menu, not the default student, since the documents above were made for
            ' that student.
            Dim menu = AbreSeparador(AbreMenu(idAluno:=3), 2)
            Clica(Ctl(menu, "BtRefrescar"))
            Dim docs As New List(Of String)
            For Each ano As WF.ListViewItem In CType(Ctl(menu, "LVLinhasCCAnoLetivo"), WF.ListView).Items
                ' The list is three levels deep: a year item holds a Panel with one item per
                ' client (LVLinhasCC), and each client item holds a Panel with its lines
                ' (LVLinhas).
                For Each cliente As WF.ListViewItem In CType(Ctl(CallByName(ano, "Panel", CallType.Get), "LVLinhasCC"), WF.ListView).Items
                    ' The running balance restarts at zero for each client's list.
                    Dim saldo = 0D
                    For Each l As WF.ListViewItem In CType(Ctl(CallByName(cliente, "Panel", CallType.Get), "LVLinhas"), WF.ListView).Items
                        ' Only the text before the first space is parsed, so anything shown after
                        ' the number is ignored.
                        Dim valor = Function(i As Integer) Decimal.Parse(l.SubItems(i).Text.Split(" "c)(0))
                        ' Subitem 2 is the debit, 3 the credit and 4 the shown balance. For
                        ' example, a line with debit 50 and credit 0 after a balance of 0 must
                        ' show 50; a next line with credit 20 must show 30.
                        saldo += valor(2) - valor(3)
                        ' The failure message names the document, the shown balance and the
                        ' computed balance, formatted with two decimals.
                        Assert.True(saldo = valor(4), l.SubItems(1).Text & ": " & l.SubItems(4).Text & " <> " & saldo.ToString("F"))
                        docs.Add(l.SubItems(1).Text)
                    Next
                Next
            Next
            ' The receipt must be listed under its type and series with its number, "REC A/"
            ' followed by the number.
            Assert.Contains("REC A/" & recibo.Numero, docs)
        End Using
    End Sub

    ' E12 (Inovar user): Consultas > "Responsáveis financeiros" lists the guardians; a double click opens
    ' JCorrigirDadosResponsaveis, which refuses the malformed postcode and saves the fix.
    <Fact>
    Public Sub E12_CorrigeResponsavelNaListaDeResponsaveis()
        Dim antes = MudaNifAluno(NifValido)
        Try
            SemResponsaveis()
            ' The guardian's id is used later to find its row in the consultation grid and to read
            ' it back.
            Dim r = NovoResponsavel("Sofia Martins", "287654320", 100)
            Using resp As New Respondedor()
                resp.Acoes("JCorrigirDadosResponsaveis") = Sub(f)
                                                               ' A two-character postcode must be refused with the
                                                               ' 0000-000 format message; the fixed postcode and
                                                               ' address are then saved in the same window.
                                                               Ctl(f, "MTxtCodPostal").Text = "12"
                                                               Clica(Ctl(f, "BtGravar"))
                                                               Ctl(f, "MTxtCodPostal").Text = "1000-100"
                                                               Ctl(f, "TxtMorada").Text = "Rua Nova 1"
                                                               Clica(Ctl(f, "BtGravar"))
                                                           End Sub
                resp.Acoes("JGenerico") = Sub(f)
                                              Dim g = CType(Ctl(f, "DGResponsaveis"), WF.DataGridView)
                                              For i = 0 To g.Rows.Count - 1
                                                  ' Rows carry their Responsavel in Tag; only the row
                                                  ' with this test's guardian id gets the double
                                                  ' click, on column 1.
                                                  If CType(g.Rows(i).Tag, Responsavel).Id = r.Id Then Dispara(g, "OnCellContentDoubleClick", New WF.DataGridViewCellEventArgs(1, i))
                                              Next
                                          End Sub
                ' Consultas is tab 3; the map rows carry an object whose Tipo property, read
                ' late-bound, names the map.
                Dim gm = CType(Ctl(AbreSeparador(AbreMenu(inovar:=True), 3), "DGMapas"), WF.DataGridView)
                For i = 0 To gm.Rows.Count - 1
                    ' Rows whose Tag is Nothing are skipped before the Tipo read, which would
                    ' otherwise fail on them.
                    If gm.Rows(i).Tag IsNot Nothing AndAlso CallByName(gm.Rows(i).Tag, "Tipo", CallType.Get).ToString() = "ResponsaveisFinanceiros" Then
                        gm.CurrentCell = gm.Rows(i).Cells("dgImgImprimir")
                        ' The print icon opens JGenerico, listing the guardians; its action above
                        ' double-clicks this test's row.
                        Dispara(gm, "OnCellContentClick", New WF.DataGridViewCellEventArgs(gm.Columns("dgImgImprimir").Index, i))
                    End If
                Next
                Espera()
                Assert.True(resp.Mostrou("O Codigo Postal é inválido. Tem que respeitar o formato 0000-000"), String.Join(" / ", resp.Registo))
            End Using
            Dim gravado = Responsaveis().Get(r.Id)
            Assert.Equal("Rua Nova 1", gravado.Morada)
            Assert.Equal("1000-100", gravado.CodPostal)
        Finally
            Faturacao.Web.SessionHelper.TipoUtilizadorInovar = False
            MudaNifAluno(antes)
        End Try
    End Sub

    ' E1: Consultas > "Estatísticas de vendas" asks for the document types and makes the PDF of the period's sales.
    <Fact>
    Public Sub E1_EstatisticaDeVendas()
        Dim antes = MudaNifAluno(NifValido)
        Try
            ' An invoice is issued first so the map's period has sales.
            FaturaMapas(30D)
            ' One second before now, so only a PDF written after this point counts. Earlier runs
            ' leave files with the same prefix in the downloads folder.
            Dim desde = Date.Now.AddSeconds(-1)
            Using resp As New Respondedor()
                resp.Acoes("JOpcoesEstatisticas") = Sub(f)
                                                        Dim tipos = CType(Ctl(f, "chkLstTiposDoc"), WF.CheckedListBox)
                                                        ' Printing with no type ticked must bring up the
                                                        ' prompt for document types; every type is then
                                                        ' ticked and printed.
                                                        For i = 0 To tipos.Items.Count - 1 : tipos.SetItemChecked(i, False) : Next
                                                        Clica(Ctl(f, "BtImprimir"))
                                                        For i = 0 To tipos.Items.Count - 1 : tipos.SetItemChecked(i, True) : Next
                                                        Clica(Ctl(f, "BtImprimir"))
                                                    End Sub
                AbreMapaMapas("Estatisticas")
                Assert.True(resp.Mostrou("Indique os tipos de documento a considerar para o mapa"), String.Join(" / ", resp.Registo))
                Assert.True(IO.Directory.GetFiles(MilaLia.Core.Web.Descargas.Pasta(), "EstatVendas_*.pdf").Any(Function(x) IO.File.GetLastWriteTime(x) >= desde), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' E2: "Documentos pendentes" opens JMapaPendentes already filtered on the student; asks for ticked records and prints the list.
    <Fact>
    Public Sub E2_PendentesDoAluno()
        Dim antes = MudaNifAluno(NifValido)
        Try
            FaturaMapas(45D)
            ' The file is deleted before the map runs, so its existence afterwards proves this run
            ' wrote it.
            Dim pdf = DescargaMapas("ListaPendentes.pdf")
            Using resp As New Respondedor()
                resp.Acoes("JMapaPendentes") = Sub(f)
                                                   Clica(Ctl(f, "btFiltrar"))
                                                   Dim lv = CType(Ctl(f, "LVPendentes"), WF.ListView)
                                                   ' Records the distinct NIFs of the listed documents,
                                                   ' read from the items' Tag. The assertion then
                                                   ' requires the text "pendentes: " followed by the
                                                   ' valid NIF.
                                                   resp.Registo.Add("pendentes: " & String.Join(",", lv.Items.Cast(Of WF.ListViewItem)().Select(Function(it) CType(it.Tag, DocumentosPendentes).Nif).Distinct()))
                                                   ' Printing with nothing ticked must show "Selecione
                                                   ' um ou mais registos para continuar."; every item
                                                   ' is then ticked and printed.
                                                   For Each it As WF.ListViewItem In lv.Items : it.Checked = False : Next
                                                   Clica(Ctl(f, "BtImprimir"))
                                                   For Each it As WF.ListViewItem In lv.Items : it.Checked = True : Next
                                                   Clica(Ctl(f, "BtImprimir"))
                                               End Sub
                AbreMapaMapas("DocumentosPendentes")
                Assert.True(resp.Mostrou("pendentes: " & NifValido), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("Selecione um ou mais registos para continuar."), String.Join(" / ", resp.Registo))
                Assert.True(IO.File.Exists(pdf), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' E3: "Documentos de venda emitidos" > JOpcoesDocsEmitidos makes the PDF of the year's documents.
    <Fact>
    Public Sub E3_DocumentosDeVendaEmitidos()
        FaturaMapas(12D)
        ' The expected file name includes the current calendar year, as the map names its file.
        FicheiroDoMapaMapas("DocumentosVendaEmitidos", "JOpcoesDocsEmitidos", "DocsVendaEmitidos_" & Date.Today.Year & "_.pdf")
    End Sub

    ' E4: "Análise de liquidações das vendas" > JOpcoesDocsEmitidosAno makes the year's PDF.
    <Fact>
    Public Sub E4_AnaliseDeLiquidacoesDasVendas()
        FaturaMapas(13D)
        FicheiroDoMapaMapas("AnaliseLiquidacoesVendas", "JOpcoesDocsEmitidosAno", "AnaliseLiquidacoesVendas_" & Date.Today.Year & "_.pdf")
    End Sub

    ' E5: "Documentos em conta corrente" > JOpcoesDocsEmitidos makes the PDF of the current-account documents.
    <Fact>
    Public Sub E5_DocumentosEmContaCorrente()
        FaturaMapas(14D)
        FicheiroDoMapaMapas("DocsEmContaCorrente", "JOpcoesDocsEmitidos", "DocsEmContaCorrente_" & Date.Today.Year & "_.pdf")
    End Sub

    ' E6: "Extrato de conta corrente" > JExtratoContaCorrente shows the student's account, asks for ticked records and prints the statement.
    <Fact>
    Public Sub E6_ExtratoDeContaCorrente()
        Dim antes = MudaNifAluno(NifValido)
        Try
            FaturaMapas(15D)
            ' Deleted first, so the final check proves a new statement was written.
            Dim pdf = DescargaMapas("ExtratoContaCorrente.pdf")
            Using resp As New Respondedor()
                resp.Acoes("JExtratoContaCorrente") = Sub(f)
                                                          Clica(Ctl(f, "BtAtualizarPesquisa"))
                                                          Dim lv = CType(Ctl(f, "LVDocumentos"), WF.ListView)
                                                          ' The line count is recorded so the test can require
                                                          ' at least one line after refreshing.
                                                          resp.Registo.Add("linhas: " & lv.Items.Count)
                                                          Clica(Ctl(f, "BtImprimir"))
                                                          For Each item As WF.ListViewItem In lv.Items
                                                              ' The tick boxes sit inside the items as hosted
                                                              ' controls, reached through
                                                              ' ListViewSubControlItem.Control; every box found is
                                                              ' ticked.
                                                              For Each chk In item.SubItems.Cast(Of WF.ListViewItem.ListViewSubItem)().OfType(Of Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)().Select(Function(x) x.Control).OfType(Of WF.CheckBox)()
                                                                  chk.Checked = True
                                                              Next
                                                          Next
                                                          Clica(Ctl(f, "BtImprimir"))
                                                      End Sub
                AbreMapaMapas("ExtratoContaCorrente")
                Assert.False(resp.Mostrou("linhas: 0"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("Não há registos selecionados"), String.Join(" / ", resp.Registo))
                Assert.True(IO.File.Exists(pdf), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' E7: "Recebimentos por meio de pagamento" > JOpcoesDataPeriodo makes the PDF of the period's receipts.
    <Fact>
    Public Sub E7_RecebimentosPorMeioDePagamento()
        ' A receipt of a new invoice is issued first, so the receipts map has a payment to list.
        ReciboMapas(FaturaMapas(21D))
        ' All payment methods come ticked.
        FicheiroDoMapaMapas("RecebimentosPorMeioDePagamento", "JOpcoesDataPeriodo", "Recebimentos.pdf")
    End Sub

    ' E8: "Planos de pagamento por aluno" opens JOpcoesClienteAno already set to the student and makes the PDF of
    ' that student's plans only (student 2, who has the plan too, is left out).
    <Fact>
    Public Sub E8_PlanosDePagamentoDoAluno()
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro
        ' The highest agenda id is noted before the plan is applied, so Finally can delete only
        ' the agendas created here for student 2.
        Dim maxAgendas = CLng(Escalar("SELECT coalesce(max(id), 0) FROM agendas"))
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Dim acesso = New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1)
        ag.AplicarPlano(PlanoDeTeste().Id, IdAluno, ano, Date.Now, NifValido, False, True, Cnn, "testes", acesso)
        ' The plan is applied to student 2 too, so the PDF check shows that only the chosen
        ' student's plans are printed.
        ag.AplicarPlano(PlanoDeTeste().Id, 2, ano, Date.Now, "213456788", False, True, Cnn, "testes", acesso)
        Try
            FicheiroDoMapaMapas("PlanosPagamentosPorAluno", "JOpcoesClienteAno", "PlanoPagamentos.pdf",
                                Sub(f)
                                    ' The options window must already be set to the student whose
                                    ' menu opened it; the year is typed before printing.
                                    Assert.Equal("Ana Sofia Martins", Ctl(f, "txtCliente").Text)
                                    Ctl(f, "txtAno").Text = ano.ToString()
                                End Sub)
            ' The PDF's text is read back to check which students it contains.
            Dim texto = TextoDoPdf(IO.Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), "PlanoPagamentos.pdf"))
            Assert.Contains("Ana Sofia Martins", texto)
            Assert.DoesNotContain("Bruno Miguel Costa", texto)
        Finally
            ' Student 2's lines of this plan for the year are deleted first, then agendas newer
            ' than the noted id. Student 1's applied plan is left in place.
            Escalar("DELETE FROM linhasagenda WHERE idplano = @p0 AND idagenda IN (SELECT id FROM agendas WHERE idaluno = 2 AND anoletivo = @p1)", PlanoDeTeste().Id, ano)
            Escalar("DELETE FROM agendas WHERE id > @p0 AND idaluno = 2", maxAgendas)
        End Try
    End Sub

    ' E9: "Relação de documentos emitidos" > JRelacaoDocumentos lists the student's documents and exports them to Excel.
    <Fact>
    Public Sub E9_RelacaoDeDocumentosDoAluno()
        Dim antes = MudaNifAluno(NifValido)
        Try
            ' An invoice is issued first, so the student has at least one document to list.
            Dim fa = FaturaMapas(16D)
            Dim xls = DescargaMapas("Documentos.xls")
            Using resp As New Respondedor()
                resp.Acoes("JRelacaoDocumentos") = Sub(f)
                                                       Clica(Ctl(f, "BtRefrescar"))
                                                       Dim g = CType(Ctl(f, "DGDocumentos"), WF.DataGridView)
                                                       ' Each row's Tag holds a document object whose IdDoc
                                                       ' is read late-bound. The list is recorded so the
                                                       ' assertion can require at least one id.
                                                       resp.Registo.Add("documentos: " & String.Join(",", g.Rows.Cast(Of WF.DataGridViewRow)().Select(Function(r) CStr(CallByName(CallByName(r.Tag, "Documento", CallType.Get), "IdDoc", CallType.Get)))))
                                                       Clica(Ctl(f, "BtExportarDados"))
                                                   End Sub
                AbreMapaMapas("RelacaoDocumentos")
                ' The grid lists the student's documents (the invoice just issued or others, depending on the tests already run) and exports them.
                Assert.True(resp.Registo.Any(Function(t) t.StartsWith("documentos: ") AndAlso t.Length > "documentos: ".Length), String.Join(" / ", resp.Registo))
                Assert.True(IO.File.Exists(xls))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' E10: the exports "Alunos associados aos planos" and "Produtos por aluno" save their Excel files.
    <Fact>
    Public Sub E10_ExportaAlunosDosPlanosEProdutosPorAluno()
        Dim antes = MudaNifAluno(NifValido)
        Try
            ' Both export files are deleted first, so their existence afterwards proves both
            ' exports ran in this test.
            Dim planos = DescargaMapas("AlunosAssocPlano.xlsx")
            Dim produtos = DescargaMapas("ProdutosPorAluno.xlsx")
            Using resp As New Respondedor()
                ' These exports open no option windows and save their files straight away.
                AbreMapaMapas("ExportAlunosAssociadosAosPlanos")
                AbreMapaMapas("ExportProdutosPorAluno")
                Assert.True(IO.File.Exists(planos) AndAlso IO.File.Exists(produtos), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' E11: "Mapa de IVA" > JOpcoesData makes the PDF of the period's VAT.
    <Fact>
    Public Sub E11_MapaDeIva()
        FaturaMapas(17D)
        FicheiroDoMapaMapas("MapaDeIVA", "JOpcoesData", "MapaIVA.pdf")
    End Sub

    ' E13: "Declaração anual de rendimentos" lists only the student's NIF; asks for the ticked client and makes the statement.
    <Fact>
    Public Sub E13_DeclaracaoAnualDeRendimentosDoAluno()
        Dim antes = MudaNifAluno(NifValido)
        Try
            ' The invoice gets a receipt, giving the year's statement a payment for the student.
            ReciboMapas(FaturaMapas(35D))
            Dim pdf = DescargaMapas("DeclaracaoRendimentos.pdf")
            Using resp As New Respondedor()
                resp.Acoes("JOpcoesDeclaracaoRend") = Sub(f)
                                                          ' Applying with no client ticked must show "Não
                                                          ' indicou o(s) Cliente(s)"; every listed client is
                                                          ' then ticked and applied.
                                                          Clica(Ctl(f, "BtAplicar"))
                                                          Dim g = CType(Ctl(f, "DGClientes"), WF.DataGridView)
                                                          ' The trailing dot ends the list. "clientes: NIF."
                                                          ' then only matches when the valid NIF is the only
                                                          ' one listed: "clientes: NIF,other." would not
                                                          ' contain it.
                                                          resp.Registo.Add("clientes: " & String.Join(",", g.Rows.Cast(Of WF.DataGridViewRow)().Select(Function(r) CType(r.Tag, DadosCliente).Nif)) & ".")
                                                          For Each r As WF.DataGridViewRow In g.Rows : r.Cells("dgChkSel").Value = True : Next
                                                          Clica(Ctl(f, "BtAplicar"))
                                                      End Sub
                AbreMapaMapas("DeclaracaoRendimentosAnual")
                Assert.True(resp.Mostrou("Não indicou o(s) Cliente(s)"), String.Join(" / ", resp.Registo))
                Assert.True(resp.Mostrou("clientes: " & NifValido & "."), String.Join(" / ", resp.Registo))
                Assert.True(IO.File.Exists(pdf), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

#Region "Consultas (mapas)"

    ''' <summary>Invoice of the student (valid NIF) issued in the invoicing service, so the maps have data.</summary>
    Private Shared Function FaturaMapas(valor As Decimal) As Documento
        ' The invoice needs the client to exist in the invoicing service first; it is created only
        ' when missing.
        If Clientes().GetClienteNif(NifValido, "") Is Nothing Then
            Clientes().GuardarCliente(New DadosCliente With {.Nif = NifValido, .Nome = "Ana Sofia Martins", .Country = "PT", .Moeda = "EUR"}, "")
        End If
        ' One line of the given amount, quantity 1 and 0% VAT, dated today in series A. Each test
        ' passes its own amount.
        Dim d As New Documento With {.TipoDocumento = "FA", .Serie = "A", .DataDoc = Date.Today, .DataVencimento = Date.Today, .Cliente = Clientes().GetClienteNif(NifValido, ""),
            .LinhasDoc = New List(Of LinhasDocumento) From {New LinhasDocumento With {.Descricao = "Propina (mapas)", .Referencia = "PROP", .Valor = valor, .Quantidade = 1, .Iva = 0}}}
        Dim r = New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV3(Nothing).CriaDocumento(d, "", "testes")
        ' A failed creation stops the test with the service's message.
        Assert.True(r.Success, r.Message)
        ' The created document is returned, so ReciboMapas can issue its receipt.
        Return r.Dados
    End Function

    ''' <summary>Receipt of the invoice, issued by the invoicing service.</summary>
    Private Shared Sub ReciboMapas(fa As Documento)
        Dim msg As String = ""
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(New Faturacao.API.V1.AcessoAoServico(Cnn).Get(1))
        ' The invoice is paid with a single receipt in series A. The test fails when the call
        ' returns Nothing, with msg as the assertion message.
        Assert.True(ws.CriaRecibo(New List(Of Documento) From {fa}, "NUM", "A", "REC", msg, "", Date.Today, "testes", "", "", "", "") IsNot Nothing, msg)
    End Sub

    ''' <summary>Consultas tab of the student menu: clicks the print icon of this type's map (windows are left to Respondedor).</summary>
    Private Shared Sub AbreMapaMapas(tipo As String, Optional inovar As Boolean = False)
        Dim gm = CType(Ctl(AbreSeparador(AbreMenu(inovar), 3), "DGMapas"), WF.DataGridView)
        ' First throws if no map of this type is listed, which fails the test before any click.
        Dim linha = gm.Rows.Cast(Of WF.DataGridViewRow)().First(Function(r) r.Tag IsNot Nothing AndAlso CallByName(r.Tag, "Tipo", CallType.Get).ToString() = tipo)
        ' The print icon is the map's entry point; its windows are left to the Respondedor the
        ' caller opened.
        ClicaIcone(gm, linha.Index, "dgImgImprimir")
        Espera()
    End Sub

    ''' <summary>Opens this type's map in the student menu; in the options window (after prepara) clicks print. The file lands in the downloads.</summary>
    Private Shared Sub FicheiroDoMapaMapas(tipo As String, janela As String, ficheiro As String, Optional prepara As Action(Of WF.Form) = Nothing)
        ' Each map test that uses this helper gets the student's valid NIF for the duration and
        ' its previous NIF back afterwards.
        Dim antes = MudaNifAluno(NifValido)
        Try
            Dim caminho = DescargaMapas(ficheiro)
            Using resp As New Respondedor()
                ' The options window is identified by type name; prepara runs before the print
                ' click, for fields that must be filled first.
                resp.Acoes(janela) = Sub(f)
                                         If prepara IsNot Nothing Then prepara(f)
                                         Clica(Ctl(f, "BtImprimir"))
                                     End Sub
                AbreMapaMapas(tipo)
                ' The file was deleted before the map ran, so its presence proves this run
                ' produced it.
                Assert.True(IO.File.Exists(caminho), String.Join(" / ", resp.Registo))
            End Using
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ''' <summary>The file's path in the downloads folder, deleted before the map.</summary>
    Private Shared Function DescargaMapas(nome As String) As String
        Dim f = IO.Path.Combine(MilaLia.Core.Web.Descargas.Pasta(), nome)
        ' File.Delete does nothing when the file is absent, so this also works on a first run.
        IO.File.Delete(f)
        Return f
    End Function

#End Region

    ' B12: in JProdutosResponsavel, a product ticked and then hidden by a search is still saved with the guardian.
    <Fact>
    Public Sub B12_ProdutoMarcadoEscondidoPelaPesquisaFicaNoResponsavel()
        Dim r = EditaProdutosDoResponsavel(Sub(f, resp)
                                               Dim g = CType(Ctl(f, "DGProdutos"), WF.DataGridView)
                                               ' The product is ticked through its checkbox
                                               ' column's click handler, as a user click would do.
                                               ClicaIcone(g, 0, "dgChkSel")
                                               ' A search text that matches no product, run by
                                               ' raising the Enter key on the search box. The grid
                                               ' should then be empty.
                                               Ctl(f, "txtProcurar").Text = "NENHUM PRODUTO B12"
                                               Dispara(Ctl(f, "txtProcurar"), "OnKeyDown", New WF.KeyEventArgs(WF.Keys.Enter))
                                               ' A count of zero shows the ticked product is hidden
                                               ' when Aplicar is clicked.
                                               resp.Registo.Add("linhas: " & g.Rows.Count)
                                               Clica(Ctl(f, "BtAplicar"))
                                           End Sub,
                                           Sub(resp) Assert.True(resp.Mostrou("linhas: 0"), String.Join(" / ", resp.Registo)))
        ' The hidden but ticked product is still saved with the guardian.
        Assert.Equal(1, Responsaveis().Get(r.Id).IdsProdutos.Count)
    End Sub

    ' B13: a saved guardian who is not a client gets another NIF; once confirmed, a new guardian is saved and the old one stays.
    <Fact>
    Public Sub B13_NovoNifDeResponsavelSemClienteCriaNovoResponsavel()
        Dim antes = MudaNifAluno(NifValido)
        Try
            SemResponsaveis()
            Clientes().RemoveCliente("192837460", "")
            ' The guardian is saved with 0% and True in the sixth argument, and no client is
            ' created for it.
            Dim r As New Responsavel(0, IdAluno, "Sofia Martins", "287654320", 0, True, "Mãe", "", "", "", "", "", "Mãe", False, "287654320", "287654320")
            r.Country = "PT" : r.Moeda = "EUR"
            Responsaveis().Save(r, "testes")
            Using resp As New Respondedor()
                ' The first question, about the changed NIF, gets yes, so a new guardian is
                ' created; the agenda question that follows gets no.
                resp.RespostasYN.Enqueue(True) ' Create the new guardian.
                resp.RespostasYN.Enqueue(False) ' Do not regenerate the agenda now.
                resp.Acoes("JEditarResponsaveis") = Sub(f)
                                                        Ctl(f, "TxtNIFCodigo").Text = "192837460"
                                                        Clica(Ctl(f, "BtGravar"))
                                                    End Sub
                Dim lr = AbreFinanceiro()
                ClicaIcone(Ctl(lr, "DGResponsaveis"), 0, "dgImgEditar")
                Espera()
                Assert.True(resp.Mostrou("YN: Alterou o NIF do Cliente."), String.Join(" / ", resp.Registo))
            End Using
            Dim nifs = Responsaveis().GetResponsaveisAluno(IdAluno).Select(Function(x) x.Nif).OrderBy(Function(x) x).ToList()
            ' Sorted NIFs, so the check does not depend on the order the API returns: both the new
            ' and the old guardian must exist.
            Assert.Equal(New List(Of String) From {"192837460", "287654320"}, nifs)
        Finally
            MudaNifAluno(antes)
        End Try
    End Sub

    ' B14: choosing another school year with no agenda creates and shows that year's agenda.
    <Fact>
    Public Sub B14_OutroAnoLetivoSemAgendaCriaAAgendaDesseAno()
        ' The school year before the session's year.
        Dim ano = Faturacao.Web.SessionHelper.AnoLetivoInteiro - 1
        ' Deletes only the student's agendas for that year that have no lines, so the null check
        ' below starts from no agenda.
        MilaLia.Core.SQL.X(Cnn, "DELETE FROM agendas WHERE idaluno = @a AND anoletivo = @ano AND NOT EXISTS (SELECT 1 FROM linhasagenda l WHERE l.idagenda = agendas.id)",
                           MilaLia.Core.SQL.Parameter("a", IdAluno), MilaLia.Core.SQL.Parameter("ano", ano))
        Dim ag As New Faturacao.DBASE.Services.Agendas.AgendaService()
        Assert.Null(ag.GetAgenda(IdAluno, ano))
        Using resp As New Respondedor()
            Dim lr = AbreFinanceiro()
            Dim cmb = CType(Ctl(lr, "CmbAnoLetivo"), WF.ComboBox)
            ' The combo is given focus and the test checks that it has it before the year is
            ' changed.
            cmb.Focus()
            Espera()
            Assert.True(cmb.Focused)
            cmb.SelectedValue = ano
            Espera()
        End Using
        ' Checked after the Respondedor is disposed: the year change must have saved an agenda for
        ' that year.
        Assert.NotNull(ag.GetAgenda(IdAluno, ano))
    End Sub

End Class
