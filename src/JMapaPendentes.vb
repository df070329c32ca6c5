' Lists a school's outstanding billing documents with one row per client tax number (NIF). The
' rows the user leaves checked become a print event, Excel downloads, e-mailed PDF statements or
' input for other export dialogs. PopulateForm sets up the service access and the default dates.
' The filter button runs CarregaDados inside a progress-bar task, and its completion callback
' builds the per-NIF lookup and fills the list view; later searches and filter toggles only
' re-render from the documents already loaded. Every action gathers documents from _listaPendentes
' by the NIF of each checked row, so a load must finish before any of them runs.
Imports Faturacao.Web.Services
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Core.Extensions.Collections
Imports System.Data.SqlClient
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Catalogo
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.Pagamentos
Imports MilaLia.Core.Web
Imports MilaLia.Core.Shared
Imports Gizmox.WebGUI.Forms

Partial Public Class JMapaPendentes
    Inherits FormBase

#Region "Variaveis"

    ''' <summary>
    ''' Raised by BtImprimir with every loaded document of each checked client, the grouped choice
    ''' from RdAgrupado and the end date without its time part; the printing is left to whoever
    ''' handles the event.
    ''' </summary>
    Public Event Imprimir(ByVal ListaPendentes As List(Of DocumentosPendentes), ByVal Agrupar As Boolean, ByVal datafim As Date)

    ''' <summary>
    ''' Read in PopulateForm and reused for the access settings and for the direct-debit mandate
    ''' queries in both Excel exports.
    ''' </summary>
    Private CnnIdent As String = ""
    ''' <summary>
    ''' Working list: loaded by CarregaDados, sorted, cut to the start date and, when a NIF filter
    ''' was given, narrowed to it. Every selection handler gathers a client's documents from here by
    ''' NIF.
    ''' </summary>
    Dim _listaPendentes As List(Of DocumentosPendentes) = New List(Of DocumentosPendentes)
    ''' <summary>
    ''' The same documents before the NIF filter is applied, passed to the other-maps and export
    ''' dialogs as the full set.
    ''' </summary>
    Dim _listaPendentesAll As List(Of DocumentosPendentes) = New List(Of DocumentosPendentes)
    Private DadosAcesso As AcessoServico
    Private servicoPEndentes As WsFaturacaoClientes
    ''' <summary>
    ''' Error text collected by background work and shown by the completion callbacks, so each run
    ''' clears it before starting.
    ''' </summary>
    Private _erroBarraProgresso As String = ""
    Private ServMapas As MapasService = New MapasService

    ''' <summary>
    ''' Session e-mail settings, copied just before sending so the background task can pass them to
    ''' Utils.EnviaEmail.
    ''' </summary>
    Dim DadosEmail As DadosEmailAlunos
    ''' <summary>
    ''' Sender, subject and message from the send dialog, kept in fields because the background
    ''' sending task reads them from here.
    ''' </summary>
    Dim _EmailEscola, _Assunto, _mensagemEmail As String
    ''' <summary>
    ''' Documents of the checked clients chosen for e-mailing, without those marked Incobravel.
    ''' </summary>
    Dim _listaDocumentoPendentesSel As List(Of DocumentosPendentes) = New List(Of DocumentosPendentes)
    ''' <summary>
    ''' Optional NIF filter; when it has entries, only documents whose NIF is a key stay in
    ''' _listaPendentes.
    ''' </summary>
    Dim _dcNifClientesFiltrar As Dictionary(Of String, String)

    ''' <summary>
    ''' Pairs one document with one of its client's addresses, so a document with two addresses
    ''' yields two instances.
    ''' </summary>
    Public Class DocEmail
        Public Property IdDoc As String
        Public Property Email As String
        Public Property Documento As String

        Public Sub New(idDoc As String, email As String, documento As String)
            Me.IdDoc = idDoc
            Me.Email = email
            Me.Documento = documento
        End Sub
    End Class

    ''' <summary>
    ''' Per-NIF DocEmail lists built by GetListaEmailClientes. AddRow reads it for tooltips and the
    ''' e-mail task walks its keys, so it must be filled before either runs.
    ''' </summary>
    Private _hashEmails As Dictionary(Of String, List(Of DocEmail))
    ''' <summary>
    ''' Per-address failure messages gathered by the e-mail task and listed when it finishes.
    ''' </summary>
    Private _listaResultados As List(Of String) = New List(Of String)
    '<IdDoc, list<email>>
    Private _hashIdDocEmails As Dictionary(Of String, List(Of String)) = New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Progress form of the loading task; CarregaDados reports to it from inside the task.
    ''' </summary>
    Private _pBar As TaskBarEx.FrmProgressBar
    ''' <summary>
    ''' NIF to process-number map, fetched on the first load and reused by later loads of the same
    ''' form.
    ''' </summary>
    Private _dcEntNum As Dictionary(Of String, String) = Nothing

    ''' <summary>
    ''' Students given by the caller; used to prefill the search box and, in the Excel exports, to
    ''' find the last enrolment year per process number.
    ''' </summary>
    Private _dcIdAluno As Dictionary(Of Integer, DadosAluno) = New Dictionary(Of Integer, DadosAluno)
    ''' <summary>
    ''' NIFs the user unchecked. AddRow consults it, so those rows stay unchecked when the list is
    ''' rebuilt by a search or filter; a new load clears it.
    ''' </summary>
    Private _hNaoSelecionado As HashSet(Of String) = New HashSet(Of String)

    ''' <summary>
    ''' Documents grouped by NIF from the whole _listaPendentes. AddRow takes a client's documents
    ''' from here, so a row shows every loaded document of that NIF even when the search matched
    ''' only one of them.
    ''' </summary>
    Private HashPendentesPorCliente As ILookup(Of String, DocumentosPendentes)

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Needs at least one checked row; the dialog receives the selection, the unfiltered list and
    ''' the current date range.
    ''' </summary>
    Private Sub btOutrosMapas_Click(sender As Object, e As EventArgs) Handles btOutrosMapas.Click
        Dim listaselecionados = GetSelecionados()
        If listaselecionados.Count = 0 Then
            MyMsg.W("Selecione um ou mais registos para imprimir")
            Exit Sub
        End If

        Dim frm As New JOpcoesDocsPendentes
        frm.PopulateForm(DadosAcesso, listaselecionados, _listaPendentesAll, dpDataInicio.Value, dtpDataAte.Value)
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Must run before the form is used, because it sets the connection string, the service client
    ''' and the dates that loading depends on.
    ''' </summary>
    Public Overloads Sub PopulateForm(ByVal AnoLetivo As Integer,
                                      ByVal DcNifClientesFiltrar As Dictionary(Of String, String),
                                      ByVal dcIdAluno As Dictionary(Of Integer, DadosAluno))

        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        txtIgnorarValorMinimo.Validator = Utils.PositiveAndNegativeDecimal_V2()

        ' With exactly one student, that student's NIF goes into the search box, so the next load
        ' queries that client directly instead of the whole date range.
        If Not dcIdAluno Is Nothing AndAlso dcIdAluno.Count = 1 Then
            txtCliente.Text = dcIdAluno.First.Value.Nif
        End If

        ' A null dictionary becomes an empty one, so the Excel exports can query it without
        ' checks.
        _dcIdAluno = If(dcIdAluno, New Dictionary(Of Integer, DadosAluno))
        _dcNifClientesFiltrar = DcNifClientesFiltrar

        ' Access settings are read with key 1. When none exist, an empty AcessoServico is used, so
        ' its subject and message may be Nothing; btnEnviarPorEmail supplies defaults for that
        ' case.
        Dim axxx As New Faturacao.API.V1.AcessoAoServico(CnnIdent)
        DadosAcesso = axxx.Get(1)
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico
        servicoPEndentes = New WsFaturacaoClientes(DadosAcesso)

        Dim ErroDur As String = ""
        ' The default end date is today plus one calendar month.
        Dim dataat As Date = Now.Date.AddMonths(1)

        ' The start date is 1 January of AnoLetivo, or of the current year when AnoLetivo is 0.
        ' New DateTime throws for a year outside 1 to 9999, for example a negative value, and the
        ' catch then falls back to the current year.
        If AnoLetivo = 0 Then
            dpDataInicio.Value = New DateTime(DateTime.Now.Year, 1, 1)
        Else
            Try
                dpDataInicio.Value = New DateTime(AnoLetivo, 1, 1)
            Catch ex As Exception
                dpDataInicio.Value = New DateTime(DateTime.Now.Year, 1, 1)
            End Try
        End If

        dtpDataAte.Value = dataat
        BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimir.Text = ""

        AlteraNomesControlos()

        ' The export-for-import button is shown only to TipoUtilizadorInovar users.
        btExportaImportacao.Visible = SessionHelper.TipoUtilizadorInovar

        BtExcel.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        txtCliente.Focus()
        txtCliente.Select()
    End Sub

    ''' <summary>
    ''' Sets the NIF column header to the entity label used for the current school.
    ''' </summary>
    Private Sub AlteraNomesControlos()
        Dim TxtEntidade = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        cNif.Text = TxtEntidade
    End Sub

    ''' <summary>
    ''' Rebuilds both e-mail maps from the whole _listaPendentes, not only the checked rows. Each
    ''' document is wrapped as a DocumentoGeral, and the helper's result is read as per-NIF lists of
    ''' documents carrying their client's addresses. Empty addresses are skipped, so a NIF whose
    ''' addresses are all empty gets no key. As a side effect, _hashIdDocEmails is replaced with the
    ''' IdDoc-to-addresses view of the same data.
    ''' </summary>
    Private Function GetListaEmailClientes() As Dictionary(Of String, List(Of DocEmail))
        Dim ListaEmails As New Dictionary(Of String, List(Of DocEmail))

        Dim ListaDocsGeral As List(Of DocumentoGeral) = New List(Of DocumentoGeral)
        For Each Doc In _listaPendentes
            ListaDocsGeral.Add(New DocumentoGeral(Doc.IdDoc,
                                                   Doc.CodEntidade,
                                                   Doc.NomeCliente,
                                                   Doc.Nif,
                                                   Doc.TipoDoc,
                                                   Doc.TipoDoc,
                                                   Doc.Serie,
                                                   Doc.Numero,
                                                   False))
        Next

        Dim HashDocCliente = Utils.GetDadosEnvioEmailDocumentosV2(ListaDocsGeral, DadosAcesso)

        _hashIdDocEmails = New Dictionary(Of String, List(Of String))
        ' Tratar HashDocClientes
        For Each Nif In HashDocCliente.Keys
            Dim Lista = HashDocCliente(Nif)
            For Each Doc In Lista
                For Each email In Doc.Cliente.ListaEmails
                    If String.IsNullOrEmpty(email) Then
                        Continue For
                    End If

                    If Not ListaEmails.ContainsKey(Nif) Then ListaEmails.Add(Nif, New List(Of DocEmail))
                    ' For example, a NIF with documents D1 and D2 whose client has addresses a and
                    ' b yields four entries: D1-a, D1-b, D2-a and D2-b.
                    ListaEmails(Nif).Add(New DocEmail(Doc.IDdoc, email, Doc.DescricaoDoc))

                    If Not _hashIdDocEmails.ContainsKey(Doc.IDdoc) Then _hashIdDocEmails.Add(Doc.IDdoc, New List(Of String))
                    _hashIdDocEmails(Doc.IDdoc).Add(email)
                Next
            Next
        Next

        Return ListaEmails
    End Function

    ''' <summary>
    ''' Adds one row per distinct NIF in Lista, in Lista's order, with the first document seen for a
    ''' NIF standing for the row. AddRow returns zero totals for rows it hides, so the footer sums
    ''' only the rows shown. For example, three documents of NIF A and one of NIF B give two rows. A
    ''' null Lista clears the view and shows zero totals. HashPendentesPorCliente and _hashEmails
    ''' must already be built.
    ''' </summary>
    Public Sub PreencheLV(ByVal Lista As List(Of DocumentosPendentes))
        Dim dttoday As Date = dtpDataAte.Value

        If Lista Is Nothing Then Lista = New List(Of DocumentosPendentes)

        LVPendentes.Items.Clear()

        Dim dcEntidades As New Dictionary(Of String, String)
        Dim TotalValor As Double = 0
        Dim TotalPendente As Double = 0
        For Each Linha In Lista
            If dcEntidades.ContainsKey(Linha.Nif) Then Continue For
            dcEntidades.Add(Linha.Nif, Linha.Nif)

            Dim Resultado = AddRow(Linha)

            TotalValor += Resultado.Total
            TotalPendente += Resultado.Pendente
        Next

        txtValorTotal.Text = TotalValor.ToString("0.00")
        txtTotalPendentes.Text = TotalPendente.ToString("0.00")

    End Sub

    ''' <summary>
    ''' Loads the per-NIF addresses into _hashEmails, and as a side effect the per-document map.
    ''' </summary>
    Private Sub CarregaDicEmails()
        _hashEmails = GetListaEmailClientes()
    End Sub

    ''' <summary>
    ''' Must be rebuilt after each load, before PreencheLV reads it.
    ''' </summary>
    Private Sub AgrupaPendentesPorCliente()
        HashPendentesPorCliente = _listaPendentes.ToLookup(
            Function(x) x.Nif,
            Function(v) v)

    End Sub

    ''' <summary>
    ''' Builds one client's row and its hidden detail panel and returns only the client's totals.
    ''' Filters run in this order: the optional minimum on each document's pending value, then the
    ''' positives-only check on the summed pending value, then the minimum again on the rounded sum.
    ''' With minimum 10, pending values 12 and 5 keep only 12, so the row shows 12; values 8 and 9
    ''' drop both and zeros are returned. With minimum -5, values -3 and -4 both pass, but their sum
    ''' of -7 is below -5, so the row is hidden.
    ''' </summary>
    Private Function AddRow(ByVal Linha As DocumentosPendentes) As DocumentosPendentes
        Dim b As Color = Color.White
        Dim Items(-1) As String
        Dim lvItems As New ListViewItem(Items)

        Dim l2 As New GrupoLinhaPendentes
        l2.Visible = False

        Dim ValorMinimo As Double? = Nothing

        ' An ILookup gives an empty sequence for a NIF it doesn't hold, rather than failing.
        Dim listaFiltrada = HashPendentesPorCliente.Item(Linha.Nif)
        Dim listafil As List(Of DocumentosPendentes) = listaFiltrada.ToList()

        ' Text in the box that isn't numeric turns the minimum off, even when the checkbox is
        ' ticked.
        If chkIgnorarValorMinimo.Checked AndAlso Faturacao.Helpers.Utils.IsNumeric(txtIgnorarValorMinimo.Text) Then
            ValorMinimo = CDbl(txtIgnorarValorMinimo.Text)
            listafil = listafil.FindAll(Function(x) x.Pendente >= ValorMinimo.Value)

            If listafil.Count = 0 Then
                Return New DocumentosPendentes With {.Total = 0, .Pendente = 0}
            End If
        End If


        Dim VTotal = listafil.Sum(Function(x) x.Total)
        Dim Pend = listafil.Sum(Function(x) x.Pendente)

        If chkPendentesPositivos.Checked AndAlso Pend <= 0 Then
            Return New DocumentosPendentes With {.Total = 0, .Pendente = 0}
        End If

        If ValorMinimo.HasValue Then
            If Utils.Arredonda(Pend, 2) < Utils.Arredonda(ValorMinimo.Value, 2) Then
                Return New DocumentosPendentes With {.Total = 0, .Pendente = 0}
            End If
        End If

        l2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top

        Dim TxtEmail As String = ""

        ' The tooltip lists each address once, although _hashEmails holds one entry per document
        ' and address.
        If _hashEmails.ContainsKey(Linha.Nif) Then
            Dim ListaVerificacao = _hashEmails(Linha.Nif)
            Dim EmailsSemDuplicados = ListaVerificacao.Select(Function(x) x.Email).Distinct().ToList()

            TxtEmail = String.Join(", ", EmailsSemDuplicados)
        End If

        ' The panel gets the documents that passed the filters and the per-document addresses. It
        ' starts hidden, and LVPendentes_Click toggles it.
        l2.PopulateForm(listafil, _hashIdDocEmails)
        ' The first column holds the process number and the sub-items follow it, which is the
        ' column order ListViewColumnSorter indexes into.
        lvItems = LVPendentes.Items.Add(l2, Linha.NumProcesso)

        lvItems.SubItems.AddRange(New String() {Linha.Nif, Linha.NomeCliente, VTotal.ToString("0.00"), Pend.ToString("0.00")})

        lvItems.BackColor = b
        lvItems.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Regular)
        ' Rows start checked unless the user unchecked that NIF earlier in this load.
        lvItems.Checked = True

        If _hNaoSelecionado.Contains(Linha.Nif) Then lvItems.Checked = False

        lvItems.Update()
        ' Handlers read only the Nif of this document and gather all of the client's documents
        ' again from _listaPendentes.
        lvItems.Tag = Linha

        lvItems.ToolTipText = "Nome: " & Linha.NomeCliente & vbNewLine &
                                    "E-mail(s): " & TxtEmail

        Return New DocumentosPendentes With {.Total = VTotal, .Pendente = Pend}
    End Function

    ''' <summary>
    ''' Sends every loaded document of each checked NIF, not only those that passed the
    ''' minimum-value filter shown in the panel.
    ''' </summary>
    Private Sub BtImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtImprimir.Click
        If LVPendentes.Items.Count = 0 Then
            MyMsg.W("Não há registos a imprimir.")
            Exit Sub
        End If

        Dim listaSelecionados As List(Of DocumentosPendentes) = New List(Of DocumentosPendentes)

        For Each Item As ListViewItem In LVPendentes.Items
            If Not Item.Checked Then Continue For

            Dim Doc = TryCast(Item.Tag, DocumentosPendentes)
            If Doc Is Nothing Then Continue For

            Dim Nif = Doc.Nif
            listaSelecionados.AddRange(_listaPendentes.FindAll(Function(x) x.Nif = Nif))
        Next

        If listaSelecionados.Count = 0 Then
            MyMsg.W("Selecione um ou mais registos para continuar.")
            Exit Sub
        End If

        RaiseEvent Imprimir(listaSelecionados, RdAgrupado.Checked, dtpDataAte.Value.Date)
    End Sub

    ''' <summary>
    ''' Uppercases the search text and matches it as a substring of the NIF or of the uppercased
    ''' name, or matches any space-separated word exactly against the process number. For example,
    ''' "1234 5678" matches process number 1234 or 5678, but matches a NIF only if the NIF contains
    ''' the whole text. Empty text is contained in every string, so all documents match.
    ''' </summary>
    Private Function Filtra() As List(Of DocumentosPendentes)
        Dim txt As String = txtCliente.Text.ToUpper()
        Dim arrtxt As String() = txt.Split(" "c)
        Dim hashSearch As HashSet(Of String) = New HashSet(Of String)(arrtxt)

        Dim Lista = _listaPendentes.FindAll(Function(x) x.Nif.Contains(txt) OrElse
                                             x.NomeCliente.ToUpper.Contains(txt) OrElse
                                             arrtxt.Contains(x.NumProcesso))


        Return Lista
    End Function

    ''' <summary>
    ''' Re-renders from the documents already loaded, without calling the service.
    ''' </summary>
    Private Sub txtCliente_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtCliente.EnterKeyDown
        Dim Lista = Filtra()

        PreencheLV(Lista)

    End Sub

    ''' <summary>
    ''' Returns Nothing when the item isn't a panel item, or when its panel isn't of type T.
    ''' </summary>
    Public Function TryCastObjectPanelTo(Of T As {Class, Gizmox.WebGUI.Forms.Control})(ByVal item As ListViewItem) As T
        Dim PanelItem As ListViewPanelItem = TryCast(item, ListViewPanelItem)
        If PanelItem Is Nothing Then
            Return Nothing
        End If

        Dim Painel As T = TryCast(PanelItem.Panel, T)
        Return Painel
    End Function

    ''' <summary>
    ''' Clicking a row shows or hides its detail panel; rows without a GrupoLinhaPendentes panel are
    ''' ignored.
    ''' </summary>
    Private Sub LVPendentes_Click(sender As Object, e As EventArgs) Handles LVPendentes.Click
        Dim Item As ListViewItem = LVPendentes.SelectedItem

        Dim l As GrupoLinhaPendentes = Me.TryCastObjectPanelTo(Of GrupoLinhaPendentes)(Item)
        If l Is Nothing Then Exit Sub
        l.Visible = Not l.Visible
    End Sub

    ''' <summary>
    ''' Handler of the send dialog's EscolheuOpcoes. Stores the sender, subject and message for the
    ''' background task and rebuilds the e-mail maps so they match the current list.
    ''' FrmProgressBar.Run takes the work first and the completion callback second.
    ''' </summary>
    Private Sub ConfirmouEnvioEmails(ByVal FormatoA5 As Boolean, ByVal ComLogotipo As Boolean, ByVal IdViaSel As Integer,
                                     ByVal EmailDe As String, ByVal AssuntoEnvio As String, ByVal MensagemEnvio As String)
        If _listaDocumentoPendentesSel.Count = 0 Then
            MyMsg.W("Selecione um ou mais registos para continuar.")
            Exit Sub
        End If

        DadosEmail = SessionHelper.DadosEmailAlunos
        _EmailEscola = EmailDe
        _Assunto = AssuntoEnvio
        _mensagemEmail = MensagemEnvio

        _hashEmails = GetListaEmailClientes()

        Dim datafim = dtpDataAte.Value.Date
        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        pbar.Run(Sub()
                     ImprimirMapaPendentesClienteEnviaPorEmail(datafim, pbar)
                 End Sub, Sub()
                              ConcluiMapaPendentesEnvioEmail()
                          End Sub)

        pbar.ShowDialog()

    End Sub

    ''' <summary>
    ''' Collects the checked clients' documents except those marked Incobravel. The subject and
    ''' message come from the access settings when these have them, otherwise from fixed defaults.
    ''' </summary>
    Private Sub btnEnviarPorEmail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnviarPorEmail.Click

        _listaDocumentoPendentesSel = New List(Of DocumentosPendentes)
        Dim ListaTmp = _listaPendentes.FindAll(Function(x) x.Incobravel = False)

        For Each Item As ListViewItem In LVPendentes.Items
            If Not Item.Checked Then Continue For

            Dim Doc = TryCast(Item.Tag, DocumentosPendentes)
            If Doc Is Nothing Then Continue For

            Dim Nif = Doc.Nif
            _listaDocumentoPendentesSel.AddRange(ListaTmp.FindAll(Function(x) x.Nif = Nif))
        Next

        If _listaDocumentoPendentesSel.Count = 0 Then
            MyMsg.W("Selecione um ou mais registos para continuar.")
            Exit Sub
        End If

        Dim Assunto As String = ""

        If Not DadosAcesso.AssuntoDocsPend Is Nothing Then
            Assunto = DadosAcesso.AssuntoDocsPend
        Else
            Assunto = "Envio de pendentes"
        End If

        Dim Msg As String = ""

        If Not DadosAcesso.MsgEmaiDocsPend Is Nothing Then
            Msg = DadosAcesso.MsgEmaiDocsPend
        Else
            Msg = ServMapas.GetDefaultMessagePendentes()
        End If

        Dim frm As New JOpcoesEnvioEmail
        AddHandler frm.EscolheuOpcoes, AddressOf ConfirmouEnvioEmails
        frm.PopulateForm(DadosAcesso, Assunto, Msg)
        ' Hides the copies choice, so the dialog offers only the sender, subject and message
        ' options.
        frm.gboxVias.Visible = False
        frm.ShowDialog()
    End Sub

    Private Sub btFiltrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btFiltrar.Click
        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' Reads both dates before the task starts, clears earlier errors and unchecked NIFs, and
    ''' registers ConcluiuCarregarDados as the completion callback. verFamilia is true only for the
    ''' school matched by IsNIFRalvoVan; a numeric search then also includes the NIFs of related
    ''' siblings. The catch stores the error text for ConcluiuCarregarDados to display.
    ''' </summary>
    Private Sub CallProgressBarCarregarDados()
        Dim DataInicio As Date = dpDataInicio.Value
        Dim DataFim As Date = dtpDataAte.Value

        _erroBarraProgresso = ""
        _pBar = New TaskBarEx.FrmProgressBar("JMapaPendentes" & Guid.NewGuid.ToString, True)
        _pBar.SetTitle("Carregar dados")
        _pBar.Terminou(AddressOf ConcluiuCarregarDados)

        Dim nifEscola As String = SessionHelper.NIFEscola

        _hNaoSelecionado = New HashSet(Of String)

        Dim verFamilia As Boolean = False
        If ApplicationHelper.IsNIFRalvoVan(nifEscola) Then verFamilia = True

        Try
            _pBar.RunTask(Sub()
                              Me.CarregaDados(DataInicio, DataFim, nifEscola, verFamilia)
                          End Sub)
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString()
        End Try
    End Sub

    ''' <summary>
    ''' Runs inside the progress task. A numeric search box triggers a per-client query, or one
    ''' query per sibling NIF; otherwise the date range is split into periods that are queried one
    ''' by one. The result is sorted by name, NIF and number, documents dated before dataInicio are
    ''' dropped, the unfiltered copy is kept, the NIF filter is applied, and the e-mail maps are
    ''' loaded.
    ''' </summary>
    Private Sub CarregaDados(ByVal dataInicio As DateTime, ByVal dataFim As DateTime, ByVal nifEscola As String, ByVal verFamilia As Boolean)
        Dim AlunoService = New AlunosService
        If _dcEntNum Is Nothing Then
            _dcEntNum = AlunoService.GetDcNifsAlunos(nifEscola)
        End If

        Dim ErroDur As String = ""
        _listaPendentes = New List(Of DocumentosPendentes)

        ' Three steps when a single client is queried: start, "A finalizar" at 2, and "Concluido"
        ' at 3.
        Dim Total As Integer = 3

        _pBar.SetMinMaxProgressBar(1, Total)
        _pBar.ReportProgress(1, , "Carregar dados...")

        If txtCliente.Text <> "" AndAlso Faturacao.Helpers.Utils.IsNumeric(txtCliente.Text) Then
            If verFamilia Then
                Dim aaService As New AlunosService
                Dim hRelacao As HashSet(Of String) = aaService.GetNIFsAlunosRelacaoIrmaos(txtCliente.Text)

                If hRelacao.Count > 0 Then
                    For Each NifAluno In hRelacao
                        _listaPendentes.AddRange(servicoPEndentes.GetPendentesCliente(NifAluno, "", ErroDur))
                    Next
                Else
                    ' When no sibling relation is found, only the searched NIF is queried.
                    _listaPendentes = servicoPEndentes.GetPendentesCliente(txtCliente.Text.Trim(), "", ErroDur)
                End If
            Else
                _listaPendentes = servicoPEndentes.GetPendentesCliente(txtCliente.Text.Trim(), "", ErroDur)
            End If

            If ErroDur <> "" Then _erroBarraProgresso &= ErroDur & vbNewLine
            _pBar.ReportProgress(Total - 1, , "A finalizar carregamento")
        Else
            Dim ListaPeriodos = Faturacao.Helpers.Utils.GetSplittedListDatasPorMes(dataInicio, dataFim)

            ' For example, four periods give a Total of 5: the bar advances from 1 to 4, shows "A
            ' finalizar" at 4, and shows "Concluido" at 5.
            Total = ListaPeriodos.Count + 1
            _pBar.SetMinMaxProgressBar(1, Total)

            Dim hSaveIdDoc As New HashSet(Of String)
            Dim vi As Integer = 0

            For Each periodo In ListaPeriodos
                Dim listaDocs = servicoPEndentes.GetPendentes(ErroDur, periodo.DataInicio, periodo.DataFim)
                ' ErroDur is passed by reference to every call and cleared after each append, so
                ' one period's error is not repeated for later periods.
                If ErroDur <> "" Then
                    _erroBarraProgresso &= ErroDur & vbNewLine
                    ErroDur = ""
                End If
                If listaDocs Is Nothing Then listaDocs = New List(Of DocumentosPendentes)
                For Each DocPen In listaDocs
                    Dim numProc As String = ""
                    ' The process number comes from the cached map and stays empty when the NIF
                    ' isn't in it.
                    If _dcEntNum.ContainsKey(DocPen.Nif) Then numProc = _dcEntNum(DocPen.Nif)
                    DocPen.NumProcesso = numProc
                    ' A document returned by more than one period is kept once, keyed by IdDoc.
                    If Not hSaveIdDoc.Contains(DocPen.IdDoc) Then

                        _listaPendentes.Add(DocPen)
                        hSaveIdDoc.Add(DocPen.IdDoc)
                    End If
                Next

                vi += 1
                _pBar.ReportProgress(vi, , String.Format("Processados {0} de {1}", vi, ListaPeriodos.Count))
            Next

            _pBar.ReportProgress(Total - 1, , "A finalizar carregamento")
        End If

        _listaPendentes = _listaPendentes.OrderBy(Function(x) x.NomeCliente).ThenBy(Function(x) x.Nif).ThenBy(Function(x) x.Numero).ToList()

        ' Only the start date is applied here; the client query receives no dates, so this is its
        ' only date cut.
        _listaPendentes = _listaPendentes.FindAll(Function(x) x.DataDoc >= dataInicio)

        ' Set before the NIF filter. FindAll returns a new list, so the filter below leaves this
        ' copy intact.
        _listaPendentesAll = _listaPendentes

        If Not _dcNifClientesFiltrar Is Nothing AndAlso _dcNifClientesFiltrar.Count > 0 Then
            _listaPendentes = _listaPendentes.FindAll(Function(x) _dcNifClientesFiltrar.ContainsKey(x.Nif))
        End If

        ' Built here so the rows created after the load have addresses for their tooltips.
        CarregaDicEmails()

        _pBar.ReportProgress(Total, , "Concluido")

    End Sub

    ''' <summary>
    ''' Runs when the load task ends. It shows any collected errors, then builds the lookup before
    ''' PreencheLV, because AddRow reads that lookup.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()
        If _erroBarraProgresso <> "" Then
            Dim frmAviso As New JAvisos
            frmAviso.PopulateForm(New List(Of String)({_erroBarraProgresso}))
            frmAviso.ShowDialog()
        End If

        AgrupaPendentesPorCliente()
        PreencheLV(_listaPendentes)
    End Sub

    ''' <summary>
    ''' The Focused check ignores changes made from code. Checking clears the unchecked set;
    ''' unchecking records every row's NIF, so rebuilt rows stay unchecked.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbAll.CheckedChanged
        If Not cbAll.Focused Then Exit Sub

        Dim markall As Boolean = cbAll.Checked

        If markall Then _hNaoSelecionado.Clear()

        For Each it As Gizmox.WebGUI.Forms.ListViewItem In LVPendentes.Items
            it.Checked = markall
            If Not markall Then
                Dim l As GrupoLinhaPendentes = Me.TryCastObjectPanelTo(Of GrupoLinhaPendentes)(it)
                If l Is Nothing Then Continue For
                Dim nif As String = l.GetNifEntidade()
                _hNaoSelecionado.Add(nif)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The grouped option gives one row per checked client; otherwise there is one row per document
    ''' of each checked client.
    ''' </summary>
    Private Sub BtExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtExcel.Click
        If LVPendentes.Items.Count = 0 Then
            MyMsg.W("Não há registos selecionados para gravar em excel")
            Exit Sub
        End If

        If RdAgrupado.Checked Then
            ExcelAgrupado()
        Else
            Dim listaSelecionados As List(Of DocumentosPendentes) = New List(Of DocumentosPendentes)

            For Each Item As ListViewItem In LVPendentes.Items
                If Not Item.Checked Then Continue For

                Dim Doc = TryCast(Item.Tag, DocumentosPendentes)
                If Doc Is Nothing Then Continue For

                Dim Nif = Doc.Nif
                listaSelecionados.AddRange(_listaPendentes.FindAll(Function(x) x.Nif = Nif))
            Next

            If listaSelecionados.Count = 0 Then
                MyMsg.W("Selecione um ou mais registos para continuar.")
                Exit Sub
            End If
            'EXCEL NAO AGRUPADO
            Dim listaDocFiltrado As List(Of String) = listaSelecionados.Select(Function(x) x.IdDoc).Distinct().ToList()

            ' Maps IdDoc to an active-mandate flag; "Sim" is written only when the key exists and
            ' its flag is true.
            Dim mandatosAtivos = New Faturacao.API.V2.RemessasBanco(CnnIdent).GetMandadosAtivosDosDocumentos(listaDocFiltrado)
            Dim DT As New DataTable()
            DT.Columns.Add("NIF/Entidade", GetType(String))
            DT.Columns.Add("Nome", GetType(String))
            DT.Columns.Add("Documento", GetType(String))
            DT.Columns.Add("Série", GetType(String))
            DT.Columns.Add("Data Doc.", GetType(String))
            DT.Columns.Add("Data Venc.", GetType(String))
            DT.Columns.Add("Valor Total", GetType(String))
            DT.Columns.Add("Valor Pendente", GetType(String))
            DT.Columns.Add("E-Mail", GetType(String))
            DT.Columns.Add("Nº Processo", GetType(String))
            DT.Columns.Add(" ", GetType(String))
            DT.Columns.Add("Débito direto", GetType(String))
            DT.Columns.Add("Último ano letivo de matrícula", GetType(String))
            DT.AcceptChanges()

            ' Last enrolment year keyed by process-number text; students without a process number
            ' or a year are left out.
            Dim HashGivenNameToIdAluno = _dcIdAluno.Where(Function(x) x.Value.NumProcesso <> Nothing AndAlso Not x.Value.UltimoAnoLetivoMatricula Is Nothing).ToDictionaryKeepLast(Function(x) CStr(x.Value.NumProcesso), Function(y) y.Value.UltimoAnoLetivoMatricula.Value)
            Dim VTotal = listaSelecionados.Sum(Function(x) x.Total)
            Dim Pend = listaSelecionados.Sum(Function(x) x.Pendente)

            For Each Doc In listaSelecionados
                Dim TxtEmail As String = ""

                If _hashIdDocEmails.ContainsKey(Doc.IdDoc) Then
                    Dim ListaEmailsSet = _hashIdDocEmails(Doc.IdDoc)
                    TxtEmail = String.Join(", ", ListaEmailsSet)
                End If

                Dim AnoLetivoMatricula As String = ""
                Dim NumProcesso = Doc.NumProcesso
                Dim LetraInc = If(Doc.Incobravel, "Incobrável", "")
                Dim DebitoDireto = ""

                If mandatosAtivos.ContainsKey(Doc.IdDoc) AndAlso mandatosAtivos(Doc.IdDoc) Then DebitoDireto = "Sim"

                If HashGivenNameToIdAluno.ContainsKey(NumProcesso) Then
                    Dim AnoLetivo = HashGivenNameToIdAluno(NumProcesso)
                    AnoLetivoMatricula = Utils.GetAnoLetivoTexto(AnoLetivo)
                End If

                ' The thirteen values follow the column order above, and "n" formats the amounts
                ' with the current culture's separators and two decimals.
                DT.Rows.Add(Doc.Nif, Doc.NomeCliente, Doc.Documento, Doc.Serie, Doc.DataDocStr, Doc.DataVencStr, Doc.Total.ToString("n"), Doc.Pendente.ToString("n"), TxtEmail, NumProcesso, LetraInc, DebitoDireto, AnoLetivoMatricula)
            Next
            ' A blank separator row, then a totals row over all exported documents.
            DT.Rows.Add("", "", "", "", "", "", "", "", "", "", "", "", "")
            DT.Rows.Add("TOTAL", "", "", "", "", "", VTotal.ToString("n"), Pend.ToString("n"), "", "", "", "", "")

            DT.AcceptChanges()
            Dim ms As New System.IO.MemoryStream()
            DT.ToExcelStream(ms)

            ' The workbook is built in memory and sent to the browser as Pendentes.xls.
            SendFile(ms.ToArray(), "Pendentes.xls", DownloadContentType.Default)

        End If

        Return
    End Sub

    ''' <summary>
    ''' Builds a row for each checked client while collecting its documents; the empty-selection
    ''' check comes after the loop, so nothing is sent when no row is checked.
    ''' </summary>
    Private Sub ExcelAgrupado()
        Dim listaSelecionados As List(Of DocumentosPendentes) = New List(Of DocumentosPendentes)

        Dim DT As New DataTable()
        DT.Columns.Add("NIF/Entidade", GetType(String))
        DT.Columns.Add("Nome", GetType(String))
        DT.Columns.Add("Valor Total", GetType(String))
        DT.Columns.Add("Valor Pendente", GetType(String))
        DT.Columns.Add("Nº Processo", GetType(String))
        DT.Columns.Add("Débito direto", GetType(String))
        DT.Columns.Add("Último ano letivo de matrícula", GetType(String))
        DT.AcceptChanges()

        ' Mandates are looked up for every loaded document, not only for the checked ones.
        Dim listaDocFiltrado As List(Of String) = _listaPendentes.Select(Function(x) x.IdDoc).Distinct().ToList()

        Dim mandatosAtivos = New Faturacao.API.V2.RemessasBanco(CnnIdent).GetMandadosAtivosDosDocumentos(listaDocFiltrado)

        'hashGivenNumProcToIdAluno Para colocar a ultimo ano letivo de matricula (escola) para cada entidade
        Dim HashGivenNameToIdAluno = _dcIdAluno.Where(Function(x) x.Value.NumProcesso <> Nothing AndAlso Not x.Value.UltimoAnoLetivoMatricula Is Nothing).ToDictionaryKeepLast(Function(x) CStr(x.Value.NumProcesso), Function(y) y.Value.UltimoAnoLetivoMatricula.Value)

        For Each Item As ListViewItem In LVPendentes.Items
            If Not Item.Checked Then Continue For

            Dim Doc = TryCast(Item.Tag, DocumentosPendentes)
            If Doc Is Nothing Then Continue For

            Dim Nif = Doc.Nif
            Dim Lista = _listaPendentes.FindAll(Function(x) x.Nif = Nif)
            Dim NumeroProcesso As String = Doc.NumProcesso


            'verificar debito direto
            Dim DebitoDireto = ""



            ' A client is marked for direct debit as soon as any of its documents has an active
            ' mandate.
            For Each DocPen In Lista
                If mandatosAtivos.ContainsKey(DocPen.IdDoc) AndAlso mandatosAtivos(DocPen.IdDoc) Then
                    DebitoDireto = "Sim"
                    Exit For
                End If
            Next

            Dim VTotal = Lista.Sum(Function(x) x.Total)
            Dim Pend = Lista.Sum(Function(x) x.Pendente)

            Dim AnoLetivoMatricula As String = ""


            If HashGivenNameToIdAluno.ContainsKey(NumeroProcesso) Then
                Dim AnoLetivoEscola = HashGivenNameToIdAluno(NumeroProcesso)
                AnoLetivoMatricula = Utils.GetAnoLetivoTexto(AnoLetivoEscola)
            End If


            ' The seven values follow the column order above.
            DT.Rows.Add(Doc.Nif, Doc.NomeCliente, VTotal.ToString("n"), Pend.ToString("n"), NumeroProcesso, DebitoDireto, AnoLetivoMatricula)
            listaSelecionados.AddRange(Lista)
        Next

        If listaSelecionados.Count = 0 Then
            MyMsg.W("Selecione um ou mais registos para continuar.")
            Exit Sub
        End If

        Dim VTotal1 = listaSelecionados.Sum(Function(x) x.Total)
        Dim Pend1 = listaSelecionados.Sum(Function(x) x.Pendente)

        DT.Rows.Add("", "", "", "", "", "", "")
        DT.Rows.Add("TOTAL", "", VTotal1.ToString("n"), Pend1.ToString("n"), "", "", "")

        DT.AcceptChanges()
        Dim ms As New System.IO.MemoryStream()
        DT.ToExcelStream(ms)

        SendFile(ms.ToArray(), "Pendentes.xls", DownloadContentType.Default)

        Return
    End Sub

    ''' <summary>
    ''' Background sending task; the bar's maximum is the number of NIFs with addresses plus one. It
    ''' first records each selected NIF that has no address. Then, for each NIF and each distinct
    ''' address, it sends one PDF with the selected documents linked to that address, and NIFs with
    ''' no selected document send nothing. For example, with D1 linked to a and b and D2 linked to
    ''' a, both selected, address a receives D1 and D2, and address b receives D1 only.
    ''' </summary>
    Private Sub ImprimirMapaPendentesClienteEnviaPorEmail(ByVal datafim As DateTime, ByVal pbar As TaskBarEx.FrmProgressBar)
        _erroBarraProgresso = ""
        Dim totdocs = _hashEmails.Count + 1

        pbar.SetMinMaxProgressBar(0, totdocs)
        pbar.ReportProgress(0)
        _listaResultados = New List(Of String)

        Try
            Dim EmailDe As String = _EmailEscola
            Dim contador As Integer = 0
            For Each NifSel In _listaDocumentoPendentesSel.Select(Function(x) x.Nif).Distinct()
                If Not _hashEmails.ContainsKey(NifSel) Then
                    _listaResultados.Add("Entidade: " & NifSel & " - Não foi possivel determinar o e-mail de envio")
                End If
            Next
            For Each Nif In _hashEmails.Keys
                Dim listaDocEmail = _hashEmails(Nif)

                Dim listaEmail = listaDocEmail.FindAll(Function(x) Not String.IsNullOrEmpty(x.Email)).Select(Function(x) x.Email).Distinct().ToList()
                If listaEmail.Count = 0 Then
                    _listaResultados.Add("Entidade: " & Nif & " - Não foi possivel determinar o e-mail de envio")
                    Continue For
                End If

                For Each Email In listaEmail

                    Dim hIdDocVsEmail As HashSet(Of String) = New HashSet(Of String)(listaDocEmail.FindAll(Function(x) x.Email = Email).Select(Function(x) x.IdDoc))

                    Dim DocumentosEnvio = _listaDocumentoPendentesSel.FindAll(Function(x) hIdDocVsEmail.Contains(x.IdDoc))
                    If DocumentosEnvio.Count = 0 Then
                        Continue For
                    End If

                    ' The generated files are keyed by NIF; a missing key or a Nothing file is
                    ' recorded as a failure for that address.
                    Dim HashArquivosEnviar = ServMapas.ImprimePendentesClienteAgrupado(DadosAcesso, DocumentosEnvio, _mensagemEmail, datafim)
                    If Not HashArquivosEnviar.ContainsKey(Nif) Then
                        _listaResultados.Add("Entidade: " & Nif & ", falhou envio para este e-mail: " & Email & " - Erro: documento não foi gerado para envio devido a um erro")
                        Continue For
                    End If

                    Dim PdfDocumento = HashArquivosEnviar(Nif)
                    If PdfDocumento Is Nothing Then
                        _listaResultados.Add("Entidade: " & Nif & ", falhou envio para este e-mail: " & Email & " - Erro: documento não foi gerado para envio devido a um erro")
                        Continue For
                    End If

                    ' An empty string means the message was sent.
                    Dim Erro = Utils.EnviaEmail(PdfDocumento, EmailDe, Email, _Assunto, _mensagemEmail, "Pendentes.pdf", DadosAcesso, DadosEmail)

                    If Erro <> "" Then
                        _listaResultados.Add("Entidade: " & Nif & ", falhou envio para este e-mail: " & Email & " - Erro: " & Erro)
                    End If
                Next

                ' Progress advances once per NIF, after all its addresses.
                contador += 1
                pbar.ReportProgress(contador)
            Next
        Catch ex As Exception
            ' An exception stops all remaining sends; its text is shown by the completion
            ' callback.
            _erroBarraProgresso = ex.ToString()
        Finally
            ' Moves the bar to its maximum, even after an exception.
            pbar.ReportProgress(totdocs)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the per-address failures first, then shows either the exception or "Concluido".
    ''' "Concluido" appears even when individual addresses failed, as long as no exception occurred.
    ''' </summary>
    Private Sub ConcluiMapaPendentesEnvioEmail()
        If _listaResultados.Count > 0 Then
            Dim frm As New JListarMensagensTexto
            frm.PopulateForm(_listaResultados, "Erros no envio de e-mail")
            frm.ShowDialog()
        End If

        If _erroBarraProgresso <> "" Then
            Dim frmAviso As New JAvisos
            frmAviso.PopulateForm(New List(Of String)({_erroBarraProgresso}))
            frmAviso.ShowDialog()
        Else
            MyMsg.W("Concluido")
        End If
    End Sub

    ''' <summary>
    ''' The Focused check reacts only to user clicks and re-renders from the loaded documents.
    ''' </summary>
    Private Sub chkPendentesPositivos_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPendentesPositivos.CheckedChanged
        If Not chkPendentesPositivos.Focused Then Exit Sub

        Dim Lista = Filtra()

        PreencheLV(Lista)

    End Sub

    ''' <summary>
    ''' Gathers every loaded document of each checked NIF, the same way the print and Excel handlers
    ''' do.
    ''' </summary>
    Private Function GetSelecionados() As List(Of DocumentosPendentes)
        Dim listaselecionados As List(Of DocumentosPendentes) = New List(Of DocumentosPendentes)

        For Each Item As ListViewItem In LVPendentes.Items
            If Not Item.Checked Then Continue For

            Dim Doc = TryCast(Item.Tag, DocumentosPendentes)
            If Doc Is Nothing Then Continue For

            Dim Nif = Doc.Nif
            listaselecionados.AddRange(_listaPendentes.FindAll(Function(x) x.Nif = Nif))
        Next

        Return listaselecionados
    End Function

    Private Sub JMapaPendentes_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Shown only for the school matched by IsNIFRalvoVan or for internal users.
        btOutrosMapas.Visible = False
        If ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) OrElse SessionHelper.TipoUtilizadorInovar Then btOutrosMapas.Visible = True

        ' Create an instance of a ListView column sorter and assign it 
        ' to the ListView control.
        Me.lvwColumnSorter = New ListViewColumnSorter()
        Me.LVPendentes.ListViewItemSorter = Me.lvwColumnSorter

    End Sub

    Private Sub btExportaImportacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btExportaImportacao.Click
        Dim listaselecionados = GetSelecionados()

        If listaselecionados.Count = 0 Then
            MyMsg.W("Selecione um ou mais registos para imprimir")
            Exit Sub
        End If

        Dim frm As New JOpcoesExportacaoPendentes
        frm.PopulateForm(DadosAcesso, listaselecionados, _listaPendentesAll)
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Records the user's check changes by the NIF of the row's panel. Changes made while the list
    ''' does not have focus are not recorded.
    ''' </summary>
    Private Shadows Sub LVPendentes_ItemCheck(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.ItemCheckEventArgs) Handles LVPendentes.ItemCheck
        If Not LVPendentes.Focused Then Exit Sub

        Dim it = LVPendentes.Items.Item(objArgs.Index)
        If it Is Nothing Then Exit Sub

        Dim l As GrupoLinhaPendentes = Me.TryCastObjectPanelTo(Of GrupoLinhaPendentes)(it)
        If l Is Nothing Then Exit Sub
        Dim nif As String = l.GetNifEntidade()

        If objArgs.NewValue = CheckState.Unchecked Then
            _hNaoSelecionado.Add(nif)
        Else
            _hNaoSelecionado.Remove(nif)
        End If

    End Sub

    ''' <summary>
    ''' The Focused check reacts only to user clicks; turning the minimum on or off re-renders from
    ''' the loaded documents.
    ''' </summary>
    Private Sub chkIgnorarValorMinimo_CheckedChanged(sender As Object, e As EventArgs) Handles chkIgnorarValorMinimo.CheckedChanged
        If Not chkIgnorarValorMinimo.Focused Then Exit Sub

        Dim Lista = Filtra()

        PreencheLV(Lista)
    End Sub

    ''' <summary>
    ''' Applies a newly typed minimum by re-rendering the list.
    ''' </summary>
    Private Sub txtIgnorarValorMinimo_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtIgnorarValorMinimo.EnterKeyDown
        Dim Lista = Filtra()
        PreencheLV(Lista)
    End Sub

    ''' <summary>
    ''' Created and attached to the list in the Load handler.
    ''' </summary>
    Private lvwColumnSorter As ListViewColumnSorter
    Private Sub LVPendentes_ColumnClick(sender As Object, e As Gizmox.WebGUI.Forms.ColumnClickEventArgs) Handles LVPendentes.ColumnClick
        ' Determine if clicked column is already the column that is being sorted.
        If (e.Column = Me.lvwColumnSorter.SortColumn) Then
            ' Reverse the current sort direction for this column.
            If (Me.lvwColumnSorter.Order = SortOrder.Ascending) Then
                Me.lvwColumnSorter.Order = SortOrder.Descending
            Else
                Me.lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending. 
            Me.lvwColumnSorter.SortColumn = e.Column
            Me.lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        Me.LVPendentes.Sort()
    End Sub

    ' Implements the manual sorting of items by columns.
    Public Class ListViewColumnSorter
        Implements IComparer

        ''' <summary>
        ''' Index into SubItems; 0 is the row's own text, the process number.
        ''' </summary>
        Private ColumnToSort As Integer
        Private OrderOfSort As SortOrder
        Private ObjectCompare As CaseInsensitiveComparer
        Public Sub New()
            ' Initialize the column to '0'.
            ColumnToSort = 0

            ' Initialize the sort order to 'none'.
            OrderOfSort = SortOrder.Unspecified

            ' Initialize the CaseInsensitiveComparer object.
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub

        ''' <summary>
        ''' Compares the chosen column's text case-insensitively, so amounts sort as text: ascending
        ''' puts "100.00" before "20.00". Until the first column click the order is Unspecified, and
        ''' every pair counts as equal.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim compareResult As Integer

            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem

            ' Cast the objects to be compared to ListViewItem objects.
            listviewX = CType(x, ListViewItem)
            ' CType throws if the list holds anything other than a ListViewItem.
            listviewY = CType(y, ListViewItem)

            ' Compare the two items.
            compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)

            ' Calculate the correct return value based on the object comparison.
            If (OrderOfSort = SortOrder.Ascending) Then
                ' Ascending sort is selected, return typical result of compare operation.
                Return compareResult
            ElseIf (OrderOfSort = SortOrder.Descending) Then
                ' Descending sort is selected, return negative result of compare operation.
                Return (-compareResult)
            Else
                ' Return '0' to indicate they are equal.
                Return 0
            End If
        End Function

        ' Gets or sets the number of the column to which to apply the sorting 
        ' operation (Defaults to '0').
        Public Property SortColumn() As Integer
            Get
                Return ColumnToSort
            End Get
            Set(ByVal value As Integer)
                ColumnToSort = value
            End Set
        End Property

        ' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
        Public Property Order() As SortOrder
            Get
                Return OrderOfSort
            End Get
            Set(ByVal value As SortOrder)
                OrderOfSort = value
            End Set
        End Property
    End Class


End Class
