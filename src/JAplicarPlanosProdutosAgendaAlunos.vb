' Shows a form where the user ticks students in one grid and applies the chosen payment plan to
' their agendas for that plan's school year. PopulateForm loads the year's agendas and students.
' Preenche builds one selectable entry per student, filters them into DGAlunos, and mirrors the
' ticked ones into DGAlunosSel through PreencheSel. Both grids share their tick state through the
' DadosLista objects in DcDados. Saving confirms, then runs Executar under a progress dialog, and
' Concluiu either shows the error or closes the form and raises GravouDados.
Imports Faturacao.Web.Services
Imports MilaLia.Core.Web
Imports MilaLia.Core.Extensions.Collections
Imports Faturacao.DBASE.Models.Agenda
Imports Gizmox.WebGUI.Forms

Public Class JAplicarPlanosProdutosAgendaAlunos
    Inherits MilaLia.Core.Web.FormBase

#Region "Dados da classe"

    ''' <summary>
    ''' Current plan. Its Id and AnoLetivo are what Executar applies, and it is replaced when
    ''' another plan is picked in cmbPlanos.
    ''' </summary>
    Private Plano As PlanoPagamento = New PlanoPagamento
    Dim DadosAcesso As AcessoServico
    Dim CnnIdent As String
    Dim APIAgenda As DBASE.Services.Agendas.AgendaService
    ''' <summary>
    ''' Agendas of the selected school year, plus placeholder agendas added by
    ''' AcrescentaAlunosAgenda. Preenche reuses this list when only the filters change.
    ''' </summary>
    Private LstAgendas As List(Of Agenda)
    ''' <summary>
    ''' Snapshot of the ticked agendas taken in BtGravar_Click, which Executar later iterates.
    ''' </summary>
    Private LstAgendasAplicar As List(Of Agenda)
    Private AlunosServ As New AlunosService

    ''' <summary>
    ''' Carries an error text from Executar to Concluiu. An empty string means the run ended without
    ''' an exception.
    ''' </summary>
    Private _ErroBarraProgresso As String = ""

    Dim LstPlanos As List(Of PlanoPagamento) = New List(Of PlanoPagamento)

    ''' <summary>
    ''' One entry per student id. Its Selecionado flag is the single tick state read by both grids,
    ''' and it survives refilters until Preenche reloads from the service.
    ''' </summary>
    Private DcDados As Dictionary(Of Integer, DadosLista) = New Dictionary(Of Integer, DadosLista) 'Idaluno, Dados

    ''' <summary>
    ''' Row payload stored in the Tag of rows in both grids, so a change made through either grid
    ''' updates the same object.
    ''' </summary>
    Private Class DadosLista
        Public Property NumProcesso As String
        Public Property Nif As String
        Public Property Nome As String
        Public Property Selecionado As Boolean
        Public Property Agenda As Agenda
        Public Property Situacao As String

        Public Sub New(Agenda As Agenda, Processo As String, Nif As String, Nome As String, Selecionado As Boolean, situacao As String)
            Me.Agenda = Agenda
            Me.NumProcesso = Processo
            Me.Nif = Nif
            Me.Nome = Nome
            Me.Selecionado = Selecionado
            Me.Situacao = situacao
        End Sub
    End Class

#End Region


#Region "Eventos"

    Public Event GravouDados()
    Private ServCli As ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes

    Public Event MudouAnoLetivo(AnoLetivo As Integer)

    ''' <summary>
    ''' Student data of the school year keyed by student id. It supplies names, process numbers,
    ''' situations, years and classes for rows, filters and the check in Executar.
    ''' </summary>
    Private _DcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno) = New Dictionary(Of Integer, DadosAluno)
    Private _NIFEscola As String = ""

    Private IDUtilizador As String = ""
    Private _Utilizador As String = ""
    Private _ListaAnosLetivos As List(Of Integer)

#End Region

#Region "PopulateForm"

    Private dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Sibling lists keyed by student id, loaded lazily. It stays Nothing until
    ''' PreencheComboNumIrmaos or the sibling combo loads it.
    ''' </summary>
    Private _dicAlunosIrmaos As Dictionary(Of Integer, List(Of Integer)) = Nothing

    ''' <summary>
    ''' Dirty warnings stay off while the controls are filled, so the programmatic setup is not
    ''' taken as a user edit. The year combo is set from the plan before Preenche, because Preenche
    ''' reads CmbAnoLetivo.SelectedValue to choose which agendas to load.
    ''' </summary>
    Public Sub PopulateForm(Plano As PlanoPagamento, AnoLetivo As Integer, LstPlanos As List(Of PlanoPagamento), DcIdAlunoDadosAnoLetivo As Dictionary(Of Integer, DadosAluno), ListaAnosLetivos As List(Of Integer))
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)

        CnnIdent = ApplicationHelper.GetCnnStrIdent()

        Me.Plano = Plano
        _ListaAnosLetivos = ListaAnosLetivos
        _DcIdAlunoDadosAnoLetivo = DcIdAlunoDadosAnoLetivo
        _NIFEscola = SessionHelper.NIFEscola

        Dim APIAcessoServ As New API.V1.AcessoAoServico(CnnIdent)
        APIAgenda = New DBASE.Services.Agendas.AgendaService
        ' Reads the access record with id 1. A fresh AcessoServico is used when none comes back,
        ' so ServCli and AplicarPlano never receive Nothing.
        DadosAcesso = APIAcessoServ.[Get](1)
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico

        ServCli = New ExternalServices.WebServiceFaturacao.Clientes.WsFaturacaoClientes(DadosAcesso)

        Me.LstPlanos = LstPlanos
        PreencheComboPlanos()
        cmbPlanos.SelectedValue = Plano.Id

        PreencheComboAnoLetivo()
        CmbAnoLetivo.SelectedValue = Plano.AnoLetivo
        ' The year is locked to the plan's year. Only changing the plan moves it.
        CmbAnoLetivo.Enabled = False

        Preenche()

        AlteraNomesControlos()

        Me.PreencheAnosCurriculares()
        ' PreencheSituacao ends with Preenche(Nothing), so the agenda list is reloaded a second
        ' time here.
        PreencheSituacao()

        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador()

        ' The sibling and periodicity filters are only filled and shown for these users or
        ' schools. Otherwise cmbNumIrmaos stays empty and _dicAlunosIrmaos stays Nothing, so
        ' Preenche skips sibling filtering.
        If SessionHelper.TipoUtilizadorInovar OrElse ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) Then
            PreencheComboNumIrmaos()
            Utils.PreencheComboPeriodicidade(cmbPeriodicidade)
            pnlPeriodo.Visible = True

        End If

        dirtyWarning.SetWarningsToEnableTo(True)

    End Sub

    Private Sub AlteraNomesControlos()
        Dim TxtEntidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgTNif.HeaderText = TxtEntidade
        dgtNifSel.HeaderText = TxtEntidade
    End Sub

    ''' <summary>
    ''' Gives every student of the year who has a valid NIF but no agenda in LstAgendas a
    ''' placeholder Agenda with id 0, so they still appear in the grid. For example, if students 5
    ''' and 7 are in the year data and only 5 has an agenda, an Agenda(0, year, 7, NIF of 7) is
    ''' appended.
    ''' </summary>
    Private Sub AcrescentaAlunosAgenda()

        ' The dictionary values are unused (all 0). It only serves as a set of student ids that
        ' already have an agenda.
        Dim DcIdAlunoAgenda As Dictionary(Of Integer, Integer) = LstAgendas.Select(Function(x) x.IdAluno).Distinct().ToDictionary(Function(x) x, Function(y) 0)
        Dim DcIdAlunoFalta As Dictionary(Of Integer, DadosAluno) = _DcIdAlunoDadosAnoLetivo.Where(Function(x) Not DcIdAlunoAgenda.ContainsKey(x.Key) And Utils.ValidaNIF(x.Value.Nif)).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        Dim AnoLetivo As Integer = CmbAnoLetivo.SelectedValue
        For Each Id As Integer In DcIdAlunoFalta.Keys
            Dim Dados As DadosAluno = DcIdAlunoFalta(Id)
            Dim Novo As New Agenda(0, AnoLetivo, Id, Dados.Nif)
            LstAgendas.Add(Novo)
        Next

    End Sub

    ''' <summary>
    ''' With no list, it reloads the year's agendas, adds placeholders, and starts DcDados afresh,
    ''' which drops all ticks and empties DGAlunosSel through PreencheSel. With a list, it keeps
    ''' DcDados and its ticks and only rebuilds DGAlunos under the current filters.
    ''' </summary>
    Private Sub Preenche(Optional Lst As List(Of Agenda) = Nothing)

        Dim AnoLetivo As Integer = CmbAnoLetivo.SelectedValue

        If Lst Is Nothing Then
            LstAgendas = APIAgenda.GetAgendasAnoLetivo(AnoLetivo)
            Lst = LstAgendas
            'Visto que cada aluno passou a ter várias agendas(uma por cada ano letivo do plano anual, apenas no caso do plano anual passou-se também a obter adenda do(s) ano(s) 2 e 3 do plano) passou a ser possível que a lista de agendas(ou por aluno) não contenha todos e/ou apenas os alunos com um ano letivo ou uma dada categoria.
            'Para solucionar foi adicionada a linha abaixo que garante que caso seja gerada uma tabela ou grelha com estes dados(Como por exemplo nesta grelha de seleção de alunos para aplicar agendas aparece, caso o aluno não tenha agenda em algum dos anos letivos que apareça numa dada tabela/grelha é gerada uma agenda acrescentagemAgendas correspondente a esse aluno no dado ano letivo para garantir que esses alunos em questão sejam acrescentados à lista 
            AcrescentaAlunosAgenda()
            '------------------------------
            DcDados = New Dictionary(Of Integer, DadosLista)
            PreencheSel()
        End If

        DGAlunos.Rows.Clear()

        Dim Filtro As String = txtAluno.Text.ToUpper

        ' The text is also split on spaces so that several process numbers can be matched exactly.
        ' For the filter "12 15", the tokens {"12","15"} match processes 12 and 15, while the
        ' whole text "12 15" is tried as a name substring and as a process prefix.
        Dim Alunos() As String = Filtro.Split(" ")
        Dim LstFiltros As New HashSet(Of String)
        For Each Aluno As String In Alunos
            LstFiltros.Add(Aluno.Trim)
        Next

        Dim Periodicidade As Integer

        For Each Agenda As Agenda In Lst

            ' Agendas without a student or without a usable NIF never become rows.
            If Agenda.IdAluno = 0 OrElse String.IsNullOrEmpty(Agenda.NIF) OrElse Agenda.NIF = "0" Then Continue For

            Dim Nome As String = ""
            Dim Processo As String = ""
            Dim Situacao As String = ""
            Dim Nif As String = ""
            If _DcIdAlunoDadosAnoLetivo.ContainsKey(Agenda.IdAluno) Then
                Dim OAluno As DadosAluno = _DcIdAlunoDadosAnoLetivo(Agenda.IdAluno)
                Nome = OAluno.Nome
                Processo = OAluno.NumProcesso.ToString()
                Situacao = OAluno.SituacaoAbr
                ' The date is only appended when present and not the default Date value. The
                ' result is the abbreviation, a space, then dd-MM-yyyy.
                If OAluno.DataSituacao.HasValue AndAlso OAluno.DataSituacao.Value <> Nothing Then
                    Situacao &= " " & OAluno.DataSituacao.Value.ToString("dd-MM-yyyy")
                End If
                Nif = OAluno.Nif
            End If

            ' Only the first agenda met for a student is kept, and existing entries keep their
            ' Selecionado flag. The NIF column shows the agenda's NIF.
            If Not DcDados.ContainsKey(Agenda.IdAluno) Then DcDados.Add(Agenda.IdAluno, New DadosLista(Agenda, Processo, Agenda.NIF, Nome, False, Situacao))
        Next

        ' Rebuilds DcDados from the pairs sorted by Nome. The grids take their row order from
        ' enumerating this rebuilt dictionary.
        DcDados = DcDados.OrderBy(Function(x) x.Value.Nome).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        ' An empty filter matches everyone, because every name contains the empty string. A
        ' student absent from the year data has an empty name and process number and matches only
        ' under that empty filter.
        Dim LstFiltrada As List(Of DadosLista) = DcDados.Where(Function(x) (x.Value.Nome.ToUpper.Contains(Filtro) OrElse x.Value.NumProcesso.StartsWith(Filtro)) OrElse LstFiltros.Contains(x.Value.NumProcesso)).Select(Function(x) x.Value).ToList()

        ' When any year, class or situation is ticked, the text-filtered list is narrowed by process
        ' number.
        If lstAnos.Any OrElse lstTurmas.Any() OrElse lstSituacao.Any() Then
            ' Each ticked list narrows the year's students independently. The result is reduced to
            ' process numbers, and only rows whose process number is among them survive, so the
            ' criteria combine as AND across lists and OR within a list.
            Dim LstDadosAlunos As IEnumerable(Of DadosAluno) = _DcIdAlunoDadosAnoLetivo.Values.Select(Function(x) x)
            If lstAnos.Any Then LstDadosAlunos = LstDadosAlunos.Where(Function(x) x.AnoEscolarDescricao.IsIn(lstAnos.ToArray()))
            If lstTurmas.Any Then LstDadosAlunos = LstDadosAlunos.Where(Function(x) x.Turma.IsIn(lstTurmas.ToArray()))
            If lstSituacao.Any Then LstDadosAlunos = LstDadosAlunos.Where(Function(x) x.SituacaoAbr.IsIn(lstSituacao.ToArray()))
            Dim LstProcessos As List(Of String) = LstDadosAlunos.Select(Function(x) x.NumProcesso.ToString()).Distinct().ToList()
            LstFiltrada = LstFiltrada.Where(Function(x) x.NumProcesso.IsIn(LstProcessos.ToArray())).ToList()
        End If


        Dim Index As Integer = 0

        Periodicidade = cmbPeriodicidade.SelectedValue
        ' A periodicity of 0 (or no selection) leaves the list untouched. Otherwise only entries
        ' whose kept agenda has that periodicity remain.
        If Periodicidade > 0 Then
            LstFiltrada = LstFiltrada.FindAll(Function(x) x.Agenda.Periodicidade = Periodicidade)
        End If

        For Each Dados As DadosLista In LstFiltrada


            'Acrescentada verificação de se existe ao aluno associada uma lista de irmãos
            If _dicAlunosIrmaos IsNot Nothing AndAlso cmbNumIrmaos.SelectedItem IsNot Nothing AndAlso CInt(cmbNumIrmaos.SelectedValue) > 0 Then
                'Se para alguma razão não existir associado ao aluno em causa uma lista de irmãos não é feita a apresentação da linha do aluno em causa
                If Not _dicAlunosIrmaos.ContainsKey(Dados.Agenda.IdAluno) Then
                    Continue For
                End If
                Dim NumIrmaosSelecionado As Integer = cmbNumIrmaos.SelectedValue
                Dim lstIdAlunoIrmaos As List(Of Integer) = _dicAlunosIrmaos(Dados.Agenda.IdAluno)
                'Caso a lista de irmãos associadas ao aluno for inferior ou superior ao número de irmãos selecionado não é apresentado o aluno associado 
                If lstIdAlunoIrmaos.Count = 0 OrElse NumIrmaosSelecionado <> lstIdAlunoIrmaos.Count Then
                    Continue For
                End If
                ' Situacao may have a date appended, so under a sibling count the student's
                ' situation abbreviation must be exactly "X".
                If Not _DcIdAlunoDadosAnoLetivo.ContainsKey(Dados.Agenda.IdAluno) OrElse _DcIdAlunoDadosAnoLetivo(Dados.Agenda.IdAluno).SituacaoAbr <> "X" Then
                    Continue For
                End If

                ' Both branches add the row the same way: the DadosLista goes in the Tag, and the
                ' tick cell mirrors Selecionado.
                Index = DGAlunos.Rows.Add(Dados.NumProcesso, Dados.Nif, Dados.Nome, Dados.Situacao)
                DGAlunos.Rows(Index).Tag = Dados
                DGAlunos.Rows(Index).Cells(dgChkAplicar.Index).Value = Dados.Selecionado
            Else


                Index = DGAlunos.Rows.Add(Dados.NumProcesso, Dados.Nif, Dados.Nome, Dados.Situacao)
                DGAlunos.Rows(Index).Tag = Dados
                DGAlunos.Rows(Index).Cells(dgChkAplicar.Index).Value = Dados.Selecionado
            End If
        Next

        ' Keeps the select-all checkbox aligned over the tick column after the rows change.
        PosicionaCtrl(DGAlunos, dgChkAplicar.Index, ChkSelTodos, 6)

    End Sub

    ''' <summary>
    ''' Places Ctrl at the summed width of the visible columns left of NumColuna, plus offsetX. For
    ''' example, visible widths of 80 and 120 before the column with an offset of 6 give Left = 206.
    ''' Hidden columns add nothing.
    ''' </summary>
    Private Sub PosicionaCtrl(DgView As DataGridView, NumColuna As Integer, Ctrl As Control, offsetX As Integer)
        Dim newX As Integer = 0
        Dim iColumn As Integer
        For iColumn = 0 To NumColuna - 1
            Dim column As DataGridViewColumn = CType(DgView.Columns(iColumn), DataGridViewColumn)
            If column.Visible Then
                newX = newX + column.Width
            End If
        Next
        Ctrl.Left = newX + offsetX
    End Sub

#End Region

#Region "PreencheSel"

    ''' <summary>
    ''' Rebuilds the selected grid from every DcDados entry whose Selecionado is true, including
    ''' students hidden by the current filters in DGAlunos.
    ''' </summary>
    Private Sub PreencheSel()
        DGAlunosSel.Rows.Clear()

        Dim Dc As Dictionary(Of Integer, DadosLista) = (From v In DcDados Where v.Value.Selecionado).ToDictionary(Function(x) x.Key, Function(y) y.Value)
        For Each IdAluno As Integer In Dc.Keys
            Dim Item As DadosLista = Dc(IdAluno)
            Dim i As Integer = DGAlunosSel.Rows.Add(Item.NumProcesso, Item.Nif, Item.Nome)
            DGAlunosSel.Rows(i).Tag = Item
            DGAlunosSel.Rows(i).Cells(dgchkAlunoSel.Index).Value = Item.Selecionado
        Next

    End Sub

#End Region

#Region "PreencheCombo"

    ''' <summary>
    ''' Each plan is listed as "year - name", with the plan Id as the value, so PopulateForm and
    ''' cmbPlanos_SelectedValueChanged can select by Id.
    ''' </summary>
    Private Sub PreencheComboPlanos()
        Dim Dt As DataTable = New DataTable
        Dt.Columns.Add("ID", GetType(Integer))
        Dt.Columns.Add("Descricao", GetType(String))
        Dt.AcceptChanges()

        For Each Item As PlanoPagamento In LstPlanos
            Dt.Rows.Add(Item.Id, Item.AnoLetivo & " - " & Item.Nome)
        Next

        Dt.AcceptChanges()

        cmbPlanos.DataSource = Dt
        cmbPlanos.DisplayMember = "Descricao"
        cmbPlanos.ValueMember = "ID"
    End Sub

    Private Sub PreencheComboAnoLetivo()
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, _ListaAnosLetivos, SessionHelper.NIFEscola)
    End Sub

#End Region

#Region "Eventos dos Controlos"

    Private Sub txtAluno_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtAluno.EnterKeyDown
        ' Refilters the loaded list without reloading, so ticks are kept.
        Preenche(LstAgendas)
    End Sub

    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged

        ' The Focused check limits the handler to changes made by the user on the checkbox.
        If Not ChkSelTodos.Focused Then Exit Sub

        DGAlunos.Visible = False
        ' Only rows currently shown in DGAlunos are ticked or unticked. Students hidden by the
        ' filters keep their previous state.
        For Each Row As DataGridViewRow In DGAlunos.Rows
            Dim DadosLista As DadosLista = TryCast(Row.Tag, DadosLista)
            If DadosLista Is Nothing Then Continue For
            DadosLista.Selecionado = ChkSelTodos.Checked
            Row.Cells(dgChkAplicar.Index).Value = ChkSelTodos.Checked
        Next
        DGAlunos.Visible = True

        PreencheSel()

    End Sub

#End Region

#Region "Eventos Botões"

    Public Sub PreencheAnosCurriculares()
        ' Padding to 9 characters with zeros orders numeric descriptions by value, so "2"
        ' ("000000002") sorts before "10" ("000000010").
        Dim Lst As List(Of String) = _DcIdAlunoDadosAnoLetivo.Values.Where(Function(z) Not String.IsNullOrEmpty(z.AnoEscolarDescricao)).Select(Function(x) x.AnoEscolarDescricao).Distinct.OrderBy(Function(y) y.PadLeft(9, "0"c)).ToList
        For Each Ano As String In Lst
            If Ano Is Nothing Then Continue For
            ckLstAnos.Items.Add(Ano)
        Next
    End Sub

    ''' <summary>
    ''' Lists the classes of the students in the ticked years. This method does not clear
    ''' ckLstTurmas; ckLstAnos_ItemCheck clears it before calling here.
    ''' </summary>
    Public Sub PreencheTurmas()
        Dim Lst As List(Of String) = _DcIdAlunoDadosAnoLetivo.Values.Where(Function(x) x.AnoEscolarDescricao.IsIn(lstAnos.ToArray())).Select(Function(y) y.Turma).Distinct.ToList
        For Each Turma As String In Lst
            ckLstTurmas.Items.Add(Turma)
        Next
        ' Reloading with Nothing resets DcDados, so changing the ticked years also clears every
        ' tick.
        Preenche(Nothing)
    End Sub

    Public Sub PreencheSituacao()
        ' Fills the situation list with each distinct abbreviation of the year's students, without
        ' the date that the grid may append.
        Dim Lst As List(Of String) = _DcIdAlunoDadosAnoLetivo.Values.Select(Function(y) y.SituacaoAbr).Distinct.ToList
        For Each Situacao As String In Lst
            ckLstSituacao.Items.Add(Situacao)
        Next
        Preenche(Nothing)
    End Sub


    ''' <summary>
    ''' Takes the agendas from the ticked rows of the selected grid. For students with no agenda,
    ''' these are the placeholder agendas with id 0 from AcrescentaAlunosAgenda.
    ''' </summary>
    Private Function GetAgendasAplicar() As List(Of Agenda)
        Dim Lst As New List(Of Agenda)

        For Each Row As DataGridViewRow In DGAlunosSel.Rows
            If Not CBool(Row.Cells(dgchkAlunoSel.Index).Value) Then Continue For
            Dim DadosLista As DadosLista = TryCast(Row.Tag, DadosLista)
            If DadosLista Is Nothing Then Continue For
            Dim Aluno As Agenda = DadosLista.Agenda
            If Aluno Is Nothing Then Continue For
            Lst.Add(Aluno)
        Next

        Return Lst
    End Function

    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        ' Stops early while a document generation for agendas is reported as running.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        LstAgendasAplicar = GetAgendasAplicar()
        If LstAgendasAplicar.Count = 0 Then
            MyMsg.W("Indique um ou mais alunos para aplicar agenda")
            Exit Sub
        End If

        Dim Msg As String = String.Format("O plano {0} vai ser adicionado à agenda de {1} aluno(s). Pretende continuar?", cmbPlanos.Text, LstAgendasAplicar.Count)
        ' Work only starts through the callback when the user answers yes to the confirmation.
        MyMsg.YN(Msg, Sub() callprogressbar())
    End Sub

    Private Sub callprogressbar()
        _NIFEscola = SessionHelper.NIFEscola
        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        ' Executar is the work reported on the bar, and Concluiu runs after it.
        pbar.Run(Sub() Executar(pbar), Sub() Concluiu())
        pbar.ShowDialog()
    End Sub

    Private Sub Executar(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        ' The extra step beyond one per agenda is the final report in Finally, which fills the bar
        ' even when agendas were skipped or an exception stopped the loop.
        Dim MaxProgress As Integer = LstAgendasAplicar.Count + 1
        pbar.SetMinMaxProgressBar(0, MaxProgress)
        pbar.ReportProgress(0)

        Dim ListaAgendasGeradas As New List(Of Integer)


        Try
            Dim Contador As Integer = 0

            For Each Agenda As Agenda In LstAgendasAplicar

                ' An agenda is skipped when its year differs from the plan's year or its student
                ' is not in the year data. Skipped agendas do not advance Contador.
                If Not Agenda.AnoLetivo = Plano.AnoLetivo Then Continue For
                If Not _DcIdAlunoDadosAnoLetivo.ContainsKey(Agenda.IdAluno) Then Continue For

                APIAgenda.AplicarPlano(Plano.Id, Agenda.IdAluno, Agenda.AnoLetivo, Date.Now, Agenda.NIF, False, False, CnnIdent, _Utilizador, DadosAcesso)
                'Acrescentada a adição à lista de logs

                ListaAgendasGeradas.Add(Agenda.IdAluno)


                Contador += 1
                pbar.ReportProgress(Contador)
            Next

            ' The log is written only after the loop finishes without an exception, and only when
            ' at least one plan was applied. Plans already applied before an exception are not
            ' logged.
            If ListaAgendasGeradas.Count > 0 Then
                Dim logServ As New Logs.LogsService
                logServ.GravaLogAplicarPlano(Plano.Id, IDUtilizador, "JAplicarPlanosProdutosAgendaAlunos ()=> Executar", ListaAgendasGeradas, _Utilizador)
            End If

        Catch ex As Exception
            ' The message and stack trace are kept for Concluiu instead of being thrown. That way
            ' the progress dialog still reaches its end.
            _ErroBarraProgresso = ex.Message.ToString + vbNewLine + vbNewLine + ex.StackTrace.ToString
        Finally
            pbar.ReportProgress(MaxProgress)
        End Try
    End Sub


    Private Sub Concluiu()
        ' On error the form stays open with its selections, and the message is shown in JAvisos.
        ' Only a clean run closes the form and raises GravouDados.
        If _ErroBarraProgresso <> "" Then
            Dim form As New JAvisos()
            form.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            form.ShowDialog()
        Else
            Me.Close()
            Me.Dispose()

            RaiseEvent GravouDados()
        End If
    End Sub

    Private Sub cmbPlanos_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbPlanos.SelectedValueChanged
        ' The handler only reacts to a choice made by the user, not to the selection set in
        ' PopulateForm.
        If Not cmbPlanos.Focused Then Exit Sub
        Dim IdPlano As Integer = cmbPlanos.SelectedValue
        Dim Novo As PlanoPagamento = LstPlanos.Find(Function(x) x.Id = IdPlano)
        ' An Id not found in LstPlanos keeps the previous plan. Either way the year follows the
        ' plan and the list is reloaded, which clears all ticks.
        If Not Novo Is Nothing Then Plano = Novo

        CmbAnoLetivo.SelectedValue = Plano.AnoLetivo
        Preenche()
    End Sub

    Private Sub DGAlunos_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGAlunos.CellContentClick
        ' Header clicks (row index below 0) are ignored.
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = dgChkAplicar.Index Then
            Dim Row As DataGridViewRow = DGAlunos.Rows(e.RowIndex)
            Dim DadosLista As DadosLista = TryCast(Row.Tag, DadosLista)
            If DadosLista Is Nothing Then Exit Sub
            ' The cell value is copied into the shared DadosLista, so the selected grid rebuilt
            ' below reflects the click.
            DadosLista.Selecionado = Row.Cells(dgChkAplicar.Index).Value
            dirtyWarning.SetWarningsToEnableTo(True)
        End If

        ' PreencheSel runs for a click on any cell of a data row, not only on the tick column.
        PreencheSel()
    End Sub

    Private Sub DGAlunosSel_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGAlunosSel.CellContentClick
        If e.RowIndex < 0 Then Exit Sub

        If e.ColumnIndex = dgchkAlunoSel.Index Then
            Dim Row As DataGridViewRow = DGAlunosSel.Rows(e.RowIndex)
            Dim DadosLista As DadosLista = TryCast(Row.Tag, DadosLista)
            If DadosLista Is Nothing Then Exit Sub
            DadosLista.Selecionado = Row.Cells(dgchkAlunoSel.Index).Value
            ' Unticking in the selected grid removes the row there. The main grid is then redrawn
            ' from the kept DcDados, so the student shows unticked in it too.
            If Not DadosLista.Selecionado Then
                DGAlunosSel.Rows.Remove(Row)
            End If
            DGAlunosSel.Update()
            Preenche(LstAgendas)
        End If
    End Sub

#End Region


#Region "Filtro"

    ''' <summary>
    ''' Values ticked in the year, class and situation lists. Preenche narrows rows by them, and an
    ''' empty list means no narrowing.
    ''' </summary>
    Private lstAnos As New List(Of String)()
    Private lstTurmas As New List(Of String)()
    Private lstSituacao As New List(Of String)()

    Private Sub ckLstAnos_ItemCheck(objSender As Object, objArgs As Gizmox.WebGUI.Forms.ItemCheckEventArgs) Handles ckLstAnos.ItemCheck
        lstAnos.Clear()
        lstTurmas.Clear()
        ckLstTurmas.Items.Clear()
        ' The clicked item is taken from NewValue and skipped in the loop, so its state read from
        ' GetItemCheckState is never used. The other items are read as they stand.
        If objArgs.NewValue = CheckState.Checked Then
            lstAnos.Add(DirectCast(ckLstAnos.Items(objArgs.Index), Object).ToString())
        End If

        For i As Integer = 0 To ckLstAnos.Items.Count - 1

            If i = objArgs.Index Then
                Continue For
            End If

            Dim itemCheckState As CheckState = ckLstAnos.GetItemCheckState(i)
            If itemCheckState = CheckState.Checked Then
                lstAnos.Add(DirectCast(ckLstAnos.Items(i), Object).ToString())
            End If

        Next
        ' Class ticks were cleared above because the class list is rebuilt for the new years.
        PreencheTurmas()
    End Sub

    Private Sub ckLstTurmas_ItemCheck(objSender As Object, objArgs As Gizmox.WebGUI.Forms.ItemCheckEventArgs) Handles ckLstTurmas.ItemCheck
        lstTurmas.Clear()

        If objArgs.NewValue = CheckState.Checked Then
            lstTurmas.Add(DirectCast(ckLstTurmas.Items(objArgs.Index), Object).ToString())
        End If

        For i As Integer = 0 To ckLstTurmas.Items.Count - 1

            If i = objArgs.Index Then
                Continue For
            End If

            Dim itemCheckState As CheckState = ckLstTurmas.GetItemCheckState(i)
            If itemCheckState = CheckState.Checked Then
                lstTurmas.Add(DirectCast(ckLstTurmas.Items(i), Object).ToString())
            End If

        Next
        ' Preenche with no list reloads and clears ticks. The situation handler below does the
        ' same.
        Preenche()
    End Sub

    Private Sub ckLstSituacao_ItemCheck(objSender As Object, objArgs As Gizmox.WebGUI.Forms.ItemCheckEventArgs) Handles ckLstSituacao.ItemCheck
        lstSituacao.Clear()

        If objArgs.NewValue = CheckState.Checked Then
            lstSituacao.Add(DirectCast(ckLstSituacao.Items(objArgs.Index), Object).ToString())
        End If

        For i As Integer = 0 To ckLstSituacao.Items.Count - 1

            If i = objArgs.Index Then
                Continue For
            End If

            Dim itemCheckState As CheckState = ckLstSituacao.GetItemCheckState(i)
            If itemCheckState = CheckState.Checked Then
                lstSituacao.Add(DirectCast(ckLstSituacao.Items(i), Object).ToString())
            End If

        Next
        Preenche()

    End Sub
#End Region

#Region "Load"
    Private Sub JAplicarPlanosProdutosAgendaAlunos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Impedir que o botão gravar altere a página sem ter confirmação prévia
        dirtyWarning.SetWarningControl(BtGravar)

        ' Pode definir se o aviso se deve ativar ao alterar um campo (o default é clicar na tabulação)
        dirtyWarning.SetControlsToHandlerWhenDirty({DGAlunos})
    End Sub

    Private Sub cmbNumIrmaos_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNumIrmaos.SelectedValueChanged
        ' On a user choice, the sibling data is loaded if needed and the loaded list is refiltered
        ' with ticks kept.
        If Not cmbNumIrmaos.Focused Then Exit Sub
        If (_dicAlunosIrmaos Is Nothing) Then
            _dicAlunosIrmaos = AlunosServ.GetDictAlunosRelacaoIrmaos()
        End If
        Preenche(LstAgendas)
    End Sub

    ''' <summary>
    ''' Loads the sibling lists once. It drops students in the year data whose situation
    ''' abbreviation is not "X", and removes those students from every remaining list. Students
    ''' absent from the year data are left as loaded.
    ''' </summary>
    Private Sub PreencheComboNumIrmaos()
        If (_dicAlunosIrmaos Is Nothing) Then
            _dicAlunosIrmaos = AlunosServ.GetDictAlunosRelacaoIrmaos()
            Dim ListaRemover As New HashSet(Of Integer)
            'Adicionada verificação da situação do aluno 
            For Each idAluno As Integer In _DcIdAlunoDadosAnoLetivo.Keys
                If Not _dicAlunosIrmaos.ContainsKey(idAluno) Then
                    Continue For
                End If
                Dim Aluno = _DcIdAlunoDadosAnoLetivo(idAluno)
                If Aluno.SituacaoAbr <> "X" Then
                    _dicAlunosIrmaos.Remove(idAluno)
                    ListaRemover.Add(idAluno)
                End If
            Next
            'Removido aluno irmãos associados a este aluno, caso estes tenham sido removidos por terem a situação inativa/outra
            If ListaRemover.Count > 0 Then
                For Each idAluno As Integer In _dicAlunosIrmaos.Keys
                    Dim lstIrmaos As List(Of Integer) = _dicAlunosIrmaos(idAluno)
                    lstIrmaos.RemoveAll(Function(x) ListaRemover.Contains(x))
                Next

            End If
        End If
        Dim Dt As DataTable = New DataTable
        Dt.Columns.Add("ID", GetType(Integer))
        Dt.Columns.Add("Descricao", GetType(String))
        Dt.AcceptChanges()
        Dt.Rows.Add(0, "Todos")

        Dim lstNumIrmaos As New List(Of Integer)
        ' Collects each distinct non-zero list length. Students with empty lists add no option.
        For Each idAluno As Integer In _dicAlunosIrmaos.Keys
            Dim lstIrmaos As List(Of Integer) = _dicAlunosIrmaos(idAluno)
            Dim NumIrmaos As Integer = lstIrmaos.Count

            If NumIrmaos = 0 Then
                Continue For
            End If
            If lstNumIrmaos.Contains(NumIrmaos) Then
                Continue For
            End If
            lstNumIrmaos.Add(NumIrmaos)
        Next
        lstNumIrmaos = lstNumIrmaos.OrderBy(Function(x) x).ToList()
        For Each idIrmaos As Integer In lstNumIrmaos
            Dt.Rows.Add(idIrmaos, idIrmaos + 1)
        Next


        Dt.AcceptChanges()

        cmbNumIrmaos.DataSource = Dt
        cmbNumIrmaos.DisplayMember = "Descricao"
        cmbNumIrmaos.ValueMember = "ID"

    End Sub



    Private Sub cmbPeriodicidade_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbPeriodicidade.SelectedValueChanged
        ' Like the other combos, only a user choice refilters, keeping the loaded list and ticks.
        If Not cmbPeriodicidade.Focused Then Exit Sub
        Preenche(LstAgendas)
    End Sub
#End Region
End Class
