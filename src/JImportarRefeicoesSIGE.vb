' Loads meal lines from ProdutosService for chosen months or a date range, lets the user filter
' them by school year and class, tick rows, and save the ticked lines into the students' payment
' agendas. PopulateForm sets the form up. btSincronizar_Click validates the inputs and starts
' ExecutarCarregarDados under a progress bar, and ConcluiuCarregarDados then fills the filter
' combos and the grid. Saving runs BtGravar_Click, DadosValidos, a confirmation,
' ExecutarGravarDados and ConcluiuGravarDados. Each worker talks to its completion callback only
' through fields: _DcIdAlunoAgendas, _ErroBarraProgresso and _LstErrosGravar.
Imports Faturacao.ExternalServices.Domain
Imports Gizmox.WebGUI.Forms

Public Class JImportarRefeicoesSIGE
    ''' <summary>
    ''' Integer key mapped to that key's agenda lines; replaced as a whole by each load and read by
    ''' FiltraDados and both combo fillers.
    ''' </summary>
    Private _DcIdAlunoAgendas As New Dictionary(Of Integer, List(Of AgendaAlunoLinha))
    Dim ServProd As New ProdutosService
    ''' <summary>
    ''' Empty means success; every worker resets it at the start, and its completion callback tests
    ''' it to choose between showing the error and continuing.
    ''' </summary>
    Private _ErroBarraProgresso As String = ""
    Private _Utilizador As String = ""
    Private _IDUtilizador As String = ""
    Private _AnoLetivo As Integer
    ''' <summary>
    ''' Supplied by the caller through PopulateForm and only forwarded to the service on each load.
    ''' </summary>
    Private _DcIdAlunos As Dictionary(Of Integer, DadosAluno)
    ''' <summary>
    ''' Raised after a save that threw no exception, and only once the form has already been closed
    ''' and disposed.
    ''' </summary>
    Event GravouDados()
    ''' <summary>
    ''' Messages returned by SaveRefeicoes, shown to the user before the form closes.
    ''' </summary>
    Private _LstErrosGravar As New List(Of String)

    ''' <summary>
    ''' Must run before the form is used, since loading and the save confirmation both read
    ''' _AnoLetivo; for example 2024 is shown as "2024/2025".
    ''' </summary>
    Public Sub PopulateForm(AnoLetivo As Integer, DcIdAlunos As Dictionary(Of Integer, DadosAluno))
        _AnoLetivo = AnoLetivo
        _DcIdAlunos = DcIdAlunos
        txtAnoLetivo.Text = AnoLetivo & "/" & AnoLetivo + 1

        PreencheComboAnoSige()
        PreencheMeses()
        CheckVisibilidadeDatas()

        '--- carregar opção sincronizar com base em refeições marcadas
        Dim ApServ As Faturacao.API.V1.AcessoAoServico = New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        ' Consumed meals stay the default when the settings row is missing.
        rbConsumidas.Checked = True
        Dim AcessoServico = ApServ.Get(1) 'tem apenas uma linha
        If AcessoServico IsNot Nothing Then
            If AcessoServico.SincRefeiMarcadasSIGE Then
                rbMarcadas.Checked = True
                rbConsumidas.Checked = False
            Else
                rbMarcadas.Checked = False
                rbConsumidas.Checked = True
            End If
        End If
        '--- LOG ---
        Dim la As Logs.LogsService = New Logs.LogsService()
        Dim DALogs = la.GetSincRefeicoesSIGE

        lblLOG.Text = ""
        If DALogs IsNot Nothing AndAlso DALogs.Count > 0 Then
            ' Sorting newest first makes FirstOrDefault the latest sync log entry.
            DALogs = DALogs.OrderByDescending(Function(x) x.CreatedOn).ToList
            Dim u = DALogs.FirstOrDefault
            lblLOG.Text = "Ultima gravação : " & u.CreatedOn.ToString("dd-MM-yyyy HH:mm:ss")
        End If

        dgtRefMulta.Visible = True 'nao se aplica mas vai inibir que apareça a coluna a primera vez que por ex. abre o form do aluno, q que depois iria mudar

    End Sub
    ''' <summary>
    ''' Stores the user name and ID in fields, hands the worker and the completion callback to the
    ''' progress form, then shows it modally.
    ''' </summary>
    Private Sub callprogressbarCarregarDados(lstMesesSel As List(Of Integer), p As PeriodoDatas, anocivil As Integer)
        _Utilizador = Utils.DaNomeUtilizador()
        _IDUtilizador = SessionHelper.PKUtilizador.ToString
        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        pbar.Run(Sub() ExecutarCarregarDados(lstMesesSel, p, anocivil, pbar), Sub() ConcluiuCarregarDados())
        pbar.ShowDialog()
    End Sub
    ''' <summary>
    ''' Returns the ID column of each checked month row, i.e. month numbers 1–12 as built by
    ''' PreencheMeses.
    ''' </summary>
    Private Function GetLstMesesSel() As List(Of Integer)
        Dim lstMesesSel As New List(Of Integer)
        For Each l In chkListaMeses.CheckedItems
            Dim drv = TryCast(l, System.Data.DataRowView)
            Dim valTexto = drv("Valor")
            Dim valID As Integer = CInt(drv("ID"))
            lstMesesSel.Add(valID)
        Next
        Return lstMesesSel
    End Function
    ''' <summary>
    ''' Reports a two-step bar. Any non-empty Message from the service is treated as an error, even
    ''' when Dados was also returned. An exception stores its full ToString text, stack trace
    ''' included. Finally always moves the bar to the last step.
    ''' </summary>
    Private Sub ExecutarCarregarDados(lstMesSel As List(Of Integer), periodo As PeriodoDatas, anocivil As Integer, pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        Dim _totalsteps As Integer = 1 + 1
        pbar.SetMinMaxProgressBar(0, _totalsteps)
        pbar.ReportProgress(1)
        Try
            Dim resp = ServProd.GetRefeicoesConsumidasSIGE_Agendas(lstMesSel, _AnoLetivo, _DcIdAlunos, anocivil, periodo)
            _DcIdAlunoAgendas = resp.Dados
            _ErroBarraProgresso = resp.Message
        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString
        Finally
            pbar.ReportProgress(_totalsteps)
        End Try
    End Sub
    ''' <summary>
    ''' On error the grid and combos are not rebuilt, even though _DcIdAlunoAgendas may already hold
    ''' new data. On success the combos are rebuilt with no selection, so the first FiltraDados call
    ''' returns every loaded line.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()
        If _ErroBarraProgresso <> "" Then
            Dim f As New JAvisos()
            f.PopulateForm(New List(Of String) From {_ErroBarraProgresso})
            f.ShowDialog()
        Else
            PreencheComboAnoEscolar()
            PreencheComboTurmas()
            Dim Lst = FiltraDados(_DcIdAlunoAgendas)
            PreencheGrid(Lst)
        End If
    End Sub
    ''' <summary>
    ''' Month IDs 1 to 12 paired with Utils.NomeDoMes names; GetLstMesesSel reads the IDs back.
    ''' </summary>
    Private Sub PreencheMeses()
        Dim dt = New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Valor", GetType(String))
        dt.AcceptChanges()
        For i As Integer = 1 To 12
            dt.Rows.Add(i, Utils.NomeDoMes(i))
        Next
        dt.AcceptChanges()

        chkListaMeses.DataSource = dt
        chkListaMeses.DisplayMember = "Valor"
        chkListaMeses.ValueMember = "ID"
        chkListaMeses.SelectedItem = Nothing
    End Sub
    ''' <summary>
    ''' Offers the previous, current and next calendar year, with the current year preselected; in
    ''' 2024 that gives 2023, 2024 and 2025, with 2024 selected.
    ''' </summary>
    Private Sub PreencheComboAnoSige()
        Dim dt = New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Valor", GetType(String))
        dt.AcceptChanges()
        Dim anoatual = Today.Year
        Dim AnoFinal As Integer = anoatual - 1
        Dim AnoFinal2 As Integer = anoatual + 1
        For i As Integer = AnoFinal To AnoFinal2
            dt.Rows.Add(i, i)
        Next
        dt.AcceptChanges()
        cmbAnoSIGE.DataSource = dt
        cmbAnoSIGE.DisplayMember = "Valor"
        cmbAnoSIGE.ValueMember = "ID"
        cmbAnoSIGE.SelectedValue = anoatual
    End Sub
    Private Function FiltraDados(Dc As Dictionary(Of Integer, List(Of AgendaAlunoLinha))) As List(Of AgendaAlunoLinha)

        Dim Lt = Dc.SelectMany(Function(x) x.Value).ToList

        '---- Turmas ----
        Dim AnoEscolar As String = ""
        Dim Turma As String = ""

        If cmbAno.SelectedItem IsNot Nothing Then
            AnoEscolar = cmbAno.SelectedValue
        End If
        If cmbTurma.SelectedItem IsNot Nothing Then
            Turma = cmbTurma.SelectedValue
        End If
        If Turma <> "" Then
            Lt = Lt.FindAll(Function(x) x.Turma = Turma)
        End If
        If AnoEscolar <> "" Then
            Lt = Lt.FindAll(Function(x) x.AnoEscolar = AnoEscolar)
        End If
        Return Lt
    End Function
    ''' <summary>
    ''' Rebuilds the grid from scratch. Values go in the grid's column order, and each row's Tag
    ''' keeps its AgendaAlunoLinha so GetSelecionados can recover it.
    ''' </summary>
    Private Sub PreencheGrid(Lst As List(Of AgendaAlunoLinha))
        DGDados.Rows.Clear()
        For Each l In Lst
            Dim Multa = If(l.ComMulta, "Sim", "")

            Dim idx = DGDados.Rows.Add(l.Processo, l.NomeAluno, l.Linha.Descricao, l.Linha.DataFaturacaoEsperada.ToString("dd-MM-yyyy"), l.Linha.Valor.ToString("n"), Multa)
            Dim Row = DGDados.Rows(idx)
            Row.Tag = l
        Next
    End Sub
    ''' <summary>
    ''' CBool on an untouched checkbox cell (Nothing) gives False, so such rows are skipped, as are
    ''' rows whose Tag is not an AgendaAlunoLinha.
    ''' </summary>
    Private Function GetSelecionados() As List(Of AgendaAlunoLinha)
        Dim Lst As New List(Of AgendaAlunoLinha)
        For Each Row As DataGridViewRow In DGDados.Rows
            If CBool(Row.Cells(chkSel.Index).Value) Then
                Dim BA = TryCast(Row.Tag, AgendaAlunoLinha)
                If BA Is Nothing Then Continue For
                Lst.Add(BA)
            End If
        Next
        Return Lst
    End Function
    ''' <summary>
    ''' The grid is hidden while every row's tick cell is set and shown again afterwards.
    ''' </summary>
    Private Sub SelecionarTodos(Sel As Boolean)
        DGDados.Visible = False
        For Each Row As DataGridViewRow In DGDados.Rows
            Row.Cells(chkSel.Index).Value = Sel
        Next
        DGDados.Visible = True
    End Sub
    Private Sub DGDados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDados.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        Dim SelecionadoRow = DGDados.Rows(e.RowIndex)
    End Sub
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If DadosValidos() = False Then Exit Sub
        Dim lstSelecionados = GetSelecionados()
        ' The selection is captured before the prompt, so the list that was validated is the one
        ' saved, and saving starts only from the Yes callback.
        MyMsg.YN("Confirma a gravação destes dados nas agendas do ano letivo " & Utils.GetAnoLetivoTexto(_AnoLetivo) & "?", Sub() callprogressbarGravarDados(lstSelecionados))
    End Sub
    ''' <summary>
    ''' Blocks the save when nothing is ticked. Otherwise it fetches the existing lines of all
    ''' distinct agendas in one call and checks each selected line for a duplicate. A duplicate
    ''' matches agenda, expected billing date, product and plan, and has an empty
    ''' DescricaoDocumento; existing lines that carry a document description never block. One
    ''' duplicate is enough to list all of them and reject the whole save.
    ''' </summary>
    Private Function DadosValidos() As Boolean
        Dim Lst = GetSelecionados()
        If Lst.Count = 0 Then
            MyMsg.W("Indique o(s) produto(s) que prentende adicionar na agenda")
            Return False
        End If
        '--- verificar se algum produto já está na agenda do boleto e do aluno
        Dim ag As New DBASE.Services.Agendas.AgendaService
        Dim LstID = Lst.Select(Function(x) x.Ag.ID).Distinct.ToList
        Dim Dt = ag.GetLinhasAgendas(LstID)
        Dim LstDescricoes As New List(Of String)
        For Each a In Lst
            Dim LinhaJaExiste = Dt.FindAll(Function(x) x.AgendaID = a.Linha.AgendaID).Exists(Function(x) x.DataFaturacaoEsperada = a.Linha.DataFaturacaoEsperada AndAlso x.IdProduto = a.Linha.IdProduto AndAlso x.IdPlano = a.Linha.IdPlano AndAlso String.IsNullOrEmpty(x.DescricaoDocumento))
            If LinhaJaExiste Then
                LstDescricoes.Add("O aluno " & a.NomeAluno & ", processo " & a.Processo & ", já tem o produto " & a.Linha.Descricao & " na agenda de pagamento com a mesma data prevista de faturação")
            End If
        Next
        If LstDescricoes.Count > 0 Then
            Dim fa As New JAvisos

            fa.PopulateForm(LstDescricoes)
            fa.ShowDialog()
            Return False
        End If
        Return True
    End Function
    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged
        ' The Focused test lets only user clicks act, not programmatic changes to the checkbox.
        If ChkSelTodos.Focused = False Then Exit Sub
        SelecionarTodos(ChkSelTodos.Checked)
    End Sub
    Private Sub callprogressbarGravarDados(lstSelecionados As List(Of AgendaAlunoLinha))
        _Utilizador = Utils.DaNomeUtilizador()
        _IDUtilizador = SessionHelper.PKUtilizador.ToString
        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        pbar.Run(Sub() ExecutarGravarDados(lstSelecionados, pbar), Sub() ConcluiuGravarDados())
        pbar.ShowDialog()
    End Sub
    ''' <summary>
    ''' Clears both error holders before calling the service, so the completion callback never sees
    ''' results from an earlier save.
    ''' </summary>
    Private Sub ExecutarGravarDados(lstSelecionados As List(Of AgendaAlunoLinha), pbar As TaskBarEx.FrmProgressBar)
        Dim _totalsteps As Integer = 1 + 1
        pbar.SetMinMaxProgressBar(0, _totalsteps)
        pbar.ReportProgress(1)
        _ErroBarraProgresso = ""
        _LstErrosGravar = New List(Of String)
        Try
            _LstErrosGravar = ServProd.SaveRefeicoes(lstSelecionados, _Utilizador, "JImportarRefeicoeSIGE", _IDUtilizador)
        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString
        Finally
            pbar.ReportProgress(_totalsteps)
        End Try
    End Sub
    ''' <summary>
    ''' After an exception the form stays open with the message. Otherwise any returned messages are
    ''' shown first, and then the form closes and GravouDados is raised, even when messages were
    ''' returned.
    ''' </summary>
    Private Sub ConcluiuGravarDados()
        If _ErroBarraProgresso <> "" Then
            Dim f As New JAvisos()
            f.PopulateForm(New List(Of String) From {_ErroBarraProgresso})
            f.ShowDialog()
        Else
            If _LstErrosGravar.Count > 0 Then
                Dim fa As New JAvisos

                fa.PopulateForm(_LstErrosGravar)
                fa.ShowDialog()
            End If
            Me.Close()
            Me.Dispose()
            RaiseEvent GravouDados()
        End If
    End Sub
    Private Sub cmbTurma_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbTurma.SelectedValueChanged
        ' Only user-driven changes refilter; DataSource rebinding in PreencheComboTurmas happens
        ' while the combo is unfocused.
        If cmbTurma.Focused = False Then Exit Sub
        Dim Lst = FiltraDados(_DcIdAlunoAgendas)
        PreencheGrid(Lst)
    End Sub
    Private Sub cmbAno_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbAno.SelectedValueChanged
        If cmbAno.Focused = False Then Exit Sub
        Dim Lst = FiltraDados(_DcIdAlunoAgendas)
        PreencheGrid(Lst)
    End Sub
    Private Sub PreencheComboAnoEscolar()
        Dim dt = New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Valor", GetType(String))
        dt.AcceptChanges()
        Dim lstDadosAgendas = _DcIdAlunoAgendas.SelectMany(Function(x) x.Value).ToList
        Dim DisincAnoEscolar = lstDadosAgendas.Select(Function(x) x.AnoEscolar).Distinct.ToList
        dt.Rows.Add("", "<Todos>")
        For Each s In DisincAnoEscolar
            dt.Rows.Add(s, s)
        Next
        dt.AcceptChanges()
        cmbAno.DataSource = dt
        cmbAno.DisplayMember = "Valor"
        cmbAno.ValueMember = "ID"
        cmbAno.SelectedItem = Nothing
    End Sub
    Private Sub PreencheComboTurmas()
        Dim dt = New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Valor", GetType(String))
        dt.AcceptChanges()

        Dim lstDadosAgendas = _DcIdAlunoAgendas.SelectMany(Function(x) x.Value).ToList
        Dim DistinctTurmas = lstDadosAgendas.Select(Function(x) x.Turma).Distinct.ToList
        dt.Rows.Add("", "<Todos>")
        For Each s In DistinctTurmas
            dt.Rows.Add(s, s)
        Next
        dt.AcceptChanges()
        cmbTurma.DataSource = dt
        cmbTurma.DisplayMember = "Valor"
        cmbTurma.ValueMember = "ID"
        cmbTurma.SelectedItem = Nothing
    End Sub
    ''' <summary>
    ''' Saves the marked/consumed choice to the single settings row before validating anything else,
    ''' so the choice persists even if validation then exits. A load uses either a date range
    ''' (months list left empty) or selected months (period left Nothing).
    ''' </summary>
    Private Sub btSincronizar_Click(sender As Object, e As EventArgs) Handles btSincronizar.Click
        Dim ApServ As Faturacao.API.V1.AcessoAoServico = New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim AcessoServico = ApServ.Get(1) 'tem apenas uma linha
        If AcessoServico IsNot Nothing Then
            If rbMarcadas.Checked Then
                AcessoServico.SincRefeiMarcadasSIGE = True
            Else
                AcessoServico.SincRefeiMarcadasSIGE = False
            End If
            ApServ.Save(AcessoServico)
        End If
        '--------
        Dim DtP As PeriodoDatas = Nothing
        Dim lstMesesSel As New List(Of Integer)
        ' SelectedValue is implicitly converted to Integer and fixes the year used for both
        ' validation and loading.
        Dim anocivil As Integer = cmbAnoSIGE.SelectedValue


        If chkEntreDatas.Checked Then
            '--- vai buscar datas ----
            If Not IsDate(txtDataInicio.Text) Then
                MyMsg.W("Data de inicio inválida")
                Exit Sub
            End If
            If Not IsDate(txtDataFim.Text) Then
                MyMsg.W("Data de fim inválida")
                Exit Sub
            End If

            ' The implicit string-to-DateTime conversion relies on the IsDate checks just above
            ' having passed.
            Dim DataInicio As DateTime = txtDataInicio.Text
            Dim DataFim As DateTime = txtDataFim.Text

            '--- validar datas ---
            If DataInicio > DataFim Then
                MyMsg.W("A data de inicio deve ser inferior ou igual à data do fim")
                Exit Sub
            End If
            ' Both dates must fall in the chosen year; with 2024, 15-03-2024 to 10-04-2024 passes,
            ' but 20-12-2023 to 05-01-2024 is rejected.
            If (DataInicio.Year <> DataFim.Year) OrElse (DataInicio.Year <> anocivil) OrElse DataFim.Year <> anocivil Then
                MyMsg.W("O intervalo de datas tem que pertencer ao ano " & anocivil)
                Exit Sub
            End If
            DtP = New PeriodoDatas(DataInicio, DataFim)
        Else
            '---- vai buscar meses para sincronizar ---

            lstMesesSel = GetLstMesesSel()
            If lstMesesSel.Count = 0 Then
                MyMsg.W("Indique os meses que pretende sincronizar")
                Exit Sub
            End If
        End If

        callprogressbarCarregarDados(lstMesesSel, DtP, anocivil)
    End Sub
    Private Sub chkEntreDatas_CheckedChanged(sender As Object, e As EventArgs) Handles chkEntreDatas.CheckedChanged
        If chkEntreDatas.Focused = False Then Exit Sub
        CheckVisibilidadeDatas()
    End Sub
    ''' <summary>
    ''' Shows either the month list or the date panel, never both; PopulateForm calls it to set the
    ''' initial state.
    ''' </summary>
    Private Sub CheckVisibilidadeDatas()
        If chkEntreDatas.Checked Then
            chkListaMeses.Visible = False
            pnlDatas.Visible = True
        Else
            chkListaMeses.Visible = True
            pnlDatas.Visible = False
        End If
    End Sub
End Class
