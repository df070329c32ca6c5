' Builds a student's current-account summary as one list-view row per school-year agenda, each row
' owning a hidden child control that holds that year's documents and supplies its debit, credit
' and balance totals. PopulateForm stores the student and chosen agenda, CarregaDadosPreenche
' fetches the agendas and PreencheLContaCorrente rebuilds every row. Once the agenda rows exist,
' the student's client documents that none of them already show are fetched from the billing web
' service and grouped under a final "Sem Agenda" row. The grand totals sum all rows, the row
' matching the chosen agenda's year is selected and expanded, and clicking a row toggles its child
' control.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Web
Imports System.Web.UI.WebControls

''' <summary>
''' Aluno, ApiAgenda and _DadosAcesso are set only in PopulateForm, so it must run before the
''' refresh button or any row building is used.
''' </summary>
Public Class LContaCorrenteGeral
    Inherits UserControlBase
    Private CnnIdent As String = ""
    Dim ApiAgenda As AgendaService

    Private Agenda As New Agenda 'agenda que o sistema escolheu tendo em conta a data do sistema e a data da agenda

    Private baseUrl As String = ""
    Dim Aluno As DadosAluno
    Dim LstAgenda As New List(Of Agenda)
    Private _DadosAcesso As AcessoServico

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub PopulateForm(Aluno As DadosAluno, Agenda As Agenda)

        CnnIdent = ApplicationHelper.GetCnnStrIdent()

        ApiAgenda = New AgendaService()
        Dim API As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        ' This access record is handed to every child control and also drives the web-service
        ' query for documents outside the agendas.
        _DadosAcesso = API.Get(1)

        ' When the school's NIF is set up to use the process number as the client code, the
        ' student's Nif is replaced by that number before any child control receives it.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) = True Then
            Aluno.Nif = CStr(Aluno.NumProcesso)
        End If
        BtRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        Me.Aluno = Aluno
        Me.Agenda = Agenda

        CarregaDadosPreenche()
    End Sub

    Private Sub CarregaDadosPreenche()

        ' Ascending AnoLetivo order makes the rows run from the oldest school year to the newest.
        LstAgenda = ApiAgenda.GetAgendasAluno(Aluno.IdAluno).OrderBy(Function(x) x.AnoLetivo).ToList

        PreencheLContaCorrente()

    End Sub

    Public Sub PreencheLContaCorrente()
        Dim LstCCAgenda As New Dictionary(Of Integer, List(Of ContaCorrente))

        LVLinhasCCAnoLetivo.Items.Clear()
        Dim TotalCredito As Double = 0D
        Dim TotalDebito As Double = 0D
        Dim TotalSaldo As Double = 0D

        For Each d In LstAgenda
            Dim listadocumentos As New List(Of ContaCorrente)
            If LstCCAgenda.ContainsKey(d.ID) Then
                listadocumentos = LstCCAgenda(d.ID)
            End If
            Dim auxd As Double = 0D
            Dim auxc As Double = 0D
            Dim auxs As Double = 0D

            ' AddRow overwrites auxd, auxc and auxs by reference with this row's totals, which are
            ' then added to the running grand totals.
            AddRow(d, auxd, auxc, auxs, listadocumentos)

            TotalDebito += auxd
            TotalCredito += auxc
            TotalSaldo += auxs

        Next

        ' This must come after the loop, because it reads the documents of the child controls the
        ' loop has just added to the list view.
        Dim listadocClienteNaAgenda = GetDocumentosClientesQueNaoEstaoNaAgenda()

        ' The "Sem Agenda" row is added only when documents remain that no agenda row shows.
        If listadocClienteNaAgenda.Count > 0 Then
            Dim auxd2 As Double = 0D
            Dim auxc2 As Double = 0D
            Dim auxs2 As Double = 0D

            AddRowSemAgenda(auxd2, auxc2, auxs2, listadocClienteNaAgenda)

            TotalDebito += auxd2
            TotalCredito += auxc2
            TotalSaldo += auxs2
        End If

        ' With "0.00" a total of 1234.5 is shown as "1234.50" followed by a space and the school's
        ' currency, with no thousands separator.
        txtTotalDebito.Text = TotalDebito.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        txtTotalCredito.Text = TotalCredito.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        txtSaldo.Text = TotalSaldo.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        If LVLinhasCCAnoLetivo.Items.Count > 0 Then
            ' Only a row whose year matches the agenda given to PopulateForm is selected and
            ' expanded; when none matches, every child stays hidden.
            Dim item = ProcuraLVItemComAgendaDoAnoLetivoAtual()
            If item IsNot Nothing Then

                LVLinhasCCAnoLetivo.Items(item.Index).Selected = True

                MostarFilhos(item, True)
            End If
        End If

        AjustaLV()
    End Sub

    Private Sub AddRow(Ag As Agenda, ByRef TotalDebito As Double, ByRef TotalCredito As Double, ByRef TotalSaldo As Double, ListaCC As List(Of ContaCorrente))

        Dim co As System.Drawing.Color = System.Drawing.Color.White

        Dim auxstr(-1) As String
        Dim litem As New ListViewItem(auxstr)
        Dim UController As New LContaCorrente
        UController.Width = LVLinhasCCAnoLetivo.Width
        ' The child starts hidden and is shown only through a row click or MostarFilhos.
        UController.Visible = False

        UController.PopulateForm(Aluno, Ag, ListaCC, _DadosAcesso)

        ' The label spans the start year and the next, so AnoLetivo 2023 becomes " 2023/2024".
        litem = LVLinhasCCAnoLetivo.Items.Add(UController, " " & CStr(Ag.AnoLetivo) & "/" & CStr(Ag.AnoLetivo + 1))

        ' The totals are zeroed first, and GetTotais then fills them from the child control's
        ' documents.
        TotalCredito = 0D : TotalDebito = 0D : TotalSaldo = 0D
        UController.GetTotais(TotalDebito, TotalCredito, TotalSaldo)
        litem.SubItems.AddRange({(TotalDebito.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)), (TotalCredito.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)), (TotalSaldo.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))})

        litem.BackColor = co
        litem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#28517A")
        litem.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Regular)
        litem.Update()
        ' The agenda kept in Tag is what ProcuraLVItemComAgendaDoAnoLetivoAtual compares by year.
        litem.Tag = Ag
    End Sub

    Private Sub AddRowSemAgenda(ByRef TotalDebito As Double, ByRef TotalCredito As Double, ByRef TotalSaldo As Double, ListaCC As List(Of ContaCorrente))
        Dim co As System.Drawing.Color = System.Drawing.Color.White

        Dim auxstr(-1) As String
        Dim litem As New ListViewItem(auxstr)
        Dim UController As New LContaCorrente

        UController.Width = LVLinhasCCAnoLetivo.Width
        UController.Visible = False

        ' Placeholder agenda for the documents that belong to no school year, built from the
        ' student's id and Nif.
        Dim ag3 As New Agenda(-1, 0, Aluno.IdAluno, Aluno.Nif)
        ' The child receives the leftover document list, so its totals cover only documents
        ' outside every agenda.
        UController.PopulateForm(Aluno, ag3, ListaCC, _DadosAcesso)

        litem = LVLinhasCCAnoLetivo.Items.Add(UController, " Sem Agenda")
        TotalCredito = 0D : TotalDebito = 0D : TotalSaldo = 0D
        UController.GetTotais(TotalDebito, TotalCredito, TotalSaldo)

        litem.SubItems.AddRange({(TotalDebito.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)), (TotalCredito.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)), (TotalSaldo.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))})

        litem.BackColor = co
        litem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#28517A")
        litem.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Regular)
        litem.Update()
        litem.Tag = ag3
    End Sub

    Private Sub LVLinhasCCAnoLetivo_Click(sender As Object, e As EventArgs) Handles LVLinhasCCAnoLetivo.Click
        Dim item As ListViewItem = LVLinhasCCAnoLetivo.SelectedItem
        Dim controle As LContaCorrente = TryCastObjectPanelTo(Of LContaCorrente)(item)

        ' Rows that are not panel items, or whose panel is not an LContaCorrente, are ignored.
        If controle Is Nothing Then Exit Sub

        controle.Visible = Not controle.Visible
    End Sub

    ''' <summary>
    ''' Returns Nothing when the item is not a ListViewPanelItem or its panel is not of type T, so
    ''' callers only need one null check.
    ''' </summary>
    Function TryCastObjectPanelTo(Of T As {Class, Control})(item As ListViewItem) As T

        Dim listPanelItem = TryCast(item, ListViewPanelItem)

        If listPanelItem Is Nothing Then
            Return DirectCast(Nothing, T)
        End If

        Return TryCast(listPanelItem.Panel, T)
    End Function

    Private Sub AjustaLV()

        Dim TotalColunas As Integer = 0

        For c = 0 To LVLinhasCCAnoLetivo.Columns.Count - 1
            ' Each column counts 4 pixels beyond its width.
            TotalColunas += LVLinhasCCAnoLetivo.Columns(c).Width + 4
        Next

        ' The cInfoAnoLetivo width takes up the spare space: at width 200, summed columns of 600
        ' and a control width of 700, it becomes 200 + 100 - 24 = 276.
        Dim ajuste As Integer = cInfoAnoLetivo.Width + (Me.Width - TotalColunas) - 24

        ' A narrow control could make the result small or negative, so it never drops below 100.
        If ajuste < 100 Then ajuste = 100

        cInfoAnoLetivo.Width = ajuste
    End Sub

    ''' <summary>
    ''' Sets the visibility of the row's child control; a null item or an item without an
    ''' LContaCorrente panel is left unchanged.
    ''' </summary>
    Sub MostarFilhos(selectedlvItem As ListViewItem, Mostrar As Boolean)
        If selectedlvItem Is Nothing Then Exit Sub

        Dim LinhaDeAgendaLanca = TryCastObjectPanelTo(Of LContaCorrente)(selectedlvItem)

        If LinhaDeAgendaLanca Is Nothing Then Exit Sub


        LinhaDeAgendaLanca.Visible = Mostrar

    End Sub

    Private Function ProcuraLVItemComAgendaDoAnoLetivoAtual() As ListViewItem

        If Agenda Is Nothing Then Return Nothing

        Dim itemEncontrado As ListViewItem = Nothing
        For Each item As ListViewItem In LVLinhasCCAnoLetivo.Items

            Dim tagAgenda As Agenda = TryCast(item.Tag, Agenda)
            If tagAgenda Is Nothing Then Continue For
            ' The first row whose year matches wins, and rows without an Agenda tag are skipped.
            If tagAgenda.AnoLetivo = Agenda.AnoLetivo Then
                itemEncontrado = item : Exit For
            End If
        Next

        Return itemEncontrado
    End Function

    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles BtRefrescar.Click
        ' Reloads the agendas from the service and rebuilds every row and total from scratch.
        CarregaDadosPreenche()
    End Sub

    ''' <summary>
    ''' Gathers the documents of every child control currently in the list view, which includes the
    ''' "Sem Agenda" row if one exists.
    ''' </summary>
    Private Function GetDocumentos() As List(Of ContaCorrente)

        Dim listadocumentos As New List(Of ContaCorrente)

        For Each item As ListViewItem In LVLinhasCCAnoLetivo.Items
            Dim LinhaDeAgendaLanca = TryCastObjectPanelTo(Of LContaCorrente)(item)


            If LinhaDeAgendaLanca Is Nothing Then Continue For

            listadocumentos.AddRange(LinhaDeAgendaLanca.GetDocumentos)
        Next

        Return listadocumentos
    End Function

    Private Function GetDocumentosClientesQueNaoEstaoNaAgenda() As List(Of ContaCorrente)
        Dim CCLancamentosAgendas = GetDocumentos()
        ' The client codes start from the entities of the documents already shown.
        Dim listaClient = CCLancamentosAgendas.Select(Function(x) x.CodEntidade).ToList

        Dim ApiResp As New ResponsaveisFinanceiros(ApplicationHelper.GetCnnStrIdent)
        Dim ListaResponsaveis = ApiResp.GetResponsaveisAluno(Aluno.IdAluno)

        ' The student's financial responsibles are added so their documents are searched too.
        listaClient.AddRange(ListaResponsaveis.Select(Function(x) x.CodEntidade).ToList)

        Dim apiService As New AlunosService
        Dim AlunoDados As DadosAluno = apiService.GetAluno(Aluno.IdAluno, SessionHelper.NIFEscola)

        ' The Nif comes from a fresh fetch of the student, not from the Aluno object PopulateForm
        ' may have changed, and it is added only if not already present.
        If AlunoDados IsNot Nothing Then
            If listaClient.Contains(AlunoDados.Nif) = False Then
                listaClient.Add(AlunoDados.Nif)
            End If
        End If

        ' Empty codes are dropped and duplicates removed, so if no usable code remains, the web
        ' service is never called.
        listaClient.RemoveAll(Function(x) String.IsNullOrEmpty(x))

        listaClient = listaClient.Distinct.ToList

        If listaClient.Count = 0 Then
            Return New List(Of ContaCorrente)
        End If

        Dim CCLancamentosDocAgenda = CCLancamentosAgendas
        Dim doclist = CCLancamentosDocAgenda.Select(Function(x) x.IdentDoc.IDdoc).ToList()
        ' The shown document IDs are compared without regard to case.
        Dim dicDocs As New HashSet(Of String)(doclist, StringComparer.OrdinalIgnoreCase)

        Dim docs_todos As New WsFaturacaoDocumentosV2(_DadosAcesso)
        Dim emsg As String = ""
        Dim FiltroDados As New DadosFiltro(listaClient, False, _DadosAcesso.GetTiposDocs().ToList(), Nothing)
        Dim LstAlunoCC = docs_todos.GetContaCorrente(emsg, FiltroDados)
        ' Any error message from the service is shown as a warning, and the result is then an
        ' empty list, so no "Sem Agenda" row appears.
        If Not String.IsNullOrEmpty(emsg) Then
            MyMsg.W(emsg)
            Return New List(Of ContaCorrente)
        End If
        Dim LstAlunoCCx = ContaCorrenteEstruturadaV2.ToListaContaCorrente(LstAlunoCC)

        ' Documents already shown in an agenda row are removed so they are not counted twice in
        ' the totals.
        LstAlunoCCx.RemoveAll(Function(x) dicDocs.Contains(x.IdDoc))
        Dim SomaAbertosCC As Decimal = 0

        Dim NovaLista As New List(Of Faturacao.ExternalServices.Domain.ContaCorrente)
        For Each item In LstAlunoCCx
            Dim cc As New Faturacao.ExternalServices.Domain.ContaCorrente
            cc.NifCliente = item.NifCliente
            cc.NomeCliente = item.NomeCliente
            cc.Numero = item.Numero
            cc.Serie = item.Serie
            cc.Documento = item.Documento
            cc.IdDoc = item.IdDoc
            cc.TipoDoc = item.TipoDoc
            cc.DataDoc = item.DataDoc
            cc.Pendente = item.Pendente
            cc.Debito = item.Debito
            ' Credit is stored as a positive amount, so the balance is debit minus credit whatever
            ' sign the service uses: Debito 120 with Credito -20 gives Credito 20 and Saldo 100.
            cc.Credito = Math.Abs(item.Credito)
            cc.Saldo = cc.Debito - cc.Credito

            NovaLista.Add(cc)
        Next

        Return NovaLista

    End Function

End Class
