' Lists documents with pending debt and their fines in a grid, and lets the user pick rows to
' generate fine documents or export them to Excel. PopulateForm must run first: it stores the
' student dictionary and currency, builds the fines service for the school year, loads the access
' data, and fills the document-type, series and view-option combos. Refreshing loads the documents
' inside a progress dialog; ShowData then builds the grid from that list, filtering by dates, view
' option and search text. Generating reads the checked rows' tags into lst, and Executa and
' Finaliza run under the progress dialog while a shared application flag is held.
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services
Imports Faturacao.Web.Messages
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Extensions.Data

Public Class UCMarcarMultas
    Inherits MilaLia.Core.Web.UserControlBase

    ''' <summary>
    ''' Created in PopulateForm; the refresh and generate steps both call it, so neither works
    ''' before PopulateForm has run.
    ''' </summary>
    Dim multasService As DocumentosPendentesParaMultaService
    Dim dcAluno As Dictionary(Of Integer, DadosAluno)
    ''' <summary>
    ''' Stays Nothing until the first refresh succeeds, and ShowData draws nothing while it is
    ''' Nothing.
    ''' </summary>
    Dim listaDeMultas As List(Of DocumentoComMulta)
    Dim Modeda As String
    Dim _LstSeries As List(Of SeriesDocs)
    Private _Serie As String = ""
    Private _ErroBarraProgresso As String = ""
    ''' <summary>
    ''' Shared buffer: btnGerar fills it with checked rows for Executa, and BtExcel_Click rebuilds
    ''' it with every row for the Excel export.
    ''' </summary>
    Dim lst As List(Of DocumentoComMulta) = New List(Of DocumentoComMulta)

    Private _listaResultados As List(Of ResultadosFaturacao) = New List(Of ResultadosFaturacao)
    Dim _dadosAcesso As AcessoServico
    Dim Utilizador As String

    Const OPCAOSEMMULTA = "Documentos com multa pendente"
    Const OPCAOCOMMULTA = "Todos"

    ''' <summary>
    ''' Order matters: _dadosAcesso must be loaded before PreencheComboTipoDoc reads its TipoDocs
    ''' and PreencheComboSerie asks for the default series, and the type combo must be filled first
    ''' because PreencheComboSerie exits when no type is selected.
    ''' </summary>
    Public Sub PopulateForm(ByVal _dcAlunos As Dictionary(Of Integer, DadosAluno), ByVal anoLetivo As Integer)

        dcAluno = _dcAlunos
        Modeda = GetMoeda(SessionHelper.NIFEscola)
        BtExcel.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        btRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        Dim cnnIdend = CnnIdent()
        multasService = New DocumentosPendentesParaMultaService(cnnIdend, anoLetivo)
        Dim api = New AcessoAoServico(GetCnnStrIdent())
        _dadosAcesso = api.Get(1)

        pnlDatas.Visible = True
        PreencheComboTipoDoc()
        PreencheComboSerie()
        FillCombox()

        If Not IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then
            colNif.HeaderText = "NIF"
        End If
    End Sub


    Private Sub callprogressbarCarregar()
        Utilizador = DaNomeUtilizador()
        ' The date range is passed to the service only while the date panel is visible; otherwise
        ' both bounds go as Nothing.
        Dim di As Date? = Nothing, df As Date? = Nothing
        If pnlDatas.Visible Then
            di = dpDataInicio.Value
            df = dpDataFim.Value
        End If

        Dim bar = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")
        ' ExecutarCarregar is passed as the work and ConcluiuCarregar as the completion step; the
        ' two communicate only through listaDeMultas and _ErroBarraProgresso.
        bar.Run(Sub() ExecutarCarregar(di, df, bar), Sub() ConcluiuCarregar())
        bar.ShowDialog()
    End Sub
    Private Sub ExecutarCarregar(di As Date?, df As Date?, pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        ' The bar runs from 0 to 2: it reports 1 at the start and 2 in Finally, so it ends full
        ' even when loading fails.
        Dim total = 2
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(1)
        Try

            Try
                listaDeMultas = multasService.GetDocumentosPendentesComMulta(di, df)

            Catch ex As Exception

                ' On failure listaDeMultas keeps its previous value, so the completion step shows
                ' the error and then redraws the last loaded list.
                _ErroBarraProgresso = ex.ToString

            End Try

        Finally

            pbar.ReportProgress(total)

        End Try
    End Sub
    Private Sub ConcluiuCarregar()
        If _ErroBarraProgresso <> "" Then
            Dim toerr = New JAvisos()
            toerr.PopulateForm(New List(Of String) From {_ErroBarraProgresso})
            toerr.ShowDialog()
        End If
        ShowData()
    End Sub
    Private Sub ShowData()
        If listaDeMultas Is Nothing Then
            Exit Sub
        End If
        ' Re-keys the students by NIF string for the lookup below; when two students share a NIF,
        ' the last one wins.
        Dim cc = New Dictionary(Of String, DadosAluno)
        For Each ttt In dcAluno
            cc.Item(ttt.Value.Nif) = ttt.Value
        Next

        dg.Rows.Clear()
        dg.Visible = False

        ' Filtering happens in memory, so changing the dates only narrows the list loaded at the
        ' last refresh.
        Dim documentosFiltrados = listaDeMultas
        If pnlDatas.Visible Then
            documentosFiltrados = documentosFiltrados.FindAll(Function(x) x.DataDoc >= dpDataInicio.Value AndAlso x.DataDoc <= dpDataFim.Value)
        End If

        If CStr(cbxOpcao.SelectedItem) = OPCAOSEMMULTA Then
            documentosFiltrados = documentosFiltrados.Where(Function(x) x.TemMultaPendente = False).ToList()
        End If

        Dim filtr As String = txtFiltro.Text.Trim.ToLower

        For Each documento In documentosFiltrados
            Dim tenFiltro = Not String.IsNullOrEmpty(txtFiltro.Text.Trim)
            With documento


                Dim vNumProcesso As Integer = 0
                ' The document NIF is parsed as an integer and then turned back into text for the
                ' lookup, so leading zeros are dropped ("0123" looks up "123"), and text that does
                ' not parse looks up "0".
                Integer.TryParse(documento.Nif, vNumProcesso)

                ' Nothing is given as the fallback, so an unknown key leaves the document's
                ' student fields unchanged.
                Dim dadosaluno = cc.Try(vNumProcesso.ToString(), Nothing)

                If dadosaluno IsNot Nothing Then
                    documento.NumProcesso = vNumProcesso
                    .Turma = dadosaluno.Turma
                    .AnoCurricular = dadosaluno.AnoEscolarDescricao
                    .IdAluno = dadosaluno.IdAluno
                    .Nome = dadosaluno.Nome
                End If
                If tenFiltro Then
                    Dim descr As String = " "
                    Dim produtosDecricao As String = String.Join(descr, .LinhasPendentes.Select(Function(x) x.Descricao.ToLower))
                    Dim alunoEncontrado = True
                    If dadosaluno IsNot Nothing Then
                        ' This is True when neither the student's NIF nor the name contains the
                        ' filter; without student data it stays True, so only product and document
                        ' text decide.
                        alunoEncontrado = Not dadosaluno.Nif.ToString.ToLower.Contains(filtr) AndAlso Not dadosaluno.Nome.ToString.ToLower.Contains(filtr)
                    End If
                    ' A row is skipped only when the product descriptions, the document number and
                    ' the student data all fail to match the lowercase filter.
                    If Not produtosDecricao.Contains(filtr) AndAlso Not .Doc.ToString.ToLower.Contains(filtr) AndAlso alunoEncontrado Then
                        Continue For
                    End If
                End If

                Dim valorNC = .LinhasPendentes.Select(Function(x) x.TotalLinhaNotaDeCredito).Sum()
                Dim produtos = From x In .LinhasPendentes Select x.Descricao
                Dim sprodtos As String = String.Join(",", produtos)


                ' The value order must match the grid's column order. For percentage fines the
                ' rate is scaled by 100, so PerMulta 0.05 shows "5.00 %"; otherwise the fine
                ' amount is shown with the currency.
                dg.Rows.Add(New Object() {.Nif, .Nome, .AnoCurricular, .Turma, .DataDoc.ToString("dd-MM-yyyy"), .Doc,
                                  sprodtos,
                                     .ValorTotalDivida & " " & Modeda, .ValorEmDivida & " " & Modeda, .DiasAtraso, If(.TipoMulta = "%", (.PerMulta * 100).ToString("F2") & " " & .TipoMulta, .ValorMulta & " " & Modeda), .ValorMulta & " " & Modeda, valorNC})

                ' The tag carries the document back to btnGerar_Click and BtExcel_Click, which
                ' read rows only through it.
                dg.LastRow.Tag = CType(documento, Object)
                Dim toolT = String.Join(Environment.NewLine, .LinhasPendentes.Select(Function(x) x.Descricao & " - " & x.ValorTotal & Modeda))
                dg.LastRow.Cells(colDoc.Index).ToolTipText = toolT
                dg.LastRow.Cells(colDataDoc.Index).ToolTipText = toolT
                dg.LastRow.Cells(colValor.Index).ToolTipText = toolT
                dg.LastRow.Cells(colValorDivida.Index).ToolTipText = toolT
                dg.LastRow.Cells(colValorMulta.Index).ToolTipText = toolT
                dg.LastRow.Cells(colDias.Index).ToolTipText = toolT
                dg.LastRow.Cells(colPerMulta.Index).ToolTipText = toolT
            End With
        Next

        dg.Visible = True
    End Sub

    Private Sub btnGerar_Click(sender As Object, e As EventArgs) Handles btnGerar.Click


        If cmbTipoDoc.SelectedItem Is Nothing Then
            MyMsg.W("Indique o tipo de documento")
            Exit Sub
        End If
        ' The value must be a non-empty string code; the selected item alone is not enough.
        Dim tipoDoc0 = CType(cmbTipoDoc.SelectedValue, String)
        If String.IsNullOrEmpty(tipoDoc0) Then
            MyMsg.W("Indique o tipo de documento")
            Exit Sub
        End If

        If cmbSerie.SelectedItem Is Nothing Then
            MyMsg.W("Indique a série do documento")
            Exit Sub
        End If

        lst = New List(Of DocumentoComMulta)

        For Each row As DataGridViewRow In dg.Rows
            ' A checkbox cell with no value converts to False, so rows that were never touched are
            ' not selected.
            If CType(row.Cells(colSel.Index).Value, Boolean) = True Then
                Dim tag = CType(row.Tag, DocumentoComMulta)
                If tag Is Nothing Then
                    Continue For
                Else
                    lst.Add(tag)
                End If
            End If
        Next

        If lst.Count = 0 Then
            MyMsg.W("Não foi selecionado nenhum documentos para gerar multa.")
            Exit Sub
        End If
        ' Guard against running two generations at once: Executa sets the flag and clears it in
        ' its Finally block, and Finaliza clears it again.
        If ApplicationHelper.EstaAGerarDocumentoAgenda = True Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        Utilizador = DaNomeUtilizador()
        ' The series is captured here, on the UI side, because Executa reads _Serie rather than
        ' the combo.
        _Serie = CStr(cmbSerie.SelectedValue)
        Dim bar = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")
        bar.Run(Sub() Executa(tipoDoc0, bar), Sub() Finaliza())
        bar.ShowDialog()

    End Sub
    Private Sub Executa(tipoDoc As String, pbar As TaskBarEx.FrmProgressBar)

        Dim total = 2
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(1)
        Try
            ApplicationHelper.EstaAGerarDocumentoAgenda = True

            _ErroBarraProgresso = ""
            ' Reset before the call, so after a failure Finaliza finds an empty result list and
            ' opens only the error dialog.
            _listaResultados = New List(Of ResultadosFaturacao)

            Dim _lstApi = multasService.CriarMultas(_Serie, lst, Utilizador, tipoDoc)
            ' Results are converted for JResultadosFaturacao, which Finaliza opens only when the
            ' list has at least one entry.
            _listaResultados = ResultadosFaturacao.ToResultadosFaturacao(_lstApi)

        Catch ex As Exception
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            _ErroBarraProgresso = ex.ToString
        Finally
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            pbar.ReportProgress(total)
        End Try

    End Sub
    Private Sub Finaliza()
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
        If _ErroBarraProgresso <> "" Then
            Dim toerr = New JAvisos()
            toerr.PopulateForm(New List(Of String) From {_ErroBarraProgresso})
            toerr.ShowDialog()
        End If

        If _listaResultados.Count > 0 Then
            Dim _frm = New JResultadosFaturacao()
            _frm.PopulateForm(_listaResultados, _dadosAcesso)
            _frm.ShowDialog()
        End If
    End Sub

    Private Sub BtExcel_Click(sender As Object, e As EventArgs) Handles BtExcel.Click


        ' Every tagged row is exported; each document's selec flag records its checkbox so
        ' ImprimirSelecionados can filter later.
        lst.Clear()
        For Each row As DataGridViewRow In dg.Rows

            Dim doc = CType(row.Tag, DocumentoComMulta)
            If doc Is Nothing Then
                Continue For
            End If
            doc.selec = CType(row.Cells(colSel.Index).Value, Boolean)

            lst.Add(doc)

        Next

        Dim frm = New JPopupExcel()
        ' The popup raises one of these events; both handlers read the lst built just above.
        AddHandler frm.ImprimirSelecionados, AddressOf ImprimirSelecionados
        AddHandler frm.ImprimirTodos, AddressOf ImprimirTodos
        frm.ShowDialog()

    End Sub

    Private Sub ImprimirTodos()
        Dim dtTodos = GerarDT(lst)
        ' The file name ends with the current day, month and year as digits with no separators.
        GerarExcel(dtTodos, "MapaDeMultas_" & Date.Now.ToString("ddMMyyyy"))

    End Sub
    Private Sub ImprimirSelecionados()

        Dim lstSel = lst.Where(Function(x) x.selec = True).ToList()
        Dim dtSel = GerarDT(lstSel)
        GerarExcel(dtSel, "MapaDeMultas_" & Date.Now.ToString("ddMMyyyy"))

    End Sub
    ''' <summary>
    ''' The parameter shadows the lst field, so the table holds exactly the list passed in. The
    ''' columns are all strings and are filled in the same order as the row arrays.
    ''' </summary>
    Private Function GerarDT(lst As List(Of DocumentoComMulta)) As DataTable
        Dim dt As DataTable = New DataTable

        dt.Columns.Add("Processo", GetType(String))
        dt.Columns.Add("Nome", GetType(String))
        dt.Columns.Add("Ano", GetType(String))
        dt.Columns.Add("Turma", GetType(String))
        dt.Columns.Add("Data venc.", GetType(String))
        dt.Columns.Add("Doc.", GetType(String))
        dt.Columns.Add("Valor doc.", GetType(String))
        dt.Columns.Add("Valor divida", GetType(String))
        dt.Columns.Add("Dias", GetType(String))
        dt.Columns.Add("Multa %", GetType(String))
        dt.Columns.Add("Valor multa", GetType(String))
        dt.AcceptChanges()
        For Each item In lst
            ' Unlike the grid, the rate column always shows PerMulta times 100 with two decimals,
            ' whatever the fine type.
            dt.Rows.Add(New Object() {item.Nif, item.Nome, item.AnoCurricular, item.Turma, item.DataDoc.ToString("dd-MM-yyyy"), item.Doc,
                          item.ValorTotalDivida & " " & Modeda, item.ValorEmDivida & " " & Modeda, item.DiasAtraso,
                          (item.PerMulta * 100).ToString("0.00"), item.ValorMulta & " " & Modeda})
        Next

        dt.AcceptChanges()


        Return dt

    End Function

    Private Sub GerarExcel(DTExcel As DataTable, nomeficheiro As String)
        ' An empty table only produces a warning, and no file is sent.
        If DTExcel.Rows.Count = 0 Then
            MyMsg.W("Não existem registos para gerar o ficheiro Excel")
            Exit Sub
        End If
        Using stream = New IO.MemoryStream
            DTExcel.ToExcelStream(stream)
            ' The workbook is written to memory and sent as a byte array with an .xls name.
            SendFile(stream.ToArray(), nomeficheiro & ".xls", MilaLia.Core.Shared.DownloadContentType.Excel)
        End Using
    End Sub


    Private Sub FillCombox()

        cbxOpcao.Items.Clear()
        cbxOpcao.Items.Add(OPCAOSEMMULTA)
        cbxOpcao.Items.Add(OPCAOCOMMULTA)
        cbxOpcao.SelectedItem = OPCAOSEMMULTA
        ' The handler is attached after the default option is set, so that initial selection does
        ' not trigger a redraw.
        AddHandler cbxOpcao.SelectedValueChanged, AddressOf cbxOpcao_SelectedValueChanged

    End Sub

    Private Sub cbxOpcao_SelectedValueChanged(sender As Object, e As EventArgs)
        ShowData()
    End Sub

    Private Sub txtFiltro_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtFiltro.EnterKeyDown
        ShowData()
    End Sub

    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelTodos.CheckedChanged
        ' Only user clicks apply: changes made while the box lacks focus are ignored. The grid is
        ' hidden during the loop so it is not redrawn row by row.
        If chkSelTodos.Focused = False Then Exit Sub
        dg.Visible = False
        For Each row As DataGridViewRow In dg.Rows
            row.Cells(colSel.Index).Value = chkSelTodos.Checked
        Next
        dg.Visible = True
    End Sub

    Private Sub PreencheComboSerie()
        If cmbTipoDoc.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim api = New AcessoAoServico(GetCnnStrIdent())
        ' The series list is fetched once and cached; both combo fillers share the cache.
        If _LstSeries Is Nothing Then
            _LstSeries = api.GetListaSeries
        End If
        Dim tipoDoc0 = CType(cmbTipoDoc.SelectedValue, String)

        ' Only series whose TipoDoc equals the selected type code are offered. ID holds the series
        ' code and Descricao shows "code - description".
        Dim LstFiltrado = _LstSeries.FindAll(Function(x) x.TipoDoc = tipoDoc0)

        Dim dtSeries As DataTable
        dtSeries = New DataTable()
        dtSeries.Columns.Add("ID", GetType(String))
        dtSeries.Columns.Add("Descricao", GetType(String))
        dtSeries.AcceptChanges()

        For Each row1 In LstFiltrado
            dtSeries.Rows.Add(row1.Serie, row1.Serie & " - " & row1.DescricaoSerie)
        Next
        dtSeries.AcceptChanges()

        cmbSerie.DataSource = dtSeries
        cmbSerie.DisplayMember = "Descricao"
        cmbSerie.ValueMember = "ID"

        Dim cls = New FaturacaoService()

        ' The default series for the type is preselected; the combo's selection depends on this
        ' value matching one of the listed IDs.
        Dim sequenciado = cls.GetSeriePorDefeito(_dadosAcesso, tipoDoc0)
        cmbSerie.SelectedValue = sequenciado

    End Sub

    Private Sub btRefrescar_Click(sender As Object, e As EventArgs) Handles btRefrescar.Click
        callprogressbarCarregar()
    End Sub

    Private Sub dpDataInicio_ValueChanged(sender As Object, e As EventArgs) Handles dpDataInicio.ValueChanged
        ' Changing a date only refilters the loaded list; a new server query needs the refresh
        ' button.
        ShowData()
        dg.Visible = True
    End Sub

    Private Sub dpDataFim_ValueChanged(sender As Object, e As EventArgs) Handles dpDataFim.ValueChanged
        ShowData()
        dg.Visible = True
    End Sub

    Private Sub cmbTipoDoc_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbTipoDoc.SelectedValueChanged
        ' Ignores changes made while the combo lacks focus, such as those from data binding, so
        ' the series list is rebuilt only when the user picks a type.
        If cmbTipoDoc.Focused = False Then
            Exit Sub
        End If
        PreencheComboSerie()

    End Sub


    Private Sub PreencheComboTipoDoc()

        Dim dt As DataTable
        dt = New DataTable()
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim api = New AcessoAoServico(GetCnnStrIdent())


        If _LstSeries Is Nothing Then
            _LstSeries = api.GetListaSeries
        End If

        ' Only active document types whose TipoIdent is TipoDoc.Factura are offered.
        Dim LstFiltrado = _dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Factura AndAlso x.Ativo)

        For Each row1 In LstFiltrado
            dt.Rows.Add(row1.CodTipoDoc, row1.CodTipoDoc & " - " & row1.Descr)
        Next

        dt.AcceptChanges()

        cmbTipoDoc.DataSource = dt
        cmbTipoDoc.DisplayMember = "Descricao"
        cmbTipoDoc.ValueMember = "ID"

    End Sub

End Class
