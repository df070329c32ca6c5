' Adds one product line, or one line per chosen month, to the agenda of each selected student in a
' fixed school year. PopulateForm must run first: it loads the year's agendas, the student data
' and the filter lists, then fills the student grid through Preenche. Both grids share the
' DadosLista objects held in DcDados, and each object's Selecionado flag decides what PreencheSel
' shows in the selected-students grid. On save, BtGravar_Click validates the input, builds the
' lines with RecolheLinhasParaCriar and snapshots the selected agendas, then asks for
' confirmation. callprogressbar runs Executar inside a progress dialog, and Concluiu then shows
' any errors or closes the form and raises GravouDados.
Imports MilaLia.Core.Web
Imports Gizmox.WebGUI.Forms
Imports Faturacao.Web.Services
Imports Faturacao.DBASE.Models.Agenda
Imports MilaLia.Core.Web.Controls
Imports Faturacao.ExternalServices.Domain
Imports System.Collections.Generic
Imports Excel = Microsoft.Office.Interop.Excel
Imports Faturacao.DBASE.Models
Imports Faturacao.DBASE.Services
Imports Faturacao.Web.ApplicationHelper
Imports Faturacao.Web.Enumerations
Imports Faturacao.Web.SessionHelper
Imports Faturacao.ExternalServices.WebServiceFaturacao.Clientes
Imports Faturacao.DBASE.Models.Artigos
Imports Faturacao.DBASE.Models.Clientes
Imports Faturacao.DBASE.Models.Vendas
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Collections
Imports Faturacao.Web.Faturacao.Web.CSE
Imports Faturacao.APIAgenda
Imports System.Data.SqlClient
Imports Faturacao.Logs
Imports Faturacao.BLL
Imports Gizmox.WebGUI.Common.Interfaces
Imports Gizmox.WebGUI.Common.Resources
Imports Faturacao.Helpers
Imports TaskBarEx
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Models.Cones
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Logs
Imports MilaLia.Reporting
Imports MilaLia.Reporting.Enums

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JAplicarProdutosAgendaAlunos
    Inherits MilaLia.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The contained components are released only on the managed-dispose path, before the base
        ' form cleans up.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblNumIrmaos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbNumIrmaos As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbPeriodicidade As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents lblPeriodicidade As Gizmox.WebGUI.Forms.Label
    Friend WithEvents pnlPeriodo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents selecaoProduto As SelecaoProduto
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtQuantidade As Gizmox.WebGUI.Forms.TextBox

    ''' <summary>
    ''' Access record loaded in PopulateForm; replaced by an empty AcessoServico when none is found,
    ''' and passed to the client service and to every line application.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    Private CnnIdent As String
    Private APIAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    ''' <summary>
    ''' Holds every agenda of the year plus in-memory agendas with ID 0 for students who have none
    ''' yet; reloaded only when Preenche receives Nothing.
    ''' </summary>
    Private LstAgendas As List(Of Agenda)
    ''' <summary>
    ''' Snapshot of the agendas ticked in the selected grid, taken in BtGravar_Click and read later
    ''' by Executar inside the progress dialog.
    ''' </summary>
    Private LstAgendasAplicar As List(Of Agenda)
    ''' <summary>
    ''' Template lines built once per save and applied to every selected agenda.
    ''' </summary>
    Private linhasAgenda As List(Of LinhaAgenda)
    Private AlunosServ As New AlunosService
    ''' <summary>
    ''' Full exception text from Executar; when it is non-empty, Concluiu shows it and ignores
    ''' _ListaErros.
    ''' </summary>
    Private _ErroBarraProgresso As String = ""
    Private ListaDeProdutos As New List(Of Artigos)
    ''' <summary>
    ''' One entry per student id, holding the selection flag that survives re-filtering; it is
    ''' rebuilt empty whenever Preenche is called with Nothing.
    ''' </summary>
    Private DcDados As New Dictionary(Of Integer, DadosLista)
    Public Event GravouDados As GravouDadosEventHandler
    Private ServCli As ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes

    Public Event MudouAnoLetivo As MudouAnoLetivoEventHandler

    ''' <summary>
    ''' Student data for the year keyed by student id; it feeds the grade, class and situation
    ''' lists, and Executar uses it to skip students not in the year.
    ''' </summary>
    Private _DcIdAlunoDadosAnoLetivo As New Dictionary(Of Integer, DadosAluno)

    Private _NIFEscola As String = ""
    Private _Utilizador As String = ""

    Private _ListaAnosLetivos As List(Of Integer)

    Private dirtyWarning As New WarningOnDirty()
    ''' <summary>
    ''' Maps a student id to the ids of that student's siblings; stays Nothing until a sibling combo
    ''' is filled or used.
    ''' </summary>
    Private _dicAlunosIrmaos As Dictionary(Of Integer, List(Of Integer)) = Nothing

    ''' <summary>
    ''' Per-line error messages gathered by Executar and shown by Concluiu.
    ''' </summary>
    Private _ListaErros As New List(Of String)

    ''' <summary>
    ''' Grade, class and situation filters ticked by the user; an empty list means that filter is
    ''' off.
    ''' </summary>
    Private lstAnos As New List(Of String)
    Private lstTurmas As New List(Of String)
    Private lstSituacao As New List(Of String)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Order matters: the year combo is filled and set before Preenche(Nothing), because Preenche
    ''' reads CmbAnoLetivo.SelectedValue to load agendas. Dirty warnings are switched off while
    ''' controls are filled in code and switched back on at the end.
    ''' </summary>
    Public Sub PopulateForm(AnoLetivo As Integer, listaDeProdutos As IEnumerable(Of Artigos), DcIdAlunoDadosAnoLetivo As Dictionary(Of Int32, DadosAluno), ListaAnosLetivos As List(Of Integer))

        Dim AcessoSErv As API.V1.AcessoAoServico

        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = GetCnnStrIdent()
        TxtValorUnitario.Validator = Utils.PositiveDecimal
        TxtDesconto.Validator = Utils.PositiveDecimal
        TxtValorFinal.Validator = Utils.PositiveDecimal

        txtQuantidade.Validator = Utils.PositiveIntegerComVazios

        _ListaAnosLetivos = ListaAnosLetivos

        _DcIdAlunoDadosAnoLetivo = DcIdAlunoDadosAnoLetivo
        _NIFEscola = NIFEscola

        AcessoSErv = New API.V1.AcessoAoServico(CnnIdent)

        APIAgenda = New Faturacao.DBASE.Services.Agendas.AgendaService

        ' Access record with key 1; a fresh empty object stands in when none exists, so
        ' WsFaturacaoClientes never receives Nothing.
        DadosAcesso = AcessoSErv.Get(1)

        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If

        ServCli = New WsFaturacaoClientes(DadosAcesso)

        ' Products are materialised into a list so RecolheLinhasParaCriar can look one up by Id.
        Me.ListaDeProdutos = listaDeProdutos.ToList

        ' Registers Produtos_SelectedValueChanged as the callback for product changes in the
        ' selector.
        selecaoProduto.PopulateForm(AddressOf Produtos_SelectedValueChanged, True)

        PreencheComboAnoLetivo()


        ' The year is fixed to the caller's value and cannot be changed on this form.
        Me.CmbAnoLetivo.Enabled = False
        CmbAnoLetivo.SelectedValue = AnoLetivo

        ' Nothing makes Preenche load the year's agendas from the service and reset selections.
        Preenche(Nothing)
        AlteraNomesControlos()
        PreencheAnosCurriculares()
        PreencheSituacao()

        _Utilizador = Utils.DaNomeUtilizador()

        ' The sibling-count and periodicity filters are filled and shown only in this case;
        ' otherwise pnlPeriodo stays as designed.
        If (TipoUtilizadorInovar OrElse IsNIFRalvoVan(NIFEscola)) Then
            PreencheComboNumIrmaos()
            Utils.PreencheComboPeriodicidade(cmbPeriodicidade)
            pnlPeriodo.Visible = True
        End If

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    ''' <summary>
    ''' Copies the chosen product's price into both the unit and final boxes with two decimals, for
    ''' example Preco 12.5 gives "12.50", and resets the quantity to 1. A cleared selection empties
    ''' the price and description but leaves the quantity.
    ''' </summary>
    Private Sub Produtos_SelectedValueChanged(artigo As Artigos)

        If artigo Is Nothing Then
            TxtValorFinal.Text = ""
            TxtDescricao.Text = ""

            TxtValorUnitario.Text = ""
        Else
            TxtValorFinal.Text = artigo.Preco.ToString("0.00")
            TxtDescricao.Text = artigo.Descricao
            TxtValorUnitario.Text = artigo.Preco.ToString("0.00")

            txtQuantidade.Text = "1"
        End If


    End Sub

    Private Sub PreencheComboNumIrmaos()

        If _dicAlunosIrmaos Is Nothing Then
            _dicAlunosIrmaos = AlunosServ.GetDictAlunosRelacaoIrmaos()

            Dim AlunosSairam As New HashSet(Of Integer)

            For Each item As Integer In _DcIdAlunoDadosAnoLetivo.Keys

                If Not _dicAlunosIrmaos.ContainsKey(item) Then Continue For

                Dim dadosAlunoNoAno = _DcIdAlunoDadosAnoLetivo(item)

                ' Only students whose situation is "X" stay in the map; students not in the year
                ' dictionary are left untouched.
                If dadosAlunoNoAno.SituacaoAbr <> "X" Then

                    _dicAlunosIrmaos.Remove(item)
                    AlunosSairam.Add(item)
                End If

            Next

            ' Second pass: ids removed above are also dropped from the remaining siblings' lists,
            ' so counts reflect only the students that were kept.
            If AlunosSairam.Count > 0 Then
                For Each key In _dicAlunosIrmaos.Keys

                    Dim ListaAssociados = _dicAlunosIrmaos(key)

                    ListaAssociados.RemoveAll(Function(x) AlunosSairam.Contains(x))
                Next
            End If

        End If

        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))

        dt.AcceptChanges()


        ' Value 0 means no sibling filter in Preenche.
        dt.Rows.Add(0, "Todos")

        Dim LstSU As New List(Of Integer)
        For Each Student In _dicAlunosIrmaos.Keys
            Dim ListRelations = _dicAlunosIrmaos(Student)

            Dim countRelations = ListRelations.Count
            If countRelations = 0 Then
                Continue For
            End If

            ' A count already listed is skipped, so each sibling count appears once.
            If LstSU.Contains(countRelations) Then Continue For

            LstSU.Add(countRelations)

        Next

        ' Counts are sorted ascending so the combo reads from small to large families.
        LstSU = LstSU.OrderBy(Function(x) x).ToList

        For Each item In LstSU
            dt.Rows.Add(item, item + 1)
        Next

        dt.AcceptChanges()

        Me.cmbNumIrmaos.DataSource = dt
        Me.cmbNumIrmaos.DisplayMember = "Descricao"
        Me.cmbNumIrmaos.ValueMember = "ID"

    End Sub

    ''' <summary>
    ''' Both NIF column headers take the entity label returned for the school's NIF.
    ''' </summary>
    Private Sub AlteraNomesControlos()
        Dim Trad As String = GetTxtEntidade(NIFEscola)

        Me.dgTNif.HeaderText = Trad
        Me.dgtNifSel.HeaderText = Trad

    End Sub


    ''' <summary>
    ''' Every student of the year with no agenda gets an in-memory Agenda with ID 0. It is saved
    ''' only if Executar applies lines to it. The first dictionary is used only as a fast lookup set
    ''' of student ids that already have agendas.
    ''' </summary>
    Private Sub AcrescentaAlunosAgenda()

        Dim LsTodosAlunosID = (From f In LstAgendas Select f.IdAluno Distinct).ToDictionary(Function(x) x, Function(y) 0)

        Dim LstAlunosNovos = (From f In _DcIdAlunoDadosAnoLetivo Where Not LsTodosAlunosID.ContainsKey(f.Key)).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        Dim AnoLetivo = CInt(CmbAnoLetivo.SelectedValue)

        For Each itt In LstAlunosNovos.Keys
            Dim Pagamento As Agenda
            Dim DataP As DadosAluno = LstAlunosNovos(itt)

            Pagamento = New Agenda(0, AnoLetivo, itt, DataP.Nif)
            LstAgendas.Add(Pagamento)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the student grid. With Lst Nothing, it reloads agendas, adds placeholder agendas,
    ''' clears DcDados and the selected grid, so all selections are lost. With an existing list, it
    ''' keeps DcDados and its flags. Filters then apply in turn: search text, grade/class/situation,
    ''' periodicity and sibling count.
    ''' </summary>
    Private Sub Preenche(Lst As List(Of Agenda))
        Dim Anoletivo As Integer = CInt(CmbAnoLetivo.SelectedValue)
        If Lst Is Nothing Then
            LstAgendas = APIAgenda.GetAgendasAnoLetivo(Anoletivo)
            Lst = LstAgendas
            AcrescentaAlunosAgenda()

            DcDados = New Dictionary(Of Integer, DadosLista)()
            PreencheSel()
        End If

        DGAlunos.Rows.Clear()
        Dim Filtro As String = txtAluno.Text.ToUpper()

        ' The search text is upper-cased and split on spaces; the tokens are matched against the
        ' upper-cased NIF and name, which makes the search case-insensitive.
        Dim Filtros As String() = Filtro.Split(" "c)
        Dim FlrFiltros As New HashSet(Of String)
        For Each itm As String In Filtros
            FlrFiltros.Add(itm.Trim)
        Next

        ' Agendas with no student, or with an empty or "0" NIF, never get a DadosLista and never
        ' appear in either grid.
        For Each Itm As Agenda In Lst
            '*******************************************************
            If Itm.IdAluno = 0 Or String.IsNullOrEmpty(Itm.NIF) Or Itm.NIF = "0" Then Continue For
            '*******************************************************
            Dim n As String = ""
            Dim p As String = ""
            Dim s As String = ""
            ' Students missing from the year dictionary appear with blank name, process number and
            ' situation.
            If _DcIdAlunoDadosAnoLetivo.ContainsKey(Itm.IdAluno) Then
                Dim o As DadosAluno = _DcIdAlunoDadosAnoLetivo(Itm.IdAluno)
                n = o.Nome
                p = o.NumProcesso.ToString
                s = o.SituacaoAbr
                ' A real situation date is appended as " dd-MM-yyyy", so the text becomes "X"
                ' followed by a space and the date; the sibling filter below relies on that
                ' leading "X ".
                If o.DataSituacao.HasValue AndAlso o.DataSituacao.Value <> Date.MinValue Then
                    s &= " " & o.DataSituacao.Value.ToString("dd-MM-yyyy")
                End If
            End If
            ' The first agenda seen for a student wins, and an existing entry keeps its
            ' Selecionado flag across refreshes.
            If Not DcDados.ContainsKey(Itm.IdAluno) Then
                DcDados.Add(Itm.IdAluno, New DadosLista(Itm, p, Itm.NIF, n, False, s))
            End If
        Next
        '****************************************************************************************************************************************************

        DcDados = DcDados.
        OrderBy(Function(x) x.Value.Nome).
        ToDictionary(Function(x) x.Key, Function(y) y.Value)

        Dim rows As IEnumerable(Of KeyValuePair(Of Integer, DadosLista))
        rows = DcDados.Where(Function(x) x.Value.Nif.Trim.ToUpper.ContainsAny(FlrFiltros.ToArray) OrElse x.Value.Nome.Trim.ToUpper.ContainsAny(FlrFiltros.ToArray))

        Dim lst2 As List(Of DadosLista) = rows.Select(Function(x) x.Value).ToList()
        '*******************************************

        If lstAnos.Any() OrElse lstTurmas.Any() OrElse lstSituacao.Any() Then
            ' Grade, class and situation filters narrow one after another. The process numbers of
            ' the students that remain then decide which rows stay.
            Dim lstAno As IEnumerable(Of DadosAluno)

            lstAno = _DcIdAlunoDadosAnoLetivo.Values.Select(Function(x) x)
            If lstAnos.Any() Then
                lstAno = lstAno.Where(Function(x) x.AnoEscolarDescricao.IsIn(lstAnos.ToArray))
            End If
            '*********************************************************************************
            If lstTurmas.Any() Then
                lstAno = lstAno.Where(Function(x) x.Turma.IsIn(lstTurmas.ToArray))
            End If
            '*********************************************************************************
            If lstSituacao.Any() Then
                lstAno = lstAno.Where(Function(x) x.SituacaoAbr.IsIn(lstSituacao.ToArray))
            End If
            '*********************************************************************************
            Dim lstProc As List(Of String) = lstAno.Select(Function(x) x.NumProcesso.ToString).Distinct().ToList()

            Dim l As List(Of KeyValuePair(Of Integer, DadosLista))
            ' Rows are matched through the agenda's NumProcesso against the students' process
            ' numbers as strings.
            l = rows.Where(Function(x) lstProc.Contains(x.Value.Agenda.NumProcesso)).ToList()

            lst2 = l.Select(Function(x) x.Value).ToList()
        End If
        '*******************************************

        Dim n1 As Integer = 0
        ' A periodicity above 0 narrows the list through ComparaPeriodicidade.
        Periodicidade = CInt(cmbPeriodicidade.SelectedValue)
        If Periodicidade > 0 Then
            lst2 = lst2.FindAll(AddressOf ComparaPeriodicidade)
        End If

        For Each itm In lst2
            ' The sibling filter applies only when the map is loaded and the chosen count is above
            ' 0. It keeps students with exactly that many siblings whose situation starts with
            ' "X". The space appended before the StartsWith test lets "X" and "X 01-02-…" pass
            ' while "XA" fails.
            If Not _dicAlunosIrmaos Is Nothing Then
                If Not cmbNumIrmaos.SelectedItem Is Nothing AndAlso CInt(cmbNumIrmaos.SelectedValue) > 0 Then
                    If Not _dicAlunosIrmaos.ContainsKey(itm.Agenda.IdAluno) Then Continue For
                    Dim Opr As Integer = CInt(cmbNumIrmaos.SelectedValue)
                    Dim lstIrmaos As List(Of Integer) = _dicAlunosIrmaos(itm.Agenda.IdAluno)
                    If lstIrmaos.Count = 0 OrElse Not (Opr = lstIrmaos.Count) Then Continue For
                    If Not (itm.Situacao & " ").StartsWith("X ") Then Continue For

                    ' Each row's Tag holds the shared DadosLista, so checkbox handlers update the
                    ' same object that PreencheSel reads.
                    n1 = DGAlunos.Rows.Add(itm.NumProcesso, itm.Nif, itm.Nome, itm.Situacao)

                    DGAlunos.Rows(n1).Tag = itm
                    DGAlunos.Rows(n1).Cells(dgChkAplicar.Index).Value = itm.Selecionado
                    Continue For
                End If
            End If

            n1 = DGAlunos.Rows.Add(itm.NumProcesso, itm.Nif, itm.Nome, itm.Situacao)

            DGAlunos.Rows(n1).Tag = itm
            DGAlunos.Rows(n1).Cells(dgChkAplicar.Index).Value = itm.Selecionado
        Next

        ' Moves the select-all checkbox over the checkbox column, 6 pixels in from its left edge.
        PosicionaCtrl(DGAlunos, dgChkAplicar.Index, ChkSelTodos, 6)
    End Sub

    ''' <summary>
    ''' Rebuilds the selected grid purely from the Selecionado flags in DcDados, so it also lists
    ''' students hidden by the current filters.
    ''' </summary>
    Private Sub PreencheSel()
        DGAlunosSel.Rows.Clear()

        Dim lstItems As Dictionary(Of Integer, DadosLista)
        lstItems = DcDados.
            Where(Function(x) x.Value.Selecionado).
            ToDictionary(Function(x) x.Key, Function(y) y.Value)

        '*****************************************************
        For Each Id As Integer In lstItems.Keys()
            Dim itm As DadosLista = lstItems(Id)

            Dim n As Integer = DGAlunosSel.Rows.Add(itm.NumProcesso, itm.Nif, itm.Nome)

            DGAlunosSel.Rows(n).Tag = itm
            DGAlunosSel.Rows(n).Cells(dgchkAlunoSel.Index).Value = itm.Selecionado
        Next
    End Sub

    Private Sub PreencheComboAnoLetivo()
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, _ListaAnosLetivos, SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Enter re-filters the already loaded agendas, keeping the current selections.
    ''' </summary>
    Private Sub txtAluno_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtAluno.EnterKeyDown
        Preenche(LstAgendas)
    End Sub

    ''' <summary>
    ''' Reacts only while the checkbox has focus, so changes made in code are ignored. It ticks or
    ''' unticks only the rows currently shown, then refreshes the selected grid.
    ''' </summary>
    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged
        If Not ChkSelTodos.Focused Then Exit Sub
        DGAlunos.Visible = False
        For Each itm As Gizmox.WebGUI.Forms.DataGridViewRow In DGAlunos.Rows
            Dim Vo As DadosLista = TryCast(itm.Tag, DadosLista)
            If Vo Is Nothing Then Continue For
            Vo.Selecionado = ChkSelTodos.Checked
            itm.Cells(dgChkAplicar.Index).Value = ChkSelTodos.Checked
        Next
        DGAlunos.Visible = True
        PreencheSel()
    End Sub

    ''' <summary>
    ''' Distinct non-empty grade names, padded with zeros to 9 characters for sorting: "2" sorts as
    ''' "000000002" and "10" as "000000010", so 2 comes before 10.
    ''' </summary>
    Public Sub PreencheAnosCurriculares()
        Dim lstAnosStr As List(Of String)

        lstAnosStr = _DcIdAlunoDadosAnoLetivo.Values.
            Where(Function(x) Not String.IsNullOrEmpty(x.AnoEscolarDescricao)).
            Select(Function(x) x.AnoEscolarDescricao).
            Distinct().
            OrderBy(Function(y) y.PadLeft(9, "0"c)).ToList()

        For Each itm As String In lstAnosStr
            If itm Is Nothing Then Continue For
            ckLstAnos.Items.Add(itm)
        Next
    End Sub

    ''' <summary>
    ''' Adds the classes of the ticked grades to the class list, then reloads with
    ''' Preenche(Nothing), which clears all selections; the caller empties ckLstTurmas first.
    ''' </summary>
    Public Sub PreencheTurmas()
        Dim listaTurmasStr As List(Of String)

        listaTurmasStr = _DcIdAlunoDadosAnoLetivo.Values.
            Where(Function(x) x.AnoEscolarDescricao.IsIn(lstAnos.ToArray())).
            Select(Function(x) x.Turma).
            Distinct().
            ToList()

        For Each itm As String In listaTurmasStr
            ckLstTurmas.Items.Add(itm)
        Next

        Preenche(Nothing)
    End Sub

    ''' <summary>
    ''' Lists each distinct situation code once, then reloads the grid with selections reset.
    ''' </summary>
    Public Sub PreencheSituacao()
        Dim listaSituacaoStr As List(Of String)

        listaSituacaoStr = _DcIdAlunoDadosAnoLetivo.Values.
            Select(Function(x) x.SituacaoAbr).
            Distinct().
            ToList()

        For Each itm As String In listaSituacaoStr
            ckLstSituacao.Items.Add(itm)
        Next

        Preenche(Nothing)
    End Sub

    ''' <summary>
    ''' Takes the agendas from rows of the selected grid whose checkbox is still ticked; rows with
    ''' no DadosLista or no agenda are skipped.
    ''' </summary>
    Private Function GetAgendasAplicar() As List(Of Agenda)
        Dim LstRes As New List(Of Agenda)
        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In DGAlunosSel.Rows
            Dim Selec As Boolean = CBool(row.Cells(dgchkAlunoSel.Index).Value)
            If Not Selec Then Continue For
            Dim dadosLista As DadosLista = TryCast(row.Tag, DadosLista)
            If dadosLista Is Nothing Then Continue For

            Dim Vo As Agenda = dadosLista.Agenda
            If Vo Is Nothing Then Continue For

            LstRes.Add(Vo)
        Next
        Return LstRes
    End Function

    ''' <summary>
    ''' CalculaDesconto runs first, and the save stops silently if it changed any price field, so
    ''' the user sees the recalculated values before anything is applied. For example, unit 10 with
    ''' a value discount of 2 while the final box shows 10 becomes 8.00, and the first click stops;
    ''' a second click goes through.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        Dim UnitarioSemDesconto As String = TxtValorUnitario.Text
        Dim ValorFinal As String = TxtValorFinal.Text
        Dim Vdesconto As String = TxtDesconto.Text
        Dim VdescontoPercent As String = TxtDescontoPercent.Text
        CalculaDesconto()
        '****************************************************************
        If TxtValorUnitario.Text <> UnitarioSemDesconto Then Exit Sub
        If TxtValorFinal.Text <> ValorFinal Then Exit Sub
        If TxtDesconto.Text <> Vdesconto Then Exit Sub
        If TxtDescontoPercent.Text <> VdescontoPercent Then Exit Sub
        '****************************************************************
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If
        Dim Vo As Artigos = selecaoProduto.GetProdutoSelecionado()
        If Vo Is Nothing Then
            MyMsg.W("Indique o Produto")
            Exit Sub
        End If
        '**************************************************
        If Not IsNumeric(txtQuantidade.Text) Then
            MyMsg.W("A quantidade não é válida")
            Exit Sub
        End If
        '**************************************************
        LstAgendasAplicar = GetAgendasAplicar()
        '***********************************************
        linhasAgenda = RecolheLinhasParaCriar()
        ' RecolheLinhasParaCriar shows its own warnings and returns an empty list on failure, so
        ' the save stops here without another message.
        If linhasAgenda.Count = 0 Then Exit Sub
        '***********************************************
        If LstAgendasAplicar.Count = 0 Then
            MyMsg.W("Indique um ou mais alunos para aplicar agenda")
            Exit Sub
        End If
        '**************************************************************************
        Dim Vliq As Double = If(IsNumeric(TxtValorFinal.Text), CDbl(TxtValorFinal.Text), 0.0)
        Dim Msg As String
        Msg = $"O produto {TxtDescricao.Text} no valor de {Vliq.ToString("n")} vai ser adicionado à agenda de {LstAgendasAplicar.Count} aluno(s). Pretende continuar?"
        ' The work starts only if the user answers yes.
        MyMsg.YN(Msg, Sub() Call callprogressbar())

    End Sub

    ''' <summary>
    ''' Reads all control values on the form before starting the background run, so Executar
    ''' receives plain values for its log entry. Concluiu runs when the run ends.
    ''' </summary>
    Private Sub callprogressbar()
        Dim pkUtilizador As String = ""
        Dim data As Date
        Dim opcaoMeses As Boolean
        Dim ValorFinal As Double
        Dim produtoId As Integer
        Dim Descricao As String = ""
        _NIFEscola = SessionHelper.NIFEscola
        pkUtilizador = SessionHelper.PKUtilizador
        data = dtpDataFaturacao.Value.Date
        ValorFinal = If(IsNumeric(TxtValorFinal.Text), CDbl(TxtValorFinal.Text), 0)
        opcaoMeses = cbxCriarPorMeses.Checked
        Descricao = TxtDescricao.Text
        Dim objProduto As Artigos = Me.selecaoProduto.GetProdutoSelecionado

        If objProduto Is Nothing Then Exit Sub
        produtoId = objProduto.Id
        Dim bar As New FrmProgressBar(Guid.NewGuid().ToString(), "A processar")

        bar.Run(Sub() Executar(pkUtilizador, data, ValorFinal, opcaoMeses, Descricao, produtoId, bar),
            Sub()
                Concluiu()
            End Sub)

        bar.ShowDialog()


    End Sub

    ''' <summary>
    ''' Runs the same recalculation guard as BtGravar_Click and returns an empty list if any price
    ''' field changed. With per-month creation, it builds one line per ticked month checkbox;
    ''' otherwise it builds a single line from the two date pickers.
    ''' </summary>
    Private Function RecolheLinhasParaCriar() As List(Of LinhaAgenda)
        Dim Result As New List(Of LinhaAgenda)
        Dim vlUni As String = TxtValorUnitario.Text
        Dim vlFinal As String = TxtValorFinal.Text
        Dim Desc As String = TxtDesconto.Text
        Dim DescPercent As String = TxtDescontoPercent.Text

        CalculaDesconto()
        If TxtValorUnitario.Text <> vlUni Then Return Result
        If TxtValorFinal.Text <> vlFinal Then Return Result

        If TxtDesconto.Text <> Desc Then Return Result
        If TxtDescontoPercent.Text <> DescPercent Then Return Result


        Dim objProduto As Artigos = Me.selecaoProduto.GetProdutoSelecionado
        Dim idProduto As Integer
        If objProduto Is Nothing Then
            MyMsg.W("Indique o Produto")
            Return Result
        Else
            idProduto = objProduto.Id
        End If
        If String.IsNullOrWhiteSpace(TxtDescricao.Text) Then
            MyMsg.W("Indique a Descrição do Produto")
            Return Result
        End If

        If Not ckbFatAntecipada.Checked Then
            If nUPInicio.Value > nupate.Value Then
                MyMsg.W("O dia Aplicacável até deve ser superior ou igual ao dia previsto de Faturação")
            End If
        Else

            If nUPInicio.Value < nupate.Value Then
                MyMsg.W("O dia de Faturação é inválido")

            End If
        End If


        If Not IsNumeric(txtQuantidade.Text) Then
            MyMsg.W("A quantidade não é válida")
            Return Result
        End If
        ' The quantity text is converted implicitly to Double after the numeric check.
        Dim Quantidade As Double = txtQuantidade.Text
        If Quantidade <= 0 Then
            MyMsg.W("A quantidade não é válida")
            Return Result
        End If


        Dim valor As Double = 0
        If IsNumeric(TxtValorFinal.Text) Then valor = TxtValorFinal.Text
        Dim PerDesc As Double = 0
        If IsNumeric(TxtDescontoPercent.Text) Then PerDesc = TxtDescontoPercent.Text
        ' A percentage above 100 is refused; a non-numeric percentage counts as 0.
        If PerDesc > 100 Then
            MyMsg.W("O desconto deve ser inferior ou igual a 100")
            Return Result
        End If
        Dim ValorUnitario As Double = 0
        If IsNumeric(TxtValorUnitario.Text) Then ValorUnitario = TxtValorUnitario.Text
        Dim diaPrevFaturacao As Integer = CInt(nUPInicio.Value)
        Dim diaFim As Integer = CInt(nupate.Value)
        Dim deltaMes As Integer = 0
        ' Advance billing moves each month's dates one month earlier.
        If ckbFatAntecipada.Checked Then deltaMes = -1
        Dim MensagensValidacao As New List(Of String)()
        Dim CodAno As Integer = CInt(CmbAnoLetivo.SelectedValue)
        Dim produto As Artigos = ListaDeProdutos.FirstOrDefault(Function(x) x.Id = idProduto)

        Dim AlunoIsento As Boolean = False
        Dim MesFatu As Integer = 0
        Dim Valor_Aplicado As Double = 0
        Dim dataFim As DateTime = New DateTime(1900, 1, 1)
        If cbxCriarPorMeses.Checked Then
            Dim anos As New List(Of String)()
            For Each obj5 As Control In gbMeses.Controls
                If TypeOf obj5 Is CheckBox Then
                    Dim cbx1 As CheckBox = DirectCast(obj5, CheckBox)
                    If cbx1.Name = ckbTodos.Name Then Continue For
                    If cbx1.Checked Then anos.Add(cbx1.Name.ToString())
                End If
            Next
            If anos.Count = 0 Then
                MyMsg.W("Tem de selecionar um mês")
                Return Result
            End If
            ' Each entry is a month checkbox name. Months below 9 fall in the following calendar
            ' year: with CodAno Y and no advance, month 3 gives March of Y+1 and month 10 gives
            ' October of Y. Month 1 with advance becomes month 12 of Y.
            For Each ano In anos
                Dim anoFatuAux As Integer = CodAno
                Dim anoAux As Integer = CodAno
                Dim mesFatuAux As Integer = Utils.DevolveMesNumero(ano)
                Dim mesAux As Integer = mesFatuAux + deltaMes
                If mesFatuAux = 1 AndAlso deltaMes = -1 Then
                    mesAux = 12
                ElseIf mesAux < 9 Then
                    anoAux = anoFatuAux + 1
                End If
                Dim DataFat As Date = Faturacao.Helpers.Utils.ValidaData(anoAux, mesAux, diaPrevFaturacao)
                Dim dataAte As Date = Faturacao.Helpers.Utils.ValidaData(anoAux, mesAux, diaFim)
                ' The month name is appended in parentheses so each month's line is
                ' distinguishable.
                Dim desca = TxtDescricao.Text & " (" & ano & ")"
                ' Each line gets its own new GUID string; price, discount percentage, unit value
                ' and quantity are the same for every month.
                Result.Add(New LinhaAgenda(0, 0, 0, produto.Id, produto.Descricao, desca, produto.Referencia, produto.Iva, DataFat, valor, 0, dataAte, PerDesc, "", ValorUnitario, Quantidade, AlunoIsento, Valor_Aplicado, "", dataFim, False, "", "", MesFatu, False, "", "", "", Guid.NewGuid().ToString(), "", "", ValorUnitario, True))
            Next
        Else
            Dim desca = TxtDescricao.Text
            Dim DataFat As Date = Faturacao.Helpers.Utils.ValidaData(dtpDataFaturacao.Value.Year, dtpDataFaturacao.Value.Month, dtpDataFaturacao.Value.Day)
            Dim dataAte As Date = Faturacao.Helpers.Utils.ValidaData(dtpDataAplicavelAte.Value.Year, dtpDataAplicavelAte.Value.Month, dtpDataAplicavelAte.Value.Day)
            Result.Add(New LinhaAgenda(0, 0, 0, produto.Id, produto.Descricao, desca, produto.Referencia, produto.Iva, DataFat, valor, 0, dataAte, PerDesc, "", ValorUnitario, Quantidade, AlunoIsento, Valor_Aplicado, "", dataFim, False, "", "", MesFatu, False, "", "", "", Guid.NewGuid().ToString(), "", "", ValorUnitario, True))
        End If

        If MensagensValidacao.Any Then
            MyMsg.W(String.Join(vbNewLine, MensagensValidacao))
            Return New List(Of LinhaAgenda)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Loads the product tax table once for this agenda's discount id and year, then applies each
    ''' template line through Clone(False) with AgendaID set to this agenda. A failed line adds a
    ''' message and the loop continues; an exception stops the remaining lines and adds its message.
    ''' </summary>
    Private Function CriaLinhasNaAgenda(ByVal agenda As DBASE.Models.Agenda.Agenda, ByVal linhas As List(Of LinhaAgenda)) As List(Of String)


        Dim result As New List(Of String)
        Try

            Dim DictIdProdutosTaxasTabela As Dictionary(Of Integer, Double) = APIAgenda.GetIdProdutosTaxasTabela(agenda.IdDesconto, DadosAcesso, agenda.AnoLetivo, CnnIdent)
            For Each LinhaAgenda In linhas
                Dim novaL As LinhaAgenda = LinhaAgenda.Clone(False)

                novaL.AgendaID = agenda.ID

                Dim okLin As Boolean = APIAgenda.AplicarLinhaAgenda(agenda, novaL, CnnIdent, _Utilizador, False, DictIdProdutosTaxasTabela, DadosAcesso)

                If Not okLin Then
                    result.Add("Ocorreu um erro. Não foi possivel aplicar na linha " & LinhaAgenda.Descricao)

                End If

            Next
        Catch ex As Exception
            result.Add(ex.Message)

        End Try


        Return result

    End Function

    ''' <summary>
    ''' The progress maximum is the agenda count plus one, and Finally always pushes the bar to that
    ''' maximum. Agendas from another year, or whose student is not in the year dictionary, are
    ''' skipped without counting. A summary log entry is written on success, the exception text is
    ''' logged on failure, and collected line errors get a separate log entry.
    ''' </summary>
    Private Sub Executar(ByVal idUtilizador As String, ByVal dataFaturacao As Date, ByVal valor As Double, ByVal opcaoPorMeses As Boolean, ByVal produto As String, ByVal idProd As Integer, ByVal pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        _ListaErros = New List(Of String)

        Dim LogSvs As LogsService = New LogsService()

        Dim maxPb = LstAgendasAplicar.Count + 1
        pbar.SetMinMaxProgressBar(0, maxPb)
        pbar.ReportProgress(0)
        Dim countPB = 0
        Try
            For Each AgendaOri In LstAgendasAplicar

                If AgendaOri.AnoLetivo <> CInt(CmbAnoLetivo.SelectedValue) Then
                    Continue For
                Else
                    If Not _DcIdAlunoDadosAnoLetivo.ContainsKey(AgendaOri.IdAluno) Then Continue For

                End If
                If AgendaOri.ID = 0 Then
                    ' A placeholder agenda is saved first, so its lines are applied to the stored
                    ' agenda with a real ID.
                    AgendaOri = APIAgenda.SaveAgenda(AgendaOri, _Utilizador)
                End If
                _ListaErros.AddRange(CriaLinhasNaAgenda(AgendaOri, linhasAgenda))
                countPB += 1
                pbar.ReportProgress(countPB)
            Next
            ' The log lists each distinct expected billing date once.
            Dim listDatas As List(Of DateTime) = linhasAgenda.Select(Function(x) x.DataFaturacaoEsperada).Distinct().ToList
            Dim porMeses As String = If(opcaoPorMeses, "sim", "não")
            Dim message As String = $"Data fatu: {dataFaturacao}, valor: {valor.ToString("0.00")}, por meses: {porMeses}, produto: {produto}, idProd: {idProd}, datas: {String.Join(",", listDatas)}"
            LogSvs.GravaLogGeneralizado(idUtilizador, "JAplicarProdutosAgendaAlunos->Executar", "Aplicar produtos em agendas", message, _Utilizador)
        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString
            LogSvs.GravaLogGeneralizado(idUtilizador, "JAplicarProdutosAgendaAlunos->Executar", "Aplicar produtos em agendas", _ErroBarraProgresso, _Utilizador)
        Finally
            pbar.ReportProgress(maxPb)
        End Try

        If _ListaErros.Count > 0 Then
            LogSvs.GravaLogGeneralizado(idUtilizador, "JAplicarProdutosAgendaAlunos->Executar", "Aplicar produtos em agendas", String.Join(vbNewLine, _ListaErros), _Utilizador)
        End If

    End Sub

    ''' <summary>
    ''' In value mode, the percentage is derived from the discount and the final value is recomputed
    ''' from it. For example, unit 3 with discount 1 gives 33.3333%, a discount of 1.00 and a final
    ''' value of 2.00. A discount above the price resets both discount boxes to 0.00. In percent
    ''' mode, the discount is capped at 100 and CalculaValorFinal applies it with the quantity.
    ''' </summary>
    Private Sub CalculaDesconto()

        Dim valor As Decimal = 0
        If IsNumeric(TxtValorUnitario.Text) Then valor = CDec(TxtValorUnitario.Text)
        Dim Desconto As Decimal = 0
        Dim DescPercent As Decimal = 0
        Dim ValorFinal As Decimal = 0

        If IsNumeric(TxtDesconto.Text) Then Desconto = CDec(TxtDesconto.Text)

        If RdDescValor.Checked Then

            ValorFinal = valor - Desconto
            If ValorFinal < 0 Then
                MyMsg.W("O valor de desconto não pode ser superior ao preço")
                TxtDesconto.Text = CDec("0").ToString("0.00")
                TxtDescontoPercent.Text = CDec("0").ToString("0.00")
            Else

                Dim PercentDesc As Decimal = 0
                ' A zero unit price leaves the percentage at 0 instead of dividing by zero.
                If valor <> 0 Then PercentDesc = Utils.Arredonda(Desconto * 100 / valor, 4)
                TxtDescontoPercent.Text = PercentDesc.ToString("0.0000")
                Dim ValorDesconto = Utils.Arredonda(valor * (PercentDesc / 100), 2)
                Dim VR As Decimal = Utils.Arredonda(valor - ValorDesconto, 2)
                TxtValorFinal.Text = (VR).ToString("0.00")

            End If

        Else
            If Desconto > 100 Then
                Desconto = 100
                TxtDesconto.Text = "100"
            End If
            TxtDescontoPercent.Text = TxtDesconto.Text
            CalculaValorFinal()
        End If

    End Sub

    ''' <summary>
    ''' An exception message takes precedence over line errors. Only a run with neither closes and
    ''' disposes the form and raises GravouDados.
    ''' </summary>
    Private Sub Concluiu()
        If _ErroBarraProgresso <> "" Then
            Dim FrmAvisos As New JAvisos()
            FrmAvisos.PopulateForm(New List(Of String) From {_ErroBarraProgresso})
            FrmAvisos.ShowDialog()


        Else
            If _ListaErros.Count > 0 Then
                Dim FrmAvisos As New JAvisos()
                FrmAvisos.PopulateForm(_ListaErros)
                FrmAvisos.ShowDialog()

            Else
                Me.Close()
                Me.Dispose()
                RaiseEvent GravouDados()
            End If


        End If

    End Sub

    ''' <summary>
    ''' Copies the clicked checkbox state into the row's shared DadosLista, then rebuilds the
    ''' selected grid.
    ''' </summary>
    Private Sub DGAlunos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGAlunos.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dgChkAplicar.Index Then
            Dim R As DataGridViewRow = DGAlunos.Rows(e.RowIndex)
            Dim dg As DadosLista = TryCast(R.Tag, DadosLista)
            If dg Is Nothing Then Exit Sub
            dg.Selecionado = CBool(R.Cells(dgChkAplicar.Index).Value)
        End If
        PreencheSel()

    End Sub

    ''' <summary>
    ''' Unticking a student here removes the row and redraws the main grid from the loaded agendas,
    ''' so its checkbox clears without losing other selections.
    ''' </summary>
    Private Sub DGAlunosSel_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGAlunosSel.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = dgchkAlunoSel.Index Then
            Dim R As DataGridViewRow = DGAlunosSel.Rows(e.RowIndex)
            Dim dg As DadosLista = TryCast(R.Tag, DadosLista)
            If dg Is Nothing Then Exit Sub
            dg.Selecionado = CBool(R.Cells(dgchkAlunoSel.Index).Value)
            If Not dg.Selecionado Then
                DGAlunosSel.Rows.Remove(R)
            End If
            DGAlunosSel.Update()
            Preenche(LstAgendas)
        End If
    End Sub


    ''' <summary>
    ''' ItemCheck fires before the state changes, so the clicked item is judged by NewValue and the
    ''' others by their current state. Changing grades also clears the class filter and list before
    ''' PreencheTurmas refills them.
    ''' </summary>
    Private Sub ckLstAnos_ItemCheck(ByVal objSender As Object, ByVal objArgs As ItemCheckEventArgs) Handles ckLstAnos.ItemCheck
        lstAnos.Clear()
        lstTurmas.Clear()
        ckLstTurmas.Items.Clear()
        If objArgs.NewValue = CheckState.Checked Then lstAnos.Add(ckLstAnos.Items(objArgs.Index).ToString())
        For nndx As Integer = 0 To ckLstAnos.Items.Count - 1
            If nndx <> objArgs.Index Then
                If ckLstAnos.GetItemCheckState(nndx) = CheckState.Checked Then
                    lstAnos.Add(ckLstAnos.Items(nndx).ToString())
                End If
            End If
        Next
        PreencheTurmas()
    End Sub

    ''' <summary>
    ''' Same pattern as the grade list: the clicked item uses NewValue, the others their current
    ''' state, and then the grid reloads with selections reset.
    ''' </summary>
    Private Sub ckLstTurmas_ItemCheck(ByVal objSender As Object, ByVal objArgs As ItemCheckEventArgs) Handles ckLstTurmas.ItemCheck
        lstTurmas.Clear()
        If objArgs.NewValue = CheckState.Checked Then lstTurmas.Add(ckLstTurmas.Items(objArgs.Index).ToString())
        For nndx As Integer = 0 To ckLstTurmas.Items.Count - 1
            If nndx <> objArgs.Index Then
                If ckLstTurmas.GetItemCheckState(nndx) = CheckState.Checked Then
                    lstTurmas.Add(ckLstTurmas.Items(nndx).ToString())
                End If
            End If
        Next
        Preenche(Nothing)
    End Sub

    ''' <summary>
    ''' The month checkboxes can be used only while per-month creation is on.
    ''' </summary>
    Private Sub cbxCriarPorMeses_CheckedChanged(sender As Object, e As EventArgs) Handles cbxCriarPorMeses.CheckedChanged
        gbMeses.Enabled = cbxCriarPorMeses.Checked
    End Sub

    ''' <summary>
    ''' Any change on the form marks it dirty, with the save button as the warning control.
    ''' </summary>
    Private Sub JAplicarProdutosAgendaAlunos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
        dirtyWarning.SetControlsToHandlerWhenDirty({Me})
    End Sub

    ''' <summary>
    ''' Runs only when the user clicks it; it sets every checkbox in the month group, itself
    ''' included, to its own state and flips its caption.
    ''' </summary>
    Private Sub ckbTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ckbTodos.CheckedChanged
        If Not ckbTodos.Focused Then Exit Sub
        ckbTodos.Text = IIf(ckbTodos.Checked, "Remover todas as seleções", "Selecionar todos").ToString()
        For Each obj4 As Control In gbMeses.Controls
            If TypeOf obj4 Is CheckBox Then Dim cbx1 As CheckBox = obj4 : cbx1.Checked = ckbTodos.Checked
        Next

    End Sub

    ''' <summary>
    ''' Same pattern as the class list, for situation codes.
    ''' </summary>
    Private Sub ckLstSituacao_ItemCheck(ByVal objSender As Object, ByVal objArgs As ItemCheckEventArgs) Handles ckLstSituacao.ItemCheck
        lstSituacao.Clear()
        If objArgs.NewValue = CheckState.Checked Then lstSituacao.Add(ckLstSituacao.Items(objArgs.Index).ToString())
        For nndx As Integer = 0 To ckLstSituacao.Items.Count - 1
            If nndx <> objArgs.Index Then
                If ckLstSituacao.GetItemCheckState(nndx) = CheckState.Checked Then
                    lstSituacao.Add(ckLstSituacao.Items(nndx).ToString())
                End If
            End If
        Next
        Preenche(Nothing)
    End Sub

    ''' <summary>
    ''' Sums the widths of the visible columns before the target column. For example, visible widths
    ''' 40 and 80 before column 2 with offset 6 place the control at 126.
    ''' </summary>
    Private Sub PosicionaCtrl(DgView As DataGridView, NumColuna As Integer, Ctrl As Control, offsetX As Integer)
        Dim LeftPos As Integer = 0
        For ncol As Integer = 0 To NumColuna - 1
            Dim columnaActual As DataGridViewColumn = DgView.Columns(ncol)
            If columnaActual.Visible Then
                LeftPos += columnaActual.Width
            End If
        Next
        Ctrl.Left = LeftPos + offsetX

    End Sub

    ''' <summary>
    ''' Focus guard ignores changes made in code; the refilter reuses loaded agendas and keeps
    ''' selections.
    ''' </summary>
    Private Sub cmbPeriodicidade_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbPeriodicidade.SelectedValueChanged
        If Not cmbPeriodicidade.Focused Then Exit Sub
        Preenche(LstAgendas)

    End Sub

    Private Sub cmbNumIrmaos_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNumIrmaos.SelectedValueChanged
        If Not cmbNumIrmaos.Focused Then Exit Sub
        ' Loads the sibling map here if it is still Nothing; this path skips the situation pruning
        ' done in PreencheComboNumIrmaos.
        If _dicAlunosIrmaos Is Nothing Then _dicAlunosIrmaos = AlunosServ.GetDictAlunosRelacaoIrmaos
        Preenche(LstAgendas)
    End Sub


    ''' <summary>
    ''' Leaving the discount box recalculates the percentage and final value.
    ''' </summary>
    Private Sub TxtDesconto_LostFocus(sender As Object, e As EventArgs) Handles TxtDesconto.LostFocus
        CalculaDesconto()
    End Sub


    Private Sub TxtDesconto_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtDesconto.EnterKeyDown
        CalculaDesconto()
    End Sub


    ''' <summary>
    ''' Value mode allows up to 15 characters in the discount box and recalculates at once.
    ''' </summary>
    Private Sub RdDescValor_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescValor.CheckedChanged
        If Not RdDescValor.Checked Then Exit Sub
        TxtDesconto.MaxLength = 15
        CalculaDesconto()
    End Sub

    ''' <summary>
    ''' Percent mode limits the discount box to 7 characters and recalculates at once.
    ''' </summary>
    Private Sub RdDescPercent_CheckedChanged(sender As Object, e As EventArgs) Handles RdDescPercent.CheckedChanged
        If Not RdDescPercent.Checked Then Exit Sub
        TxtDesconto.MaxLength = 7
        CalculaDesconto()

    End Sub

    Private Sub txtQuantidade_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtQuantidade.EnterKeyDown
        CalculaValorFinal()
    End Sub

    Private Sub txtQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txtQuantidade.LostFocus
    End Sub

    ''' <summary>
    ''' Multiplies quantity by unit price, rounds to 2 decimals, then subtracts the rounded
    ''' percentage discount. For example, 3 × 4.99 = 14.97; with 10%, the discount of 1.497 rounds
    ''' to 1.50, giving 13.47.
    ''' </summary>
    Private Sub CalculaValorFinal()

        Dim Quant As Decimal = 0
        If IsNumeric(txtQuantidade.Text) Then Quant = txtQuantidade.Text
        Dim Valor As Decimal = 0
        If IsNumeric(TxtValorUnitario.Text) Then Valor = CDec(TxtValorUnitario.Text)
        Dim VUnitario As Decimal = Utils.Arredonda(Quant * Valor, 2)
        Dim PercentDesc As Decimal = 0
        If IsNumeric(TxtDescontoPercent.Text) Then PercentDesc = TxtDescontoPercent.Text
        Dim cem As Decimal = 100
        If PercentDesc > 0 Then
            Dim ValDesc As Decimal = Utils.Arredonda(VUnitario * (PercentDesc / 100), 2)
            VUnitario = Utils.Arredonda(VUnitario - ValDesc, 2)
        End If


        TxtValorFinal.Text = VUnitario.ToString("0.00")
    End Sub


    ''' <summary>
    ''' Enter on the unit price recomputes the final value, including the quantity.
    ''' </summary>
    Private Sub TxtValorUnitario_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles TxtValorUnitario.EnterKeyDown
        CalculaValorFinal()

    End Sub


    Partial Private Class DadosLista
        ''' <summary>
        ''' DadosLista is the row model shared by both grids: process number, NIF, name and
        ''' situation text for display, the student's agenda, and the selection flag that both grids
        ''' read and write.
        ''' </summary>
        Property NumProcesso As String
        Property Nif As String
        Property Nome As String
        Property Selecionado As Boolean
        Private _Agenda As Models.Agenda.Agenda
        Private _Situacao As String

        Sub New(Agenda As Models.Agenda.Agenda, Processo As String, Nif As String, Nome As String, Selecionado As Boolean, situacao As String)
            Me.Agenda = Agenda
            Me.NumProcesso = Processo
            Me.Nif = Nif
            Me.Nome = Nome
            Me.Selecionado = Selecionado
            Me.Situacao = situacao
        End Sub

        Public Property Agenda As Models.Agenda.Agenda
            Get
                Return _Agenda
            End Get
            Set(value As Models.Agenda.Agenda)
                _Agenda = value
            End Set
        End Property

        Public Property Situacao As String
            Get
                Return _Situacao
            End Get
            Set(value As String)
                _Situacao = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' GravouDados is raised after a run that finished with no exception and no line errors.
    ''' </summary>
    Public Delegate Sub GravouDadosEventHandler()
    Public Delegate Sub MudouAnoLetivoEventHandler(AnoLetivo As Integer)

End Class
