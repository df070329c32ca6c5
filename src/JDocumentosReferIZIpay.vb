' Lists invoicing documents in a grid where the user can filter them, print or email one, export
' the list to a spreadsheet, and create payment references for selected rows through the path
' chosen by TipoReferencia. Documents come from one of two sources. Either a date range is split
' into monthly periods, or a caller-supplied list is reloaded by id. Both fill _listaDocumentos,
' which Filtra narrows and Preenche draws, and each row keeps its item in Tag. Long work runs
' through TaskBar.ProgrBar: the Call... methods reset error state, wire the Terminou handler and
' start a worker, and the handlers show errors and then filter or reload. PopulateForm must run
' first, since it sets the access data, connection identifier and initial list.
Imports MilaLia.Core.Web
Imports MilaLia.Core.Extensions
Imports Gizmox.WebGUI.Forms
Imports System.IO
Imports System.Linq
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Core
Imports MilaLia.Core.[Shared]
Imports Faturacao.Helpers
Imports System.Net
Imports Faturacao.API.V2
Imports System.Collections.Generic


Public Class JDocumentosReferIZIpay

#Region "VARIÁVEIS GLOBAIS"

    ''' <summary>
    ''' Access data for the external services. It supplies credentials for the document web service
    ''' and the IZIappId/IZIappSecret/IZIativo settings checked before references are created.
    ''' </summary>
    Private _dadosAcesso As AcessoServico
    ''' <summary>
    ''' Full set of loaded documents. Filtra builds filtered copies from it for display, so it
    ''' always holds the unfiltered data.
    ''' </summary>
    Private _listaDocumentos As New List(Of ExternalServices.Domain.DocumentosHistorico)

    Private _apiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    Private _dadosEmail As ExternalServices.Domain.DadosEmailAlunos
    ''' <summary>
    ''' Connection identifier from ApplicationHelper, passed to printing and to the IFTHENPAY
    ''' configuration and reference helper.
    ''' </summary>
    Private _cnnIdent As String

    Private _IDUtilizador As String = ""
    Private _Utilizador As String = ""

    ''' <summary>
    ''' Error text from the most recent loading or reference-creation task. It is cleared before
    ''' each task starts, and a non-empty value is shown once the task ends.
    ''' </summary>
    Private _erroBarraProgresso As String = ""
    ''' <summary>
    ''' Copies of the date pickers taken before a load starts. CarregaDados reads these fields, not
    ''' the controls.
    ''' </summary>
    Private _dataInicio As Date
    Private _dataFim As Date

    Private _erroBarraProgressoExcel As String = ""
    Private _pdf() As Byte
    Private _dtExcel As DataTable

    ''' <summary>
    ''' Exchange rate read in ImprimirDoc before the print dialog opens, then used by
    ''' ConfirmouImprimir when it requests the PDF.
    ''' </summary>
    Private _taxaCambio As Double
    ''' <summary>
    ''' Progress bar shared by all three background tasks; each Call... method replaces it with a
    ''' new instance.
    ''' </summary>
    Private _pBar As TaskBar.ProgrBar
    ''' <summary>
    ''' Per-document error messages from reference creation, shown together with _erroBarraProgresso
    ''' in ConcluiuCriarReferencias.
    ''' </summary>
    Private _listaErrosProgress As New List(Of String)

    ''' <summary>
    ''' When not Nothing, the form works in id mode. It hides the date filter, and reloads fetch
    ''' these documents again by id instead of by date range.
    ''' </summary>
    Private _lstDocsCarregados As List(Of ExternalServices.Domain.DocumentosHistorico) = Nothing
    Private _tipoRefer As TipoReferencia = TipoReferencia.IZIpay

#End Region

#Region "POPULATE FORM"
    ''' <summary>
    ''' Prepares the form. It sets the default range to the current month, chooses the data source,
    ''' and shows only the reference button that matches tipoRefer. It draws only the list it was
    ''' given; fetching from the server waits for a refresh.
    ''' </summary>
    Public Sub PopulateForm(ByVal acesso As AcessoServico, lstDocsCarregados As List(Of ExternalServices.Domain.DocumentosHistorico), tipoRefer As TipoReferencia)
        _dadosEmail = SessionHelper.DadosEmailAlunos
        _tipoRefer = tipoRefer

        _lstDocsCarregados = lstDocsCarregados

        Dim dtHoje As Date = Now.Date

        dpDataInicio.Value = dtHoje.FirstOfMonth()
        dpDataFim.Value = dtHoje.LastOfMonth()

        _cnnIdent = ApplicationHelper.CnnIdent()

        btRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        _dadosAcesso = acesso
        _apiAgenda = New Faturacao.DBASE.Services.Agendas.AgendaService()

        ' A Nothing list starts the grid empty, and the user loads by date with Refrescar. A
        ' supplied list is shown at once, without a server call.
        If _lstDocsCarregados Is Nothing Then
            _listaDocumentos = New List(Of ExternalServices.Domain.DocumentosHistorico)
        Else
            _listaDocumentos = _lstDocsCarregados
        End If
        'carrega dados
        Preenche(_listaDocumentos)


        btExportarDados.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        btExportarDados.Text = ""

        If Not _lstDocsCarregados Is Nothing Then
            pnlDatasFiltro.Visible = False
        End If

        _IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador()

        If _tipoRefer = TipoReferencia.IFTHENPAY Then
            btCriarReferemcias.Visible = False
            btRefenciasIfThenpay.Visible = True
        ElseIf _tipoRefer = TipoReferencia.IZIpay Then
            btCriarReferemcias.Visible = True
            btRefenciasIfThenpay.Visible = False
        End If

    End Sub

#End Region

#Region "CARREGA DADOS"

    ''' <summary>
    ''' Clears the grid and adds one row per document, with values and amounts formatted in the
    ''' school's currency. It stores the document in row.Tag for later lookups and shows the sum of
    ''' ValorTotal in txtTotal. For example, two documents of 100 and 50 give a total of 150,00 plus
    ''' the currency code.
    ''' </summary>
    Private Sub Preenche(ByVal lista As List(Of ExternalServices.Domain.DocumentosHistorico))
        Dim img As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.printer)
        Me.DGDocumentos.Rows.Clear()

        Dim total As Decimal = 0
        Dim moeda As String = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

        For Each Item As ExternalServices.Domain.DocumentosHistorico In lista

            Dim imagem As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = img
            total += CDec(Item.ValorTotal)
            ' Column order here must match the grid's column definitions. The False value fills
            ' the selection checkbox, and imagem is the print icon.
            Dim index As Integer = Me.DGDocumentos.Rows.Add(Item.Anulado, Item.Entidade, Item.GetNomeDoc(), Item.DataDoc.ToString("dd-MM-yyyy"), Item.NomeEnt, Item.ValorTotal.ToString("N") & " " & moeda, Item.ValorPendente.ToString("N") & " " & moeda, Item.ReferenciaMB, False, imagem)

            Dim row As DataGridViewRow = DGDocumentos.Rows(index)
            row.Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            row.Tag = Item

            ' A document that is annulled, has nothing pending, or already has a reference cannot
            ' be selected. For example, ValorPendente 0 with no reference gives a read-only
            ' checkbox and a green pending amount.
            Dim inativo As Boolean = Item.Anulado OrElse Item.ValorPendente = 0 OrElse Not String.IsNullOrEmpty(Item.ReferenciaMB)
            If inativo Then
                row.Cells(Me.dgChkSel.Index).ReadOnly = True
                If Item.ValorPendente = 0 Then
                    row.Cells(Me.dgtPendente.Index).Style.ForeColor = System.Drawing.Color.Green
                End If
                If Item.Anulado Then
                    row.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Strikeout, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    row.Cells(Me.dgtDocumento.Index).ToolTipText = "Documento anulado"
                End If
            End If

        Next
        ' The total covers every row passed in, so after filtering it reflects only the visible
        ' documents.
        txtTotal.Text = total.ToString("N") & " " & moeda

    End Sub

    ''' <summary>
    ''' Builds a single-item InfoDocGerado list for the print options dialog. ConfirmouImprimir is
    ''' subscribed to its Imprimiu event, so the PDF request happens only if the user confirms in
    ''' the dialog.
    ''' </summary>
    Private Sub ImprimirDoc(ByVal info As ExternalServices.Domain.DocumentosHistorico)
        Dim UCImp As JOcoesImpressao = New JOcoesImpressao()
        Dim lstInfo As List(Of InfoDocGerado) = New List(Of InfoDocGerado)

        Dim item As InfoDocGerado = New InfoDocGerado()
        item.IDdoc = info.Iddoc
        item.TipoDoc = info.TipoDoc
        item.Numero = info.NumDoc
        item.Serie = info.Serie
        item.NifEntidade = info.NIF
        item.CodigoEntidade = info.Entidade
        lstInfo.Add(item)

        ' Read here, before the dialog opens, because the Imprimiu handler uses the field rather
        ' than fetching the rate itself.
        _taxaCambio = ApplicationHelper.TaxaEuroMeticais

        UCImp.PopulateForm(item.IDdoc, lstInfo)
        AddHandler UCImp.Imprimiu, AddressOf ConfirmouImprimir
        UCImp.ShowDialog()

    End Sub

    ' Enviou para impressão
    Private Sub ConfirmouImprimir(ByVal IdDoc As String, ByVal TipoDoc As String, ByVal IdVia As Integer,
                                  ByVal EnviarEmail As Boolean, ByVal EmailDe As String, ByVal LstEmailPara As List(Of String),
                                  ByVal Assunto As String, ByVal Mensagem As String,
                                  ByVal PapelA5 As Boolean, ByVal ComLogotipo As Boolean, NIF As String)

        Dim ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(_dadosAcesso)

        Dim fact As ExternalServices.Domain.Documento = New ExternalServices.Domain.Documento()
        fact.IDdoc = IdDoc
        fact.TipoDocumento = TipoDoc
        fact.Cliente.NIFFaturacao = NIF

        Dim IBAN As String = Utils.TextoParaIBAN(_dadosAcesso)
        Dim ApenasConsulta As String = ""

        ' Requests the PDF from the web service, passing the via, paper size, logo option, IBAN
        ' text and exchange rate chosen in the dialog. A Nothing result is treated as a failed
        ' print.
        Dim pdf() As Byte = ws.ImprimirDocumentos(fact, PapelA5, ComLogotipo, IBAN, _cnnIdent, IdVia, _taxaCambio, ApenasConsulta)

        If pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente.")
        Else
            Dim PathPDF As String = "Documento.pdf"

            ' The PDF is downloaded before any email is sent, so a later email failure does not
            ' stop the download.
            SendFile(pdf, PathPDF, DownloadContentType.Pdf)

            If Not pdf Is Nothing Then
                If EnviarEmail Then

                    ' Sends the same PDF to each recipient in turn. The first exception shows a
                    ' warning and stops the loop, so later recipients are not tried.
                    For Each Para As String In LstEmailPara
                        Try
                            EnviaEmail(pdf, EmailDe, Para, Assunto, Mensagem)
                        Catch ex As Exception
                            MyMsg.W("Erro ao enviar E-Mail: " & Para)
                            Exit For
                        End Try
                    Next

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends one email through Utils.EnviaEmail with the PDF attached as Documento.pdf. An empty
    ''' returned string counts as success; any other text is reported as a failure for that
    ''' recipient.
    ''' </summary>
    Private Sub EnviaEmail(Doc() As Byte, EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String)
        Me.Cursor = Cursors.WaitCursor
        Dim email As New Faturacao.Web.EmailService(_dadosEmail)
        Dim erro As String
        Try
            erro = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", _dadosAcesso, _dadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        If erro = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
        End If
    End Sub

    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles btRefrescar.Click
        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' Terminou handler for the loading task. It shows any captured error, then calls Filtra so the
    ''' new data appears with the current search text and checkbox applied.
    ''' </summary>
    Private Sub ConcluiuCarregarDados(ByVal sender As Object, ByVal e As EventArgs)
        If _erroBarraProgresso <> "" Then
            Dim avisos As New JAvisos()
            avisos.PopulateForm(New List(Of String)(New String() {_erroBarraProgresso}))
            avisos.ShowDialog()
        End If
        Filtra()
    End Sub


    ''' <summary>
    ''' Subscribed to CellClick. Only a click in the print icon column acts, and rows whose Tag is
    ''' not a document are ignored.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellClick
        Dim row As DataGridViewRow = DGDocumentos.CurrentRow
        If row Is Nothing Then
            Return
        End If

        Dim itemSel As ExternalServices.Domain.DocumentosHistorico = TryCast(row.Tag, ExternalServices.Domain.DocumentosHistorico)
        If itemSel Is Nothing Then
            Return
        End If

        If e.ColumnIndex = Me.dgImgImprimir.Index Then
            ImprimirDoc(itemSel)
        End If
    End Sub

    ''' <summary>
    ''' Narrows _listaDocumentos by the checkbox for documents without a reference, then by the
    ''' search text. That text is uppercased and matched against entity name, entity code, MB
    ''' reference and document name. An empty search box matches every document, because Contains
    ''' with an empty string is true.
    ''' </summary>
    Private Sub Filtra()

        Dim box As String = txtCliente.Text.ToUpper()
        Dim lst As List(Of ExternalServices.Domain.DocumentosHistorico) = _listaDocumentos
        If chkApenasSemReferencias.Checked Then
            lst = lst.FindAll(Function(x) String.IsNullOrEmpty(x.ReferenciaMB))
        End If

        ' The reference is compared as stored, without uppercasing, and a Nothing reference is
        ' treated as empty.
        lst = lst.FindAll(Function(x) x.NomeEnt.ToUpper.Contains(box) OrElse x.Entidade.ToUpper.Contains(box) OrElse If(x.ReferenciaMB, "").Contains(box) OrElse x.GetNomeDoc().ToUpper().Contains(box))
        Preenche(lst)
    End Sub

#End Region

#Region "ATIVIDADES"
    ''' <summary>
    ''' Enter in the search box reapplies the filter to the already loaded list, with no reload.
    ''' </summary>
    Private Sub txtCliente_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtCliente.EnterKeyDown
        Filtra()
    End Sub

#End Region

#Region "Progresso Carregar"

    ''' <summary>
    ''' Copies the dates, clears the previous error, builds a fresh progress bar, wires its events
    ''' and runs CarregaDados. An exception from RunTask is stored and then shown by
    ''' ConcluiuCarregarDados.
    ''' </summary>
    Private Sub CallProgressBarCarregarDados()
        _dataInicio = dpDataInicio.Value
        _dataFim = dpDataFim.Value

        _erroBarraProgresso = ""

        _pBar = New TaskBar.ProgrBar("JDocumentosReferIZIPay", True, True)
        _pBar.SetTitle("Carregar dados")

        AddHandler _pBar.Terminou, AddressOf ConcluiuCarregarDados
        AddHandler _pBar.ProgressBarValueChanged, AddressOf ProgressBarValueChanged
        AddHandler _pBar.DataReceived, AddressOf ProgressBarDataReceived

        Try
            _pBar.RunTask(AddressOf CarregaDados)

        Catch ex As Exception
            _erroBarraProgresso = ex.ToString()
        End Try
    End Sub

    Private Sub ProgressBarValueChanged(ByVal sender As System.Object, ByVal e As TaskBar.MProgressValueEventArgs)
    End Sub

    Private Sub ProgressBarDataReceived(ByVal sender As System.Object, ByVal e As TaskBar.MDataReceivedEventArgs)
    End Sub

#Region "ASYNCTASKS"

    ''' <summary>
    ''' In id mode it reloads the supplied documents by id. An empty supplied list ends at once,
    ''' leaving the current data unchanged. Otherwise it queries the web service once per monthly
    ''' period of the selected range.
    ''' </summary>
    Private Sub CarregaDados()
        ' carrega documentos
        If Not _lstDocsCarregados Is Nothing Then
            ' já tem os dados carregados
            If _lstDocsCarregados.Count = 0 Then
                Exit Sub
            End If

            CarregaDadosPorIds()
        Else
            ' carrega através dos dados escolhidos

            Dim ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(_dadosAcesso)

            Dim storageID As String = ""

            Dim periodos As List(Of ExternalServices.Domain.PeriodoDatas) = Faturacao.Helpers.Utils.GetSplittedListDatasPorMes(_dataInicio, _dataFim)
            ' One extra step beyond the period count covers the initial report. For example, a
            ' three-month range gives periods 1..3, total 4, and a final report of 4 on
            ' completion.
            Dim total As Integer = periodos.Count + 1

            _pBar.SetMinMaxProgressBar(1, total)
            _pBar.ReportProgress(1, "", "Carregar dados...")

            _listaDocumentos = New List(Of ExternalServices.Domain.DocumentosHistorico)()

            ' Removes duplicates returned by overlapping queries. The key joins Iddoc with "True"
            ' or "False" from CStr(Anulado), so one id can appear at most twice: once annulled and
            ' once not.
            Dim lstReaded As New HashSet(Of String)()

            Dim cnt As Integer = 0

            Dim tiposDocsFatura As HashSet(Of String) = _dadosAcesso.GetTiposDocsFaturas()

            For Each per As ExternalServices.Domain.PeriodoDatas In periodos
                ' Each request covers one period and filters by document date and the invoice
                ' document types from the access data.
                Dim filtros As New ExternalServices.Domain.DadosFiltro(New List(Of String)(), per.DataInicio, per.DataFim, True, tiposDocsFatura.ToList(), Nothing, ExternalServices.Domain.DadosFiltro.DataPesquisa.DataDocumento)

                Dim lista As List(Of ExternalServices.Domain.DocumentosHistorico) = ws.GetDocumentosHistorico(storageID, filtros)
                For Each doc As ExternalServices.Domain.DocumentosHistorico In lista
                    Dim stringKey As String = doc.Iddoc & "_" & CStr(doc.Anulado)
                    If Not lstReaded.Contains(stringKey) Then
                        _listaDocumentos.Add(doc)
                        lstReaded.Add(stringKey)
                    End If

                Next

                cnt += 1
                _pBar.ReportProgress(cnt, "", "Processados " & cnt & " de " & periodos.Count)
            Next

            If Not _lstDocsCarregados Is Nothing Then
                _lstDocsCarregados = _listaDocumentos
            End If

            _pBar.ReportProgress(total, "", "Concluido")

        End If

    End Sub

    ''' <summary>
    ''' Reloads the documents of _lstDocsCarregados by their distinct ids. The ids are passed in
    ''' groups from GetSplittedList with 1000 as the size argument, one web service call per group,
    ''' and duplicates are removed by the same Iddoc/Anulado key as the date load.
    ''' </summary>
    Private Sub CarregaDadosPorIds()
        Dim ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim storageID As String = ""

        Dim lstIds As List(Of String) = _lstDocsCarregados.Select(Function(x) x.Iddoc).Distinct().ToList()

        Dim periodos As List(Of List(Of String)) = Faturacao.Helpers.Utils.GetSplittedList(lstIds, 1000)

        Dim total As Integer = periodos.Count + 1

        _pBar.SetMinMaxProgressBar(1, total)
        _pBar.ReportProgress(1, "", "Carregar dados...")

        _listaDocumentos = New List(Of ExternalServices.Domain.DocumentosHistorico)()

        Dim lstReaded As New HashSet(Of String)()

        Dim cnt As Integer = 0

        For Each per As List(Of String) In periodos

            Dim filtros As New ExternalServices.Domain.DadosFiltro(per)

            Dim lista As List(Of ExternalServices.Domain.DocumentosHistorico) = ws.GetDocumentosHistorico(storageID, filtros)
            For Each doc As ExternalServices.Domain.DocumentosHistorico In lista
                Dim stringKey As String = doc.Iddoc & "_" & CStr(doc.Anulado)
                If Not lstReaded.Contains(stringKey) Then
                    _listaDocumentos.Add(doc)
                    lstReaded.Add(stringKey)
                End If

            Next

            cnt += 1
            _pBar.ReportProgress(cnt, "", "Processados " & cnt & " de " & periodos.Count)
        Next

        ' Sorted by last update date. The result then replaces _lstDocsCarregados, so the next
        ' refresh asks for the same ids again.
        _listaDocumentos = _listaDocumentos.OrderBy(Function(x) x.DataUltimaActualizacao).ToList()

        _lstDocsCarregados = _listaDocumentos

        _pBar.ReportProgress(total, "", "Concluido")
    End Sub

#End Region


#End Region

#Region "EXCEL"

    ''' <summary>
    ''' Worker for the spreadsheet export. Any exception is kept as text, and Finally always marks
    ''' the async task finished, so ConcluiuExportarExcel runs on success or failure.
    ''' </summary>
    Private Sub ExecutarExportaExcel(ByVal listaDocs As List(Of ExternalServices.Domain.DocumentosHistorico))
        _erroBarraProgressoExcel = ""

        Try
            CriaExcel(listaDocs)
        Catch ex As Exception
            _erroBarraProgressoExcel = ex.ToString()
        Finally
            SetAsyncTaskAsFinished()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a DataTable with seven text columns from the given documents. Anulado becomes
    ''' "Sim"/"Não" and the total is formatted with "N". The pending amount is not exported.
    ''' </summary>
    Private Sub CriaExcel(listaDocsGrid As List(Of ExternalServices.Domain.DocumentosHistorico))
        _dtExcel = New DataTable()
        _dtExcel.Columns.Add("Anulado", GetType(String))
        _dtExcel.Columns.Add("Entidade", GetType(String))
        _dtExcel.Columns.Add("Documento", GetType(String))
        _dtExcel.Columns.Add("Data", GetType(String))
        _dtExcel.Columns.Add("Nome", GetType(String))
        _dtExcel.Columns.Add("Total", GetType(String))
        _dtExcel.Columns.Add("Referência MB", GetType(String))

        _dtExcel.AcceptChanges()

        For Each Item As ExternalServices.Domain.DocumentosHistorico In listaDocsGrid
            Dim ValorTotal As Double = Item.ValorTotal
            Dim PassouValidacao As String = If(Item.Anulado, "Sim", "Não")

            _dtExcel.Rows.Add(PassouValidacao, Item.Entidade, Item.GetNomeDoc(), Item.DataDoc, Item.NomeEnt,
                             ValorTotal.ToString("N"),
                              Item.ReferenciaMB)
        Next

        _dtExcel.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Runs after the export task. It shows the stored error and stops if there was one; otherwise
    ''' it writes _dtExcel to a memory stream and downloads it as DocumentosReferencias.xls.
    ''' </summary>
    Private Sub ConcluiuExportarExcel()

        Dim pdf() As Byte
        If _erroBarraProgressoExcel <> "" Then
            Dim avisos As New JAvisos()
            avisos.PopulateForm(New List(Of String)(New String() {_erroBarraProgressoExcel}))
            avisos.ShowDialog()
            Exit Sub
        End If

        If _dtExcel Is Nothing Then
            MyMsg.W("Não foi possivel exportar para excel")
        Else
            ' cria dados para enviar para excel
            Dim ms As MemoryStream = New MemoryStream()
            _dtExcel.ToExcelStream(ms)
            pdf = ms.ToArray()

            SendFile(pdf, "DocumentosReferencias.xls", DownloadContentType.Excel)
        End If

    End Sub


#End Region

#Region "Funções Acessorias"
    ''' <summary>
    ''' Collects the documents behind the rows currently in the grid, so the result follows the
    ''' active filter. With apenasSelecionados it keeps only rows whose checkbox is ticked.
    ''' </summary>
    Private Function GetDocsGrid(ByVal apenasSelecionados As Boolean) As List(Of ExternalServices.Domain.DocumentosHistorico)
        Dim listagemDocs As New List(Of ExternalServices.Domain.DocumentosHistorico)
        For Each row As DataGridViewRow In DGDocumentos.Rows
            If apenasSelecionados AndAlso CBool(row.Cells(dgChkSel.Index).Value) = False Then
                Continue For
            End If
            Dim delta As ExternalServices.Domain.DocumentosHistorico = TryCast(row.Tag, ExternalServices.Domain.DocumentosHistorico)
            If delta Is Nothing Then
                Continue For
            End If
            listagemDocs.Add(delta)

        Next

        Return listagemDocs
    End Function

    'Imprime relalçao dos documentos carregados
    Private Sub BtExportarDados_Click(sender As Object, e As EventArgs) Handles btExportarDados.Click
        Dim lstExportar As List(Of ExternalServices.Domain.DocumentosHistorico) = GetDocsGrid(False)

        If lstExportar.Count = 0 Then
            MyMsg.W("Não há documentos para exportar")
        Else
            ' The export runs as an async task, with the list captured by the lambda and
            ' ConcluiuExportarExcel as the completion callback.
            StartAsyncTask(Sub() ExecutarExportaExcel(lstExportar), AddressOf ConcluiuExportarExcel, 300, "", Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Only acts when the change comes from the user, since the checkbox has focus then. It ticks
    ''' or clears every row, but always forces inactive rows to unticked, using the same rule as
    ''' Preenche.
    ''' </summary>
    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelTodos.CheckedChanged
        If Not chkSelTodos.Focused Then
            Exit Sub
        End If

        ' The grid is hidden while the loop sets each row's checkbox and shown again at the end.
        DGDocumentos.Visible = False

        For Each Row As DataGridViewRow In DGDocumentos.Rows

            Dim delta As ExternalServices.Domain.DocumentosHistorico = TryCast(Row.Tag, ExternalServices.Domain.DocumentosHistorico)

            Dim inativo As Boolean = delta.Anulado OrElse delta.ValorPendente = 0 OrElse Not String.IsNullOrEmpty(delta.ReferenciaMB)

            If inativo Then
                Row.Cells(dgChkSel.Index).Value = False
                Continue For
            End If

            Row.Cells(dgChkSel.Index).Value = chkSelTodos.Checked

        Next
        DGDocumentos.Visible = True

    End Sub
#End Region
    'DADOS PAGAMENTO IZIPAY
#Region "Progresso CriarReferências"
    ''' <summary>
    ''' Checks that the reference credentials are filled and the service is active. It then takes
    ''' the ticked rows, keeps only those with something pending, no reference and not annulled, and
    ''' asks for confirmation before starting the task.
    ''' </summary>
    Private Sub btCriarReferemcias_Click(sender As Object, e As EventArgs) Handles btCriarReferemcias.Click
        If String.IsNullOrEmpty(_dadosAcesso.IZIappId) OrElse String.IsNullOrEmpty(_dadosAcesso.IZIappSecret) OrElse Not _dadosAcesso.IZIativo Then
            MyMsg.W("O serviço do IZI pay não está devidamente configurado ou não está ativo")
            Exit Sub
        End If

        Dim listaDocs As List(Of ExternalServices.Domain.DocumentosHistorico) = GetDocsGrid(True)
        listaDocs = listaDocs.FindAll(Function(x) x.ValorPendente <> 0 AndAlso String.IsNullOrEmpty(x.ReferenciaMB) AndAlso Not x.Anulado)


        If listaDocs.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende criar as referências")
            Exit Sub
        End If

        MyMsg.YN("Deseja criar as referências dos documentos selecionados?",
                 Sub()
                     CallProgressBarCriarReferencias(listaDocs)
                 End Sub)

    End Sub

    ''' <summary>
    ''' Same setup as the loading task, but ConcluiuCriarReferencias runs on completion. The worker
    ''' receives the user name captured in _Utilizador.
    ''' </summary>
    Private Sub CallProgressBarCriarReferencias(lst As List(Of ExternalServices.Domain.DocumentosHistorico))

        _dataInicio = dpDataInicio.Value
        _dataFim = dpDataFim.Value

        _erroBarraProgresso = ""

        _pBar = New TaskBar.ProgrBar("CriarReferIZIPay", False, True)
        _pBar.SetTitle("Carregar dados")

        AddHandler _pBar.Terminou, AddressOf ConcluiuCriarReferencias
        AddHandler _pBar.ProgressBarValueChanged, AddressOf ProgressBarValueChanged
        AddHandler _pBar.DataReceived, AddressOf ProgressBarDataReceived

        _listaErrosProgress = New List(Of String)
        Try
            _pBar.RunTask(Sub() CriaReferencias(lst, _Utilizador))

        Catch ex As Exception
            _erroBarraProgresso = ex.ToString()
        End Try

    End Sub

    ''' <summary>
    ''' Creates one reference per document, expiring 30 days from now, and records the message of
    ''' each failed response. After every 90 calls it pauses 30 seconds. For example, 200 documents
    ''' pause before the 91st and the 181st, 60 seconds in all.
    ''' </summary>
    Private Sub CriaReferencias(lst As List(Of ExternalServices.Domain.DocumentosHistorico), utilizadorLog As String)
        Dim iziAPI As New ExternalServices.IZIPay.IZIPayAPIService.Autenticacao(_dadosAcesso.IZIappId, _dadosAcesso.IZIappSecret)

        Dim api As New ExternalServices.IZIPay.IZIPayAPIService(iziAPI)
        _listaErrosProgress = New List(Of String)

        Dim total As Integer = lst.Count + 1
        Dim cnt As Integer = 0

        _pBar.SetMinMaxProgressBar(0, total)
        _pBar.ReportProgress(cnt, "", "Carregar dados...")

        Dim contadorVelocidade As Integer = 0

        ' Status codes that stop the whole batch. Any other failure is recorded, and processing
        ' continues with the next document.
        Dim lstHttpErrosBreak As HashSet(Of HttpStatusCode) = New HashSet(Of HttpStatusCode)(
            {
            HttpStatusCode.Forbidden,
            HttpStatusCode.InternalServerError,
        HttpStatusCode.NotFound,
        HttpStatusCode.RequestTimeout,
        HttpStatusCode.Unauthorized,
        HttpStatusCode.MethodNotAllowed
        })


        For Each doc As ExternalServices.Domain.DocumentosHistorico In lst

            If contadorVelocidade >= 90 Then
                Threading.Thread.Sleep(30000)
                contadorVelocidade = 0

            End If

            Dim dataExpiracao As Date = DateTime.Now.AddDays(30)
            Dim infoDoc As ExternalServices.IZIPay.IZIPayAPIService.DadosReferencia = ExternalServices.IZIPay.IZIPayAPIService.DadosReferencia.CriaDados(doc.Iddoc, doc.TipoDoc, doc.Serie, doc.NumDoc, doc.ValorTotal, dataExpiracao)
            Dim resp As ExternalServices.Domain.APIResponse(Of ExternalServices.IZIPay.IZIPayAPIService.ResultadoReferencia) = api.CriarReferencia(doc.DataDoc, doc.Iddoc, doc.Serie, doc.ValorTotal, doc.NumDoc, infoDoc, utilizadorLog)

            contadorVelocidade += 1
            If Not resp.Success Then
                _listaErrosProgress.Add(resp.Message)

                'quando estes erros aparecem não devem pedir mais dados ao servidor
                If lstHttpErrosBreak.Contains(resp.StatusCode) Then
                    ' On an early stop, the remaining documents get no call, and the final report
                    ' still jumps the bar to total.
                    Exit For
                End If
            End If

            cnt += 1
            _pBar.ReportProgress(cnt, "", "Processados " & cnt & " de " & lst.Count)
        Next


        _pBar.ReportProgress(total, "", "Concluido")

    End Sub


    ''' <summary>
    ''' Shared completion handler for both reference paths. It merges the task exception with the
    ''' per-document messages into one warnings dialog, then always starts a new load so newly
    ''' created references appear in the grid.
    ''' </summary>
    Private Sub ConcluiuCriarReferencias(ByVal sender As Object, ByVal e As EventArgs)
        If _erroBarraProgresso <> "" OrElse _listaErrosProgress.Count > 0 Then
            Dim lst As New List(Of String)
            If _erroBarraProgresso <> "" Then
                lst.Add(_erroBarraProgresso)
            End If

            If _listaErrosProgress.Count > 0 Then
                lst.AddRange(_listaErrosProgress)
            End If

            'Mostra a Listagem de erros 
            Dim Result As New JAvisos()
            Result.PopulateForm(lst)
            Result.ShowDialog()
        End If

        'recarrega de novo os dados
        CallProgressBarCarregarDados()

    End Sub

    ''' <summary>
    ''' User-driven only, through the focus check. Toggling reapplies Filtra to the loaded list.
    ''' </summary>
    Private Sub chkApenasSemReferencias_CheckedChanged(sender As Object, e As EventArgs) Handles chkApenasSemReferencias.CheckedChanged
        If Not chkApenasSemReferencias.Focused Then
            Exit Sub
        End If
        Filtra()
    End Sub

#End Region

#Region "Progresso CriarReferências - IFThenpay"
    ''' <summary>
    ''' Reads the stored configuration and requires entity, key and the active flag. It keeps ticked
    ''' rows without a reference that are not annulled, then confirms before running the task.
    ''' </summary>
    Private Sub btRefenciasIfThenpay_Click(sender As Object, e As EventArgs) Handles btRefenciasIfThenpay.Click

        Dim apIthen As New IFTHENPAYConfigAPI(_cnnIdent)
        Dim cfg As IFTHENPAYConfig = apIthen.Get()

        If cfg Is Nothing OrElse String.IsNullOrEmpty(cfg.Enidade) OrElse String.IsNullOrEmpty(cfg.APIKEY) OrElse Not cfg.Ativo Then
            MyMsg.W("O serviço do IFTHENPAY não está devidamente configurado ou não está ativo")
            Exit Sub
        End If

        Dim listaDocs As List(Of ExternalServices.Domain.DocumentosHistorico) = GetDocsGrid(True)
        listaDocs = listaDocs.FindAll(Function(x) String.IsNullOrEmpty(x.ReferenciaMB) AndAlso Not x.Anulado)


        If listaDocs.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende criar as referências")
            Exit Sub
        End If

        MyMsg.YN("Deseja criar as referências dos documentos selecionados?",
                 Sub()
                     CallProgressBarCriarReferenciasIFTHENPAY(listaDocs)
                 End Sub)

    End Sub

    ''' <summary>
    ''' Mirrors CallProgressBarCriarReferencias with a different progress bar name and worker. It
    ''' shares ConcluiuCriarReferencias, so a reload follows here too.
    ''' </summary>
    Private Sub CallProgressBarCriarReferenciasIFTHENPAY(lst As List(Of ExternalServices.Domain.DocumentosHistorico))

        _dataInicio = dpDataInicio.Value
        _dataFim = dpDataFim.Value

        _erroBarraProgresso = ""

        _pBar = New TaskBar.ProgrBar("CriarReferIFTHENPAY", False, True)
        _pBar.SetTitle("Carregar dados")

        AddHandler _pBar.Terminou, AddressOf ConcluiuCriarReferencias
        AddHandler _pBar.ProgressBarValueChanged, AddressOf ProgressBarValueChanged
        AddHandler _pBar.DataReceived, AddressOf ProgressBarDataReceived

        _listaErrosProgress = New List(Of String)
        Try
            _pBar.RunTask(Sub() CriaReferenciasIFTHENPAY(lst, _Utilizador))

        Catch ex As Exception
            _erroBarraProgresso = ex.ToString()
        End Try

    End Sub

    ''' <summary>
    ''' Calls IFTHENHELPER.GeraReferencia once per document with its id, number, total, date and
    ''' series, reporting progress after each one. Nothing is added to _listaErrosProgress here, so
    ''' only an exception caught around RunTask reaches the completion dialog.
    ''' </summary>
    Private Sub CriaReferenciasIFTHENPAY(lst As List(Of ExternalServices.Domain.DocumentosHistorico), utilizadorLog As String)

        _listaErrosProgress = New List(Of String)

        Dim total As Integer = lst.Count + 1
        Dim cnt As Integer = 0

        _pBar.SetMinMaxProgressBar(0, total)
        _pBar.ReportProgress(cnt, "", "Carregar dados...")

        For Each doc As ExternalServices.Domain.DocumentosHistorico In lst

            IFTHENHELPER.GeraReferencia(_cnnIdent, doc.Iddoc, doc.NumDoc.ToString, CDec(doc.ValorTotal), doc.DataDoc, doc.Serie, _Utilizador, Nothing)

            cnt += 1
            _pBar.ReportProgress(cnt, "", "Processados " & cnt & " de " & lst.Count)
        Next

        _pBar.ReportProgress(total, "", "Concluido")

    End Sub

#End Region

#Region "ENUMs"
    ''' <summary>
    ''' Chooses which reference button PopulateForm shows, and so which creation path the form uses.
    ''' </summary>
    Public Enum TipoReferencia
        IZIpay = 0
        IFTHENPAY = 1
    End Enum

#End Region
End Class
