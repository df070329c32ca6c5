' Lets staff pick students from a school year's schedules and apply one active discount type to
' each chosen schedule. PopulateForm loads the schedules, discount types and filter lists.
' Preenche rebuilds the student grid from the shared DcDados map, which also holds each student's
' selection and feeds the selected-students grid. Saving asks for confirmation and runs Executar
' inside a progress dialog. Executar stores the discount and reapplies plans per schedule,
' recording any exception in _ErroBarraProgresso, which Concluiu reads afterwards to either show
' the error or close the form and raise GravouDados.
Imports Faturacao.Web.Services
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.ExternalServices.Domain
Imports TaskBarEx
Imports MilaLia.Core.Web
Imports MilaLia.Core.Extensions.Collections
Imports Faturacao.ExternalServices
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Models

Public Class JAplicarProdutosDescontosAlunos

    ''' <summary>
    ''' Access settings passed to every AplicarPlano call; PopulateForm falls back to an empty
    ''' instance when the service returns none, so it is not Nothing after loading.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    Private CnnIdent As String
    Private APIAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    ''' <summary>
    ''' Schedules for the selected school year, including unsaved ones with ID 0 added by
    ''' AcrescentaAlunosAgenda; filter changes that should keep selections redraw from this list
    ''' instead of reloading.
    ''' </summary>
    Private LstAgendas As List(Of Agenda)


    Private AlunosServ As New AlunosService

    Private _ErroBarraProgresso As String = ""
    Private _listaProdutos As New List(Of Artigos)
    ''' <summary>
    ''' One entry per student id, built by Preenche; its Selecionado flag is the single source of
    ''' truth for both grids and is lost whenever Preenche reloads with Nothing.
    ''' </summary>
    Private DcDados As New Dictionary(Of Integer, DadosLista)


    Public Event GravouDados()

    Public Event MudouAnoLetivo(AnoLetivo As Integer)

    ''' <summary>
    ''' Student data for the year keyed by student id, supplied by the caller; used for names,
    ''' process numbers, situation codes and the year, class and situation filters.
    ''' </summary>
    Private _DcIdAlunoDadosAnoLetivo As New Dictionary(Of Integer, DadosAluno)
    Private _NIFEscola As String = ""
    Private _Utilizador As String = ""
    Private _ListaAnosLetivos As List(Of Integer)

    Private Class DadosLista
        Public Property NumProcesso As String
        Public Property Nif As String
        Public Property Nome As String
        Public Property Selecionado As Boolean
        Public Property Agenda As Agenda
        Public Property Situacao As String
        Public Sub New(Agenda As Agenda, Processo As String, Nif As String, Nome As String, Selecionado As Boolean, situacaoAluno As String)
            Me.Agenda = Agenda
            NumProcesso = Processo
            Me.Nif = Nif
            Me.Nome = Nome
            Me.Selecionado = Selecionado
            Me.Situacao = situacaoAluno
        End Sub
    End Class


    ''' Define o "dirty warning" das caixas de texto, comboboxes, etc.
    Private dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Student id to list of sibling ids, loaded lazily; it stays Nothing unless the sibling filter
    ''' panel is enabled or the sibling combo is changed.
    ''' </summary>
    Private _dicAlunosIrmaos As Dictionary(Of Integer, List(Of Integer)) = Nothing
    Private _lstDadosDescontos As List(Of TipoTaxaDesconto) = New List(Of TipoTaxaDesconto)
    Private _servDescontos As ProdutosGeralService = New ProdutosGeralService()
    Private _ListaErros As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Warnings stay disabled while controls are filled so the programmatic changes do not mark the
    ''' form dirty. The call order matters: the year combo must hold AnoLetivo before Preenche reads
    ''' it, and PreencheSituacao triggers another full reload through Preenche(Nothing).
    ''' </summary>
    Public Sub PopulateForm(AnoLetivo As Integer, listaDeProdutos As IEnumerable(Of Artigos), DcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno), ListaAnosLetivos As List(Of Integer))
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ApplicationHelper.GetCnnStrIdent()
        _ListaAnosLetivos = ListaAnosLetivos
        _DcIdAlunoDadosAnoLetivo = DcIdAlunoDadosAnoLetivo
        _NIFEscola = SessionHelper.NIFEscola

        Dim APIServ As New API.V1.AcessoAoServico(CnnIdent)

        APIAgenda = New AgendaService()

        ' Reads the access record with key 1; a missing record becomes a default-constructed
        ' object.
        DadosAcesso = APIServ.[Get](1)
        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico()
        End If

        Me._listaProdutos = listaDeProdutos.ToList()

        _lstDadosDescontos = _servDescontos.GetTiposTaxasDescontos(AnoLetivo)
        ' Only active discount types reach the combo and the save check, so an inactive ID is
        ' rejected as invalid in BtGravar_Click.
        _lstDadosDescontos = _lstDadosDescontos.FindAll(Function(x) x.Ativo = True)
        PreencheComboDesconto()
        PreencheComboAnoLetivo()
        CmbAnoLetivo.Enabled = False
        CmbAnoLetivo.SelectedValue = AnoLetivo
        Preenche(Nothing)
        AlteraNomesControlos()

        PreencheAnosCurriculares()
        PreencheSituacao()

        _Utilizador = Utils.DaNomeUtilizador()

        If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.TemAcessoNovaConfiguracaoDesconto(SessionHelper.NIFEscola) Then
            PreencheComboNumIrmaos()
            Utils.PreencheComboPeriodicidade(cmbPeriodicidade)
            pnlPeriodo.Visible = True
        End If

        dirtyWarning.SetWarningsToEnableTo(True)
    End Sub

    Private Sub PreencheComboDesconto()
        Dim dt = New DataTable()
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        ' Row with ID 0 and a blank description comes first, giving the combo an empty choice that
        ' matches no discount type.
        dt.Rows.Add(New Object() {0, ""})
        For Each item In _lstDadosDescontos
            dt.Rows.Add(New Object() {item.ID, item.GetDescricao()})
        Next
        dt.AcceptChanges()

        cmbDesconto.DataSource = dt
        cmbDesconto.DisplayMember = "Descricao"
        cmbDesconto.ValueMember = "ID"


        ' Clears the selection so the user must choose explicitly; BtGravar_Click rejects a
        ' Nothing SelectedItem.
        cmbDesconto.SelectedItem = Nothing
    End Sub

    Private Sub cmbDesconto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDesconto.SelectedIndexChanged

    End Sub

    Private Sub PreencheComboNumIrmaos()
        ' The sibling map is built and pruned only once; later calls reuse it and just rebuild the
        ' combo rows.
        If (_dicAlunosIrmaos Is Nothing) Then
            _dicAlunosIrmaos = AlunosServ.GetDictAlunosRelacaoIrmaos()
            Dim idsRemover = New HashSet(Of Integer)()

            For Each k In _DcIdAlunoDadosAnoLetivo.Keys
                If (Not _dicAlunosIrmaos.ContainsKey(k)) Then
                    Continue For
                End If

                Dim dadosAluno = _DcIdAlunoDadosAnoLetivo(k)
                ' Students of this year whose situation is not "X" are dropped as keys and, below,
                ' removed from every sibling list, so their siblings' counts shrink. Students
                ' absent from the year data are kept untouched.
                If (dadosAluno.SituacaoAbr <> "X") Then
                    _dicAlunosIrmaos.Remove(k)
                    idsRemover.Add(k)
                End If
            Next

            If (idsRemover.Count > 0) Then
                Dim predicado As Predicate(Of Integer) = Function(x) idsRemover.Contains(x)

                For Each j In _dicAlunosIrmaos.Keys
                    Dim lst = _dicAlunosIrmaos(j)
                    lst.RemoveAll(predicado)
                Next
            End If
        End If

        Dim dt = New DataTable()
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()
        dt.Rows.Add(New Object() {0, "Todos"})

        Dim lstNumIrmaos = New List(Of Integer)()

        ' Collects each distinct non-zero sibling count; students with no remaining siblings add
        ' nothing.
        For Each x In _dicAlunosIrmaos.Keys
            Dim lstIrmaos = _dicAlunosIrmaos(x)
            Dim num = lstIrmaos.Count
            If (num = 0) Then
                Continue For
            ElseIf (lstNumIrmaos.Contains(num)) Then
                Continue For
            End If
            lstNumIrmaos.Add(num)
        Next

        lstNumIrmaos = lstNumIrmaos.OrderBy(Function(x) x).ToList()

        For Each num In lstNumIrmaos
            dt.Rows.Add(New Object() {num, num + 1})
        Next
        dt.AcceptChanges()

        cmbNumIrmaos.DataSource = dt
        cmbNumIrmaos.DisplayMember = "Descricao"
        cmbNumIrmaos.ValueMember = "ID"
    End Sub

    Private Sub AlteraNomesControlos()
        ' Both NIF column headers take the entity label configured for the school.
        Dim labelNif = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

        dgTNif.HeaderText = labelNif
        dgtNifSel.HeaderText = labelNif
    End Sub

    ''' <summary>
    ''' Creates an unsaved schedule (ID 0) for every student of the year that has no schedule yet
    ''' and passes NIF validation; Executar later saves those with the chosen discount.
    ''' </summary>
    Private Sub AcrescentaAlunosAgenda()
        Dim DcAgendas As Dictionary(Of Integer, Integer) = LstAgendas.Select(Function(x) x.IdAluno).Distinct().ToDictionary(Function(x) x, Function(y) 0)

        Dim DcDadosFaltaAgendas = _DcIdAlunoDadosAnoLetivo.Where(Function(x) Not DcAgendas.ContainsKey(x.Key) And Utils.ValidaNIF(x.Value.Nif)).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        Dim AnoLetivo As Integer = CmbAnoLetivo.SelectedValue
        For Each NumAlunoString In DcDadosFaltaAgendas.Keys
            Dim DadosAluno As DadosAluno = DcDadosFaltaAgendas(NumAlunoString)
            Dim Agenda As Faturacao.DBASE.Models.Agenda.Agenda = New Faturacao.DBASE.Models.Agenda.Agenda(0, AnoLetivo, NumAlunoString, DadosAluno.Nif)
            LstAgendas.Add(Agenda)
        Next
    End Sub

    ''' <summary>
    ''' With Lst Nothing the schedules are reloaded, missing ones added, DcDados recreated and the
    ''' selected grid emptied, so all selections are discarded. Passing LstAgendas instead reuses
    ''' DcDados and keeps selections, only redrawing the main grid through the filters.
    ''' </summary>
    Private Sub Preenche(ByVal Lst As List(Of Faturacao.DBASE.Models.Agenda.Agenda))
        Dim anoLetivo As Integer = CmbAnoLetivo.SelectedValue

        If Lst Is Nothing Then
            LstAgendas = APIAgenda.GetAgendasAnoLetivo(anoLetivo)
            Lst = LstAgendas

            AcrescentaAlunosAgenda()

            DcDados = New Dictionary(Of Integer, DadosLista)
            PreencheSel()
        End If

        DGAlunos.Rows.Clear()
        Dim txtAluno = Me.txtAluno.Text.ToUpper()
        ' Splits the search text on spaces so several process numbers can be matched exactly: "12
        ' 15" finds processes 12 and 15 through the HashSet.
        Dim arr = txtAluno.Split(" "c)
        Dim hs = New HashSet(Of String)()
        For Each s In arr
            hs.Add(s.Trim())
        Next

        For Each Agenda As Faturacao.DBASE.Models.Agenda.Agenda In Lst
            ' Schedules with no student id or with an empty or "0" NIF never appear in the grid.
            If Agenda.IdAluno = 0 Or String.IsNullOrEmpty(Agenda.NIF) Or Agenda.NIF = "0" Then Continue For

            Dim Nome As String = ""
            Dim Processo As String = ""
            Dim situacao As String = ""

            If _DcIdAlunoDadosAnoLetivo.ContainsKey(Agenda.IdAluno) Then
                Dim DadosAluno As DadosAluno = _DcIdAlunoDadosAnoLetivo(Agenda.IdAluno)

                Nome = DadosAluno.Nome
                Processo = DadosAluno.NumProcesso.ToString()

                situacao = DadosAluno.SituacaoAbr
                ' Appends the situation date when present, so the displayed situation may read "X"
                ' followed by a date; the sibling filter below allows for this.
                If (DadosAluno.DataSituacao.HasValue AndAlso DadosAluno.DataSituacao.Value <> Date.MinValue) Then
                    situacao &= " " & DadosAluno.DataSituacao.Value.ToString("dd-MM-yyyy")
                End If
            End If

            ' Only the first schedule seen for a student is kept; existing entries are not
            ' replaced, which preserves their Selecionado flag on redraws.
            If Not DcDados.ContainsKey(Agenda.IdAluno) Then DcDados.Add(Agenda.IdAluno, New DadosLista(Agenda, Processo, Agenda.NIF, Nome, False, situacao))
        Next

        ' Reordering by name rebuilds the dictionary so grid rows come out alphabetically.
        Me.DcDados = DcDados.OrderBy(Function(x) x.Value.Nome).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        ' A row matches when the name contains the uppercased text, the process number starts with
        ' it, or a space-separated token equals the process number; an empty search text matches
        ' every name.
        Dim lstDados = DcDados.Where(Function(x) (x.Value.Nome.ToUpper().Contains(txtAluno) OrElse x.Value.NumProcesso.StartsWith(txtAluno)) OrElse hs.Contains(x.Value.NumProcesso)).Select(Function(x) x.Value).ToList()

        ' Runs when at least one of the year, class or situation lists has checked items; all
        ' checked filters combine with AND and are matched through process numbers.
        If Not ((Not lstAnos.Any() AndAlso Not lstTurmas.Any()) AndAlso Not lstSituacao.Any()) Then
            Dim lstFiltrados = From x In _DcIdAlunoDadosAnoLetivo.Values Select x
            If lstAnos.Any() Then lstFiltrados = lstFiltrados.Where(Function(x) x.AnoEscolarDescricao.IsIn(lstAnos.ToArray()))
            If lstTurmas.Any() Then lstFiltrados = lstFiltrados.Where(Function(x) x.Turma.IsIn(lstTurmas.ToArray()))
            If lstSituacao.Any() Then lstFiltrados = lstFiltrados.Where(Function(x) x.SituacaoAbr.IsIn(lstSituacao.ToArray()))

            Dim numeroProcessos = lstFiltrados.Select(Function(x) x.NumProcesso.ToString()).Distinct().ToList()

            lstDados = lstDados.Where(Function(x) x.NumProcesso.IsIn(numeroProcessos.ToArray())).ToList()
        End If

        Dim numero = 0

        Dim idPeriodicidade = CType(Me.cmbPeriodicidade.SelectedValue, Integer)
        ' Periodicity 0 or less means no filter; otherwise only schedules with that exact
        ' periodicity remain.
        If (idPeriodicidade > 0) Then
            lstDados = lstDados.FindAll(Function(x) x.Agenda.Periodicidade = idPeriodicidade)
        End If

        For Each dadosAlunoIm In lstDados
            ' The sibling filter applies only when the map exists and a count above 0 is chosen. A
            ' student passes when it has exactly that many siblings and its situation is "X",
            ' either alone or followed by a space and date, which the appended space makes
            ' testable with one StartsWith.
            If (_dicAlunosIrmaos IsNot Nothing AndAlso Me.cmbNumIrmaos.SelectedItem IsNot Nothing AndAlso CType(Me.cmbNumIrmaos.SelectedValue, Integer) > 0) Then
                If (Not _dicAlunosIrmaos.ContainsKey(dadosAlunoIm.Agenda.IdAluno)) Then Continue For

                Dim numIrmaos = CType(Me.cmbNumIrmaos.SelectedValue, Integer)
                Dim lstIrmaos = _dicAlunosIrmaos(dadosAlunoIm.Agenda.IdAluno)
                If (lstIrmaos.Count = 0 OrElse numIrmaos <> lstIrmaos.Count) Then Continue For

                If (Not (dadosAlunoIm.Situacao & " ").StartsWith("X ")) Then Continue For
            End If

            numero = DGAlunos.Rows.Add(New Object() {dadosAlunoIm.NumProcesso, dadosAlunoIm.Nif, dadosAlunoIm.Nome, dadosAlunoIm.Situacao})
            ' The row keeps a reference to its DadosLista so checkbox clicks update the shared
            ' selection state directly.
            DGAlunos.Rows.Item(numero).Tag = dadosAlunoIm
            DGAlunos.Rows.Item(numero).Cells(dgChkAplicar.Index).Value = dadosAlunoIm.Selecionado
        Next

        ' Moves the select-all checkbox over the apply column header, 6 pixels in from its left
        ' edge.
        PosicionaCtrl(DGAlunos, dgChkAplicar.Index, ChkSelTodos, 6)
    End Sub

    ''' <summary>
    ''' Rebuilds the selected-students grid from every selected entry in DcDados, including students
    ''' hidden by the current filters.
    ''' </summary>
    Private Sub PreencheSel()
        DGAlunosSel.Rows.Clear()

        Dim dadosAluno = (From x In DcDados Where x.Value.Selecionado = True Select x).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        Dim numero As Integer
        For Each NumeroaAluno In dadosAluno.Keys
            Dim Dlinha = dadosAluno(NumeroaAluno)

            numero = DGAlunosSel.Rows.Add(New Object() {Dlinha.NumProcesso, Dlinha.Nif, Dlinha.Nome})
            DGAlunosSel.Rows.Item(numero).Tag = Dlinha
            DGAlunosSel.Rows.Item(numero).Cells(dgchkAlunoSel.Index).Value = Dlinha.Selecionado
        Next
    End Sub

    Private Sub PreencheComboAnoLetivo()
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, _ListaAnosLetivos, SessionHelper.NIFEscola)
    End Sub

    Private Sub txtAluno_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtAluno.EnterKeyDown
        Preenche(LstAgendas)
    End Sub

    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged
        ' Reacts only to user clicks; programmatic changes to the checkbox would otherwise select
        ' or clear every row.
        If Not ChkSelTodos.Focused Then Exit Sub

        ' The grid is hidden while rows are updated and shown again afterwards. Only rows
        ' currently shown, after filtering, are changed.
        DGAlunos.Visible = False
        For Each Lin As Gizmox.WebGUI.Forms.DataGridViewRow In DGAlunos.Rows
            Dim DadosLinha As DadosLista = TryCast(Lin.Tag, DadosLista)

            If DadosLinha Is Nothing Then Continue For

            DadosLinha.Selecionado = ChkSelTodos.Checked
            Lin.Cells(dgChkAplicar.Index).Value = ChkSelTodos.Checked
        Next

        DGAlunos.Visible = True

        PreencheSel()
    End Sub


    Public Sub PreencheAnosCurriculares()
        Dim lstAnosCurriculares = _DcIdAlunoDadosAnoLetivo.Values.Where(Function(z) (Not String.IsNullOrEmpty(z.AnoEscolarDescricao))).Select(Function(x) x.AnoEscolarDescricao).Distinct()

        ' Left-padding with zeros to 9 characters sorts numeric descriptions by value: "9" becomes
        ' "000000009" and comes before "10" as "000000010".
        lstAnosCurriculares = lstAnosCurriculares.OrderBy(Function(y) y.PadLeft(9, "0"c)).ToList()

        For Each anoEscolarDescricao In lstAnosCurriculares
            If anoEscolarDescricao Is Nothing Then Continue For

            ckLstAnos.Items.Add(anoEscolarDescricao)
        Next
    End Sub

    Public Sub PreencheTurmas()
        ' Lists the classes belonging to the checked years; ckLstAnos_ItemCheck clears the list
        ' first so entries are not duplicated.
        Dim lst = _DcIdAlunoDadosAnoLetivo.Values.Where(Function(x) x.AnoEscolarDescricao.IsIn(lstAnos.ToArray())).Select(Function(x) x.Turma).Distinct().ToList()
        For Each turma In lst
            ckLstTurmas.Items.Add(turma)
        Next

        Preenche(Nothing)
    End Sub

    Public Sub PreencheSituacao()
        Dim lst = _DcIdAlunoDadosAnoLetivo.Values.Select(Function(x) x.SituacaoAbr).Distinct().ToList()
        For Each situacao In lst
            ckLstSituacao.Items.Add(situacao)
        Next

        Preenche(Nothing)
    End Sub

    ''' <summary>
    ''' Returns the schedules of rows still checked in the selected grid, skipping rows without a
    ''' DadosLista or schedule.
    ''' </summary>
    Private Function GetAgendasAplicar(idDesconto As Integer) As List(Of Agenda)
        Dim lst = New List(Of Agenda)()

        For Each lin As Gizmox.WebGUI.Forms.DataGridViewRow In DGAlunosSel.Rows
            If CBool(lin.Cells(dgchkAlunoSel.Index).Value) Then
                Dim DadosLin As DadosLista = TryCast(lin.Tag, DadosLista)

                If DadosLin Is Nothing Then Continue For

                Dim agendaLinha = DadosLin.Agenda

                If (agendaLinha Is Nothing) Then Continue For

                lst.Add(agendaLinha)
            End If
        Next

        Return lst
    End Function

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        ' Blocks saving while document generation from schedules is flagged as running elsewhere.
        If (ApplicationHelper.EstaAGerarDocumentoAgenda) Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        If cmbDesconto.SelectedItem Is Nothing Then
            MyMsg.W("Indique o desconto")
            Exit Sub
        End If

        Dim idDesconto As Integer = cmbDesconto.SelectedValue
        Dim desconto = _lstDadosDescontos.FirstOrDefault(Function(x) x.ID = idDesconto)
        If (desconto Is Nothing) Then
            MyMsg.W("Desconto inválido")
            Exit Sub
        End If

        Dim lstAgendasAplicar = GetAgendasAplicar(idDesconto)
        If lstAgendasAplicar.Count = 0 Then
            MyMsg.W("Indique um ou mais alunos para aplicar desconto nas agendas")
            Exit Sub
        End If

        Dim msg = "As agendas serão recalculadas para atualizar os valores. Pretende continuar?"

        ' Processing starts only if the user answers yes to the recalculation warning.
        MyMsg.YN(msg, Sub() callprogressbar(lstAgendasAplicar))
    End Sub

    Private Sub callprogressbar(lstAgendasAplicar As List(Of Agenda))
        _NIFEscola = SessionHelper.NIFEscola
        Dim idUtilizador As String = SessionHelper.PKUtilizador

        ' The discount is read again here because the confirmation callback runs after the click
        ' handler has returned.
        If cmbDesconto.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim idDesconto As Integer = cmbDesconto.SelectedValue

        Dim frmPBar = New FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        ' Executar runs under the progress dialog and Concluiu is called when it finishes; the two
        ' communicate only through _ErroBarraProgresso and _ListaErros.
        frmPBar.Run(Sub() Executar(idUtilizador, "", idDesconto, lstAgendasAplicar, frmPBar), Sub() Concluiu())
        frmPBar.ShowDialog()
    End Sub

    Private Sub Executar(idUtilizador As String, desconto As String, idDesconto As Integer, lstAgendasAplicar As List(Of Agenda), pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        _ListaErros = New List(Of String)()

        Dim serv = New Logs.LogsService()
        Dim numAgendas = lstAgendasAplicar.Count 'calcula o número de agendas
        ' One extra step is reserved for the final report after logging, so with 3 schedules the
        ' bar runs from 0 to 4.
        Dim totalSteps = numAgendas + 1
        pbar.SetMinMaxProgressBar(0, totalSteps)
        pbar.ReportProgress(0)
        Dim x = 0
        Try
            For Each Agenda In lstAgendasAplicar
                ' Schedules from a year other than the combo's are skipped without advancing the
                ' progress count.
                If (Agenda.AnoLetivo <> CInt(CmbAnoLetivo.SelectedValue)) Then
                    Continue For
                End If

                ' Schedules already saved with this discount are left alone; new ones (ID 0) and
                ' those with a different discount are saved first so they get an ID before their
                ' lines are read.
                If (Agenda.ID = 0 OrElse Agenda.IdDesconto <> idDesconto) Then
                    Agenda.IdDesconto = idDesconto
                    Agenda = APIAgenda.SaveAgenda(Agenda, _Utilizador)
                    Dim lstLinhas = APIAgenda.GetLinhasAgendas(Agenda.ID)

                    ' Each distinct plan referenced by the schedule's lines is reapplied to
                    ' recalculate values with the new discount; a schedule with no plans gets one
                    ' call with plan 0 and the other flag set to False.
                    Dim lstIdsPlanos = lstLinhas.FindAll(Function(l) l.IdPlano > 0).Select(Function(l) l.IdPlano).Distinct().ToList()

                    For Each idPlano In lstIdsPlanos
                        Agenda = APIAgenda.AplicarPlano(idPlano, Agenda.IdAluno, Agenda.AnoLetivo, DateTime.Now, Agenda.NIF, False, True, CnnIdent, _Utilizador, DadosAcesso)
                    Next

                    If (lstIdsPlanos.Count = 0) Then
                        Agenda = APIAgenda.AplicarPlano(0, Agenda.IdAluno, Agenda.AnoLetivo, DateTime.Now, Agenda.NIF, False, False, CnnIdent, _Utilizador, DadosAcesso)
                    End If
                End If

                x += 1
                pbar.ReportProgress(x)
            Next

            Dim referencia = String.Format("desconto: {0}, idDesconto: {1}", desconto, idDesconto)
            serv.GravaLogGeneralizado(idUtilizador, "JAplicarProdutosDescontosAlunos->Executar", "Aplicar descontos em agendas", referencia, _Utilizador)

        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString
            serv.GravaLogGeneralizado(idUtilizador, "JAplicarProdutosDescontosAlunos->Executar", "Aplicar descontos em agendas", _ErroBarraProgresso, _Utilizador)
        Finally

        End Try

        If _ListaErros.Count > 0 Then
            serv.GravaLogGeneralizado(idUtilizador, "JAplicarProdutosDescontosAlunos->Executar", "Aplicar produtos em agendas", String.Join(vbCrLf, _ListaErros), _Utilizador)
        End If
        ' Completes the bar even after an error so the dialog can finish and call Concluiu.
        pbar.ReportProgress(totalSteps)
    End Sub

    Private Sub CalculaDesconto()

    End Sub

    Private Sub Concluiu()
        ' An exception takes precedence over collected errors; only a run with neither closes and
        ' disposes the form before raising GravouDados.
        If _ErroBarraProgresso <> "" Then
            Dim arr = New List(Of String) From {_ErroBarraProgresso}
            Dim frm = New JAvisos
            frm.PopulateForm(arr)
            frm.ShowDialog()
        Else
            If _ListaErros.Count > 0 Then
                Dim frm = New JAvisos()
                frm.PopulateForm(_ListaErros)
                frm.ShowDialog()
            Else
                Me.Close()
                Me.Dispose()
                RaiseEvent GravouDados()
            End If
        End If
    End Sub

    ''' <summary>
    ''' PreencheSel runs for clicks on any column, not just the checkbox, so the selected grid is
    ''' always rebuilt.
    ''' </summary>
    Private Sub DGAlunos_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGAlunos.CellContentClick
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = dgChkAplicar.Index Then
            Dim linha As Gizmox.WebGUI.Forms.DataGridViewRow = DGAlunos.Rows.Item(e.RowIndex)

            Dim DadosLinha As DadosLista = TryCast(linha.Tag, DadosLista)

            If DadosLinha Is Nothing Then Exit Sub

            DadosLinha.Selecionado = linha.Cells(dgChkAplicar.Index).Value
        End If
        PreencheSel()
    End Sub

    Private Sub DGAlunosSel_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGAlunosSel.CellContentClick
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = dgchkAlunoSel.Index Then
            Dim linha As Gizmox.WebGUI.Forms.DataGridViewRow = DGAlunosSel.Rows.Item(e.RowIndex)

            Dim DadosLinha As DadosLista = TryCast(linha.Tag, DadosLista)

            If DadosLinha Is Nothing Then Exit Sub

            ' Unchecking a student here removes its row, clears the flag in DcDados and redraws
            ' the main grid so its checkbox there is cleared too, without reloading schedules.
            DadosLinha.Selecionado = CBool(linha.Cells(dgchkAlunoSel.Index).Value)

            If DadosLinha.Selecionado = False Then DGAlunosSel.Rows.Remove(linha)

            DGAlunosSel.Update()

            Preenche(LstAgendas)
        End If
    End Sub

    ''' <summary>
    ''' Checked values of the year, class and situation lists, read by Preenche and PreencheTurmas.
    ''' </summary>
    Private lstAnos As List(Of String) = New List(Of String)
    Private lstTurmas As List(Of String) = New List(Of String)
    Private lstSituacao As List(Of String) = New List(Of String)

    Private Sub ckLstAnos_ItemCheck(objSender As Object, objArgs As Gizmox.WebGUI.Forms.ItemCheckEventArgs) Handles ckLstAnos.ItemCheck
        lstAnos.Clear()
        lstTurmas.Clear()
        ckLstTurmas.Items.Clear()
        If ckLstAnos.CheckedItems.Count <> 0 Then
            For i = 0 To ckLstAnos.CheckedItems.Count - 1
                lstAnos.Add(ckLstAnos.CheckedItems(i).ToString)

            Next

        End If
        ' ItemCheck is raised before the clicked item's state changes in CheckedItems, so the
        ' clicked item is removed and added back only if its new value is Checked.
        Dim itemClicado = ckLstAnos.Items(objArgs.Index).ToString
        lstAnos.Remove(itemClicado)
        If objArgs.NewValue = Gizmox.WebGUI.Forms.CheckState.Checked Then lstAnos.Add(itemClicado)
        ' Changing the years discards the class filter and rebuilds the class list for the new
        ' years, followed by a full reload.
        PreencheTurmas()
    End Sub

    Private Sub ckLstTurmas_ItemCheck(objSender As Object, objArgs As Gizmox.WebGUI.Forms.ItemCheckEventArgs) Handles ckLstTurmas.ItemCheck
        lstTurmas.Clear()
        If ckLstTurmas.CheckedItems.Count <> 0 Then
            For i = 0 To ckLstTurmas.CheckedItems.Count - 1
                lstTurmas.Add(ckLstTurmas.CheckedItems(i).ToString)

            Next

        End If
        Dim itemClicado = ckLstTurmas.Items(objArgs.Index).ToString
        lstTurmas.Remove(itemClicado)
        If objArgs.NewValue = Gizmox.WebGUI.Forms.CheckState.Checked Then lstTurmas.Add(itemClicado)
        ' Reloads with Nothing, so current selections are cleared whenever a class is checked or
        ' unchecked.
        Preenche(Nothing)
    End Sub

    Private Sub JAplicarProdutosDescontosAlunos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' ----- Start "dirty warning" capability.
        dirtyWarning.SetWarningControl(BtGravar)
        ' Dirty tracking is attached on load, with the save button as the warning control.
        dirtyWarning.SetControlsToHandlerWhenDirty(Me)
    End Sub

    Private Sub ckLstSituacao_ItemCheck(objSender As Object, objArgs As Gizmox.WebGUI.Forms.ItemCheckEventArgs) Handles ckLstSituacao.ItemCheck
        lstSituacao.Clear()
        If ckLstSituacao.CheckedItems.Count <> 0 Then
            For i = 0 To ckLstSituacao.CheckedItems.Count - 1
                lstSituacao.Add(ckLstSituacao.CheckedItems(i).ToString)

            Next

        End If
        Dim itemClicado = ckLstSituacao.Items(objArgs.Index).ToString
        lstSituacao.Remove(itemClicado)
        If objArgs.NewValue = Gizmox.WebGUI.Forms.CheckState.Checked Then lstSituacao.Add(itemClicado)
        ' Like the class filter, this reloads schedules and clears selections.
        Preenche(Nothing)
    End Sub


    ''' <summary>
    ''' Places a control at the left edge of a grid column by summing the widths of the visible
    ''' columns before it plus an offset: widths 80 and 120 with offset 6 give Left 206.
    ''' </summary>
    Private Sub PosicionaCtrl(ByVal DgView As Gizmox.WebGUI.Forms.DataGridView, ByVal NumColuna As Integer, ByVal Ctrl As Gizmox.WebGUI.Forms.Control, ByVal offsetX As Integer)
        Dim totalW As Integer = 0

        For i = 0 To NumColuna - 1
            Dim col = DgView.Columns(i)
            If col.Visible Then totalW += col.Width
        Next

        Ctrl.Left = totalW + offsetX
    End Sub

    Private Sub cmbPeriodicidade_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbPeriodicidade.SelectedValueChanged
        ' Ignores value changes made while filling the combo; user changes redraw with the current
        ' list and keep selections.
        If (Not cmbPeriodicidade.Focused) Then Exit Sub
        Preenche(LstAgendas)
    End Sub

    Private Sub cmbNumIrmaos_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNumIrmaos.SelectedValueChanged
        If (Not cmbNumIrmaos.Focused) Then Exit Sub
        ' Loads the sibling map if PreencheComboNumIrmaos never ran; unlike that method, this path
        ' does not prune students whose situation is not "X".
        If (_dicAlunosIrmaos Is Nothing) Then
            _dicAlunosIrmaos = AlunosServ.GetDictAlunosRelacaoIrmaos()
        End If

        Preenche(LstAgendas)
    End Sub
End Class
