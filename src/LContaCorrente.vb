' Shows current-account entries grouped by client in a list view, with one row per distinct tax
' number or entity code, depending on the school's setting. Each row carries a hidden
' GrupoContaCorrente panel that holds that client's detail lines. PopulateForm must run first. It
' stores the access data, student and agenda, then either queries the documents service for the
' agenda or, when the agenda ID is -1, uses the list the caller supplied. ListaCC is the shared
' state behind the rows, the totals and the getters. Clicking a row toggles its panel, and
' resizing re-fits the columns and panels.
Imports System.Configuration
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agenda
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.DBase
Imports System.Drawing

Public Class LContaCorrente
    Inherits MilaLia.Core.Web.UserControlBase

    Public Sub PopulateForm(Aluno As DadosAluno, Agenda As DBASE.Models.Agenda.Agenda, ListaCC2 As List(Of ContaCorrente), DadosAcesso As AcessoServico)
        _DadosAcesso = DadosAcesso
        ' Without both objects the list is emptied, and ListaCC is emptied too, so the
        ' getters return no entries.
        If Agenda Is Nothing Or Aluno Is Nothing Then
            ListaCC = New List(Of ContaCorrente)
            LVLinhasCC.Items.Clear()
            Exit Sub
        End If
        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        Me.Aluno = Aluno
        Me.Agenda = Agenda
        _ListaCC2 = ListaCC2

        ' An agenda ID of -1 takes the caller's list instead of a service query.
        If Agenda.ID = -1 Then
            PreencheLContaCorrenteSemAgenda()
        Else
            PreencheLContaCorrente()
        End If
    End Sub

    Public Sub PreencheLContaCorrente()
        Dim ListaLstIdsDoc As List(Of String)
        Dim lstDoc = New DocumentosGeralService()
        ' ListaCC is replaced by the service result for this agenda.
        ListaCC = lstDoc.GetContaCorrenteAgenda(Agenda.ID, _DadosAcesso)

        ListaLstIdsDoc = New List(Of String)
        ' The school setting picks the grouping key, NifCliente or CodEntidade. Distinct keeps
        ' first-appearance order, so rows follow the order in which each client first occurs.
        If Not ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            ListaLstIdsDoc = (From x In ListaCC Select x.NifCliente).Distinct().ToList()
        Else
            ListaLstIdsDoc = (From x In ListaCC Select x.CodEntidade).Distinct().ToList()
        End If

        LVLinhasCC.Items.Clear()
        For Each IdCC In ListaLstIdsDoc
            ' Entries whose key is Nothing get no row, but they still count in GetTotais and the
            ' getters.
            If IdCC Is Nothing Then
                Continue For
            End If
            AddRow(IdCC)
        Next
        AjustaLV()
    End Sub

    Public Sub PreencheLContaCorrenteSemAgenda()
        Dim ListaLstIdsDoc As List(Of String)
        If _ListaCC2 Is Nothing Then
            ListaCC = New List(Of ContaCorrente)
            LVLinhasCC.Items.Clear()
            Exit Sub
        End If

        ' ListaCC now refers to the same list object as _ListaCC2.
        ListaCC = _ListaCC2
        ListaLstIdsDoc = New List(Of String)

        If Not ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            ListaLstIdsDoc = (From x In ListaCC Select x.NifCliente).Distinct().ToList()
        Else
            ListaLstIdsDoc = (From x In ListaCC Select x.CodEntidade).Distinct().ToList()
        End If

        LVLinhasCC.Items.Clear()
        For Each IdCC In ListaLstIdsDoc
            If IdCC Is Nothing Then
                Continue For
            End If
            AddRow(IdCC)
        Next
        AjustaLV()
    End Sub

    ''' <summary>
    ''' Gives the document column whatever width the other columns leave, with 4 per column and 24
    ''' overall as margins, and never less than 100. Example: Width 800, three columns summing 600
    ''' (SizeCol 612), cDocumento at 300 gives 300 + 188 - 24 = 464.
    ''' </summary>
    Private Sub AjustaLV()
        Dim SizeCol As Integer = 0
        For iPos As Integer = 0 To LVLinhasCC.Columns.Count - 1
            SizeCol += LVLinhasCC.Columns(iPos).Width + 4
        Next
        Dim LarguraDocumento = cDocumento.Width + (Width - SizeCol) - 24
        If LarguraDocumento < 100 Then LarguraDocumento = 100
        cDocumento.Width = LarguraDocumento
    End Sub


    ''' <summary>
    ''' Nif holds an entity code when the school uses entity grouping.
    ''' </summary>
    Private Sub AddRow(Nif As String)
        Dim TextoPrincipal = "NIF"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then TextoPrincipal = "Entidade"

        Dim corFundo As Color = Color.White

        Dim lvItem = New ListViewItem(New String() {})


        Dim grupoContaCorrente As New GrupoContaCorrente()
        grupoContaCorrente.Visible = False
        grupoContaCorrente.LarguraLVpai = Width

        Dim lst As List(Of ContaCorrente)
        lst = ListaCC.FindAll(Function(x) x.NifCliente = Nif)
        ' In entity mode the tax-number filter is discarded and replaced by a CodEntidade match.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            lst = ListaCC.FindAll(Function(x) x.CodEntidade = Nif)
        End If

        ' A key with no matching entries adds no row.
        If lst.Count = 0 Then Exit Sub

        ' The first matching entry supplies the label text and becomes the row's Tag.
        Dim cabecalho = lst.FirstOrDefault
        Dim NifEntidade = cabecalho.NifCliente
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then NifEntidade = cabecalho.CodEntidade

        grupoContaCorrente.PopulateForm(lst)

        ' Adding with a panel gives a row whose text reads like "NIF :123 Name" or "Entidade :123
        ' Name".
        lvItem = LVLinhasCC.Items.Add(grupoContaCorrente, TextoPrincipal & " :" & NifEntidade & " " & cabecalho.NomeCliente)
        Dim CreditoTotal = (From x In lst Select x.Credito).Sum
        Dim DebitoTotal = (From x In lst Select x.Debito).Sum

        Dim saldoTotal = Math.Abs((From x In lst Select valorSaldo = x.Saldo).Sum)
        ' The balance is debit minus credit, so debit 150 and credit 100 show as 50.00, while
        ' credit above debit gives a negative value.
        Dim saldo = DebitoTotal - CreditoTotal

        ' The blank first subitem leaves the second column empty; the amounts use two decimals
        ' plus the school's currency.
        lvItem.SubItems.AddRange({"",
                                  DebitoTotal.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                                  CreditoTotal.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                                  saldo.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)})

        lvItem.BackColor = corFundo
        lvItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#28517A")
        lvItem.Font = New System.Drawing.Font(Me.Font, FontStyle.Regular)
        lvItem.Update()
        lvItem.Tag = cabecalho
    End Sub

    ''' <summary>
    ''' Returns Nothing when the item is not a panel item or its panel is not of type T.
    ''' </summary>
    Public Function TryCastObjectPanelTo(Of T As {Class, Control})(item As ListViewItem) As T
        Dim pro = TryCast(item, ListViewPanelItem)
        If pro Is Nothing Then Return Nothing
        Return TryCast(pro.Panel, T)
    End Function


    Private CnnIdent As String = ""
    Private Agenda As New DBASE.Models.Agenda.Agenda
    Private baseUrl As String = ""
    Private Aluno As DadosAluno
    Private ListaCC As List(Of ContaCorrente)
    Private _ListaCC2 As List(Of ContaCorrente)
    Private _DadosAcesso As AcessoServico


    ''' <summary>
    ''' Toggles the clicked row's detail panel; with no selection the cast yields Nothing and
    ''' nothing happens.
    ''' </summary>
    Private Sub LVLinhasAgenda_Click(sender As Object, e As EventArgs) Handles LVLinhasCC.Click
        Dim selectedlvItem As ListViewItem = LVLinhasCC.SelectedItem
        Dim pro = TryCastObjectPanelTo(Of GrupoContaCorrente)(selectedlvItem)
        If pro Is Nothing Then Exit Sub
        pro.Visible = Not pro.Visible
    End Sub

    ''' <summary>
    ''' Unlike the click handler, this sets visibility explicitly instead of toggling it.
    ''' </summary>
    Public Sub MostarFilhos(selectedlvItem As ListViewItem, Mostrar As Boolean)
        If selectedlvItem Is Nothing Then Exit Sub
        Dim pro = TryCastObjectPanelTo(Of GrupoContaCorrente)(selectedlvItem)
        If pro Is Nothing Then Exit Sub
        pro.Visible = Mostrar
    End Sub

    ''' <summary>
    ''' Always reloads through the service path for the stored agenda.
    ''' </summary>
    Private Sub AtualizarLV()
        PreencheLContaCorrente()
    End Sub

    ''' <summary>
    ''' After a resize, the document column is re-fitted and each panel receives the new control
    ''' width.
    ''' </summary>
    Private Sub LVLinhasAgenda_SizeChanged(sender As Object, e As EventArgs) Handles LVLinhasCC.SizeChanged
        AjustaLV()
        For Each selectedlvItem As ListViewItem In LVLinhasCC.Items
            Dim pro = TryCastObjectPanelTo(Of GrupoContaCorrente)(selectedlvItem)
            If pro Is Nothing Then Continue For
            pro.AjustaLV(Width)
        Next
    End Sub


    ''' <summary>
    ''' PopulateForm must have run, since ListaCC starts as Nothing. Totals cover every entry,
    ''' including those without a grouping key.
    ''' </summary>
    Public Sub GetTotais(ByRef TotalDebito As Double, ByRef TotalCredito As Double, ByRef TotalSaldo As Double)
        TotalCredito = (From x In ListaCC Select x.Credito).Sum
        TotalDebito = (From x In ListaCC Select x.Debito).Sum

        TotalSaldo = (TotalDebito - TotalCredito)
    End Sub

    ''' <summary>
    ''' Duplicate document IDs collapse into one entry.
    ''' </summary>
    Public Function GetLstIdsDocs() As HashSet(Of String)
        Return New HashSet(Of String)(From x In ListaCC Select x.IdDoc)
    End Function
    Public Function GetLstEntidades() As HashSet(Of String)
        Return New HashSet(Of String)(From x In ListaCC Select x.CodEntidade)
    End Function

    ''' <summary>
    ''' Returns the list object itself, so changes by the caller affect the totals and the getters.
    ''' </summary>
    Public Function GetDocumentos() As List(Of ContaCorrente)
        Return ListaCC
    End Function

End Class
