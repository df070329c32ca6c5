' Shows billing documents in a grid and lets the user print one, export the visible rows to a
' spreadsheet, and create Multibanco references for selected open documents. PopulateForm must run
' first: it resolves the reference service, sets the month range and shows either the caller's
' list or an empty grid, without fetching anything. Refresh runs CarregaDados as a progress-bar
' task, either month by month over the date range or by document ids in batches. The completion
' callback then reports the collected errors and repaints through Filtra and Preenche. Reference
' creation also runs as a progress-bar task and always reloads afterwards. The background work and
' its completion callback share state only through fields such as _pBar, _erroBarraProgresso,
' _listaErrosProgress and _dtExcel.
Imports Faturacao.Helpers
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Extensions.Data
Imports Faturacao.ExternalServices.Domain
Imports System.IO
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Helpers.Utils
Imports Faturacao.ExternalServices.Domain.Multibanco
Imports Faturacao.ExternalServices.Multibanco

''' <summary>Form de módulo</summary>
Public Class JDocumentosReferMultibanco
    Inherits MilaLia.Core.Web.FormBase


#Region "Variaveis globais"

    ''' <summary>
    ''' Credentials handed to every WsFaturacaoDocumentosV2 instance, to the IBAN text and to the
    ''' document-type list used when loading by date.
    ''' </summary>
    Private _dadosAcesso As AcessoServico
    ''' <summary>
    ''' Full result of the last load. Filtra always derives the shown rows from it, so filtering
    ''' never shrinks it; each load replaces it.
    ''' </summary>
    Private _listaDocumentos As List(Of DocumentosHistorico) = New List(Of DocumentosHistorico)()
    Private _apiAgenda As DBASE.Services.Agendas.AgendaService
    Private _dadosEmail As DadosEmailAlunos
    Private _cnnIdent As String
    Private _IDUtilizador As String = ""
    Private _Utilizador As String = ""
    ''' <summary>
    ''' Errors collected by the load and creation tasks. Each CallProgressBar method resets it, and
    ''' the completion callbacks read it.
    ''' </summary>
    Private _erroBarraProgresso As String = ""
    Private _dataInicio As DateTime
    Private _dataFim As DateTime
    Private _erroBarraProgressoExcel As String = ""
    Private _pdf As Byte()
    ''' <summary>
    ''' Built by CriaExcel on the background task and read afterwards by ConcluiuExportarExcel.
    ''' </summary>
    Private _dtExcel As DataTable
    ''' <summary>
    ''' Set in ImprimirDoc before the dialog opens, because ConfirmouImprimir passes it to the print
    ''' service.
    ''' </summary>
    Private _taxaCambio As Double
    ''' <summary>
    ''' Progress bar of the current load or creation task. CarregaDados and the CriaReferencias
    ''' methods report through it, so it must be assigned before RunTask.
    ''' </summary>
    Private _pBar As TaskBarEx.FrmProgressBar
    ''' <summary>
    ''' Per-document errors from reference creation, shown by ConcluiuCriarReferencias together with
    ''' _erroBarraProgresso.
    ''' </summary>
    Private _listaErrosProgress As New List(Of String)
    ''' <summary>
    ''' When not Nothing, the form works on a fixed set of documents: the date panel is hidden and
    ''' reloading fetches by id instead of by date.
    ''' </summary>
    Private _lstDocsCarregados As List(Of DocumentosHistorico) = Nothing
    ''' <summary>
    ''' Reference service from the central configuration. When it is Nothing, btCriar falls back to
    ''' the Mozambique path.
    ''' </summary>
    Private _serviceMB As IReferenciasMultibanco

#End Region
#Region "Construtores"

    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' Must be called before the form is shown. It fills the grid only from the list passed in;
    ''' data is fetched only when the user presses refresh.
    ''' </summary>
    Public Sub PopulateForm(acesso As AcessoServico, lstDocsCarregados As List(Of DocumentosHistorico))
        _dadosEmail = SessionHelper.DadosEmailAlunos
        Dim centralMB = New DBASE.Services.Multibanco.ConfigMultibancoService
        _serviceMB = centralMB.GetService
        _lstDocsCarregados = lstDocsCarregados
        Dim now = Date.Now.Date
        dpDataInicio.Value = now.FirstOfMonth()
        dpDataFim.Value = now.LastOfMonth()

        _cnnIdent = ApplicationHelper.CnnIdent

        btRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        _dadosAcesso = acesso
        _apiAgenda = New DBASE.Services.Agendas.AgendaService
        If _lstDocsCarregados Is Nothing Then
            _listaDocumentos = New List(Of DocumentosHistorico)
        Else
            ' List is a reference type, so the form and the caller share the same list object
            ' until a reload assigns a new one.
            _listaDocumentos = _lstDocsCarregados
        End If
        Preenche(_listaDocumentos)

        btExportarDados.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        btExportarDados.Text = ""


        ' Loading by id ignores the dates, so the date filter is hidden.
        If _lstDocsCarregados IsNot Nothing Then
            pnlDatasFiltro.Visible = False
        End If

        _IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = DaNomeUtilizador()
    End Sub


    ''' <summary>
    ''' Rebuilds every grid row from the given list and sums ValorTotal across all of them, annulled
    ''' documents included, into txtTotal.
    ''' </summary>
    Private Sub Preenche(lista As List(Of DocumentosHistorico))

        Dim imPrint = MyResources.GetIcon(MyResourcesIcons.printer)

        DGDocumentos.Rows.Clear()
        Dim TotalGeral As Decimal = 0
        Dim moeda = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        For Each oDoc As DocumentosHistorico In lista
            'TAG
            Dim tmp = imPrint
            Dim tmpTotal = oDoc.ValorTotal
            TotalGeral += CDec(tmpTotal)
            Dim tmpValorPendente = oDoc.ValorPendente
            ' Value order must match the grid column order: the selection checkbox starts
            ' unchecked and the print image is the last cell.
            Dim idx = DGDocumentos.Rows.Add(New Object() {oDoc.Anulado, oDoc.Entidade, oDoc.GetNomeDoc(), oDoc.DataDoc.ToString("dd-MM-yyyy"), oDoc.NomeEnt, tmpTotal.ToString("N") & " " & moeda, tmpValorPendente.ToString("N") & " " & moeda, oDoc.ReferenciaMB, False, tmp})
            Dim row = DGDocumentos.Rows(idx)
            row.Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            ' The document kept in Tag is what the click handler, GetDocsGrid and the select-all
            ' handler read back.
            row.Tag = oDoc

            ' Only a document that is not annulled, still has a pending amount and has no
            ' reference keeps an editable checkbox. For example, a document with pending 0 gets a
            ' locked checkbox and a green pending cell.
            If (Not oDoc.Anulado AndAlso oDoc.ValorPendente <> 0) AndAlso String.IsNullOrEmpty(oDoc.ReferenciaMB) Then
            Else
                row.Cells(dgChkSel.Index).ReadOnly = True
                If oDoc.ValorPendente = 0 Then row.Cells(dgtPendente.Index).Style.ForeColor = Color.Green
                If oDoc.Anulado Then
                    row.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Strikeout, GraphicsUnit.Point, CType(0, Byte))
                    row.Cells(dgtDocumento.Index).ToolTipText = "Documento anulado"
                End If

            End If
        Next
        txtTotal.Text = TotalGeral.ToString("N") & " " & moeda
    End Sub

    ''' <summary>
    ''' Wraps the document in a one-item list for the print options dialog. The user's choices come
    ''' back through the Imprimiu event to ConfirmouImprimir.
    ''' </summary>
    Private Sub ImprimirDoc(info As DocumentosHistorico)
        'Abrir modal de opções de impressão
        Dim frm As New JOcoesImpressao
        Dim doc As New List(Of InfoDocGerado)
        doc.Add(New InfoDocGerado With {.IDdoc = info.Iddoc, .TipoDoc = info.TipoDoc, .Numero = info.NumDoc, .Serie = info.Serie, .NifEntidade = info.NIF, .CodigoEntidade = info.Entidade})

        'Buscar taxa de cambio 
        _taxaCambio = ApplicationHelper.TaxaEuroMeticais

        frm.PopulateForm(doc(0).IDdoc, doc)
        ' The handler is attached to the new dialog instance created on each call.
        AddHandler frm.Imprimiu, AddressOf ConfirmouImprimir
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Asks the service for the PDF, sends it to the browser as Documento.pdf and then, if
    ''' requested, emails it to each recipient.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)

        'Dados cliente
        Dim ServFat As New WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim objDoc = New Documento With {.IDdoc = IdDoc, .TipoDocumento = TipoDoc}
        objDoc.Cliente.NIFFaturacao = NIF
        Dim IBAN As String = Utils.TextoParaIBAN(_dadosAcesso)
        Dim erro As String = ""
        _pdf = ServFat.ImprimirDocumentos(objDoc, PapelA5, ComLogotipo, IBAN, _cnnIdent, IdVia, _taxaCambio, erro)
        ' A Nothing result shows the service error text, and neither the download nor any email
        ' happens.
        If _pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " & erro)
            Exit Sub
        End If
        Dim fileName = "Documento.pdf"
        SendFile(_pdf, fileName, MilaLia.Core.Shared.DownloadContentType.Pdf)

        'Envio de E-Mail
        If _pdf IsNot Nothing Then
            If EnviarEmail Then
                ' An exception stops the loop at that recipient, so later addresses are skipped. A
                ' failure reported through the return text only shows a message and the loop
                ' continues.
                For Each email In LstEmailPara
                    Try
                        EnviaEmail(_pdf, EmailDe, email, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " + email)
                        Exit For
                    End Try
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Finally block restores the cursor even when sending throws, and the exception propagates
    ''' to the caller's loop. An empty result string counts as success.
    ''' </summary>
    Private Sub EnviaEmail(Doc As Byte(), EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String)
        Me.Cursor = Cursors.WaitCursor
        Dim tmp = New Web.EmailService(_dadosEmail)
        Dim res As String
        Try
            res = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", _dadosAcesso, _dadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        If res = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
        End If
    End Sub

    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles btRefrescar.Click
        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' Registered through Terminou. Filtra runs afterwards so the current search text and checkbox
    ''' apply to the freshly loaded data.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()
        'Apresentar erros
        If _erroBarraProgresso <> "" Then
            Dim frm = New JAvisos
            frm.PopulateForm((New List(Of String)(New String() {_erroBarraProgresso})))
            frm.ShowDialog()
        End If
        Filtra()
    End Sub

#Region "Get Documento"


    ''' <summary>
    ''' The row is taken from CurrentRow, and only a click in the print image column does anything.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellClick

        Dim row As DataGridViewRow = DGDocumentos.CurrentRow
        If row Is Nothing Then Exit Sub

        Dim oInfo = TryCast(row.Tag, DocumentosHistorico)
        If oInfo Is Nothing Then Exit Sub

        If e.ColumnIndex = dgImgImprimir.Index Then
            ImprimirDoc(oInfo)
        End If
    End Sub

    ''' <summary>
    ''' Uppercases the search text and compares it with the uppercased name, entity and document
    ''' name, and with the reference as stored, where Nothing counts as empty. For example, "ab"
    ''' becomes "AB" and matches a name "Abc". Empty text matches every row because Contains("") is
    ''' true.
    ''' </summary>
    Private Sub Filtra()
        Dim texto = txtCliente.Text.ToUpper
        Dim lst = _listaDocumentos
        If chkApenasSemReferencias.Checked Then
            ' FindAll returns a new list, so _listaDocumentos itself is left intact.
            lst = lst.FindAll(Function(x) String.IsNullOrEmpty(x.ReferenciaMB))
        End If
        lst = lst.FindAll(Function(x) (x.NomeEnt.ToUpper.Contains(texto) OrElse x.Entidade.ToUpper.Contains(texto) OrElse If(x.ReferenciaMB, "").Contains(texto)) OrElse x.GetNomeDoc.ToUpper.Contains(texto))
        Preenche(lst)
    End Sub

#End Region


#Region "Carregar dados"

    Private Sub txtCliente_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtCliente.EnterKeyDown
        Filtra()
    End Sub


    ''' <summary>
    ''' Copies the picker dates into fields for the background task, clears the previous errors and
    ''' registers ConcluiuCarregarDados as the completion callback. An exception while starting the
    ''' task is stored as the error text.
    ''' </summary>
    Private Sub CallProgressBarCarregarDados()
        _dataInicio = dpDataInicio.Value
        _dataFim = dpDataFim.Value
        _erroBarraProgresso = ""

        _pBar = New TaskBarEx.FrmProgressBar("JDocumentosReferMultibanco", True)
        _pBar.SetTitle("Carregar dados")
        _pBar.Terminou(AddressOf ConcluiuCarregarDados)

        Try
            _pBar.RunTask(AddressOf CarregaDados)
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
        End Try

    End Sub

    ''' <summary>
    ''' In id mode, an empty list returns without reporting progress or replacing _listaDocumentos.
    ''' In date mode, the range is split into month periods with one service call each, and the
    ''' progress maximum is the period count plus 1.
    ''' </summary>
    Private Sub CarregaDados()
        If _lstDocsCarregados IsNot Nothing Then
            If _lstDocsCarregados.Count = 0 Then Exit Sub
            CarregaDadosPorIds()
        Else
            Dim ServFat As New WsFaturacaoDocumentosV2(_dadosAcesso)
            Dim erro As String = ""
            Dim datas = GetSplittedListDatasPorMes(_dataInicio, _dataFim)
            Dim maxReport = datas.Count + 1
            _pBar.SetMinMaxProgressBar(1, maxReport)
            _pBar.ReportProgress(1, "", "Carregar dados...")


            _listaDocumentos = New List(Of DocumentosHistorico)
            ' The key combines Iddoc and Anulado. A document returned by two periods is added
            ' once, but "123_True" and "123_False" are both kept.
            Dim keys As New HashSet(Of String)
            Dim cont = 0
            Dim tiposDoc = _dadosAcesso.GetTiposDocsFaturas
            For Each dataPeriodo In datas
                Dim filtro As New DadosFiltro(Nothing, dataPeriodo.DataInicio, dataPeriodo.DataFim, True, tiposDoc.ToList, Nothing)
                Dim aux = ServFat.GetDocumentosHistorico(erro, filtro)
                ' Errors accumulate across periods. Clearing erro stops one failed period from
                ' being reported again on the next call.
                If erro <> "" Then
                    _erroBarraProgresso &= erro & vbCrLf
                    erro = ""
                End If
                For Each info In aux
                    Dim key = info.Iddoc & "_" & info.Anulado
                    If Not keys.Contains(key) Then
                        _listaDocumentos.Add(info)
                        keys.Add(key)
                    End If
                Next
                cont += 1
                _pBar.ReportProgress(cont, "", "Processados " & cont & " de " & datas.Count)
            Next

            'Copiar para documentos originalmente carregados
            If _lstDocsCarregados IsNot Nothing Then
                _lstDocsCarregados = _listaDocumentos
            End If
            _pBar.ReportProgress(maxReport, "", "Concluido")
        End If

    End Sub

    ''' <summary>
    ''' Sends the distinct ids to the service in batches, passing 1000 as the batch size. Progress
    ''' runs from 1 to the batch count plus 1, with the same Iddoc/Anulado deduplication as the date
    ''' path.
    ''' </summary>
    Private Sub CarregaDadosPorIds()
        Dim ServFat As New WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim erro As String = ""
        Dim ids = _lstDocsCarregados.Select(Function(x) x.Iddoc).Distinct.ToList
        Dim listaSplitted = GetSplittedList(ids, 1000)

        Dim maxReport = listaSplitted.Count + 1
        _pBar.SetMinMaxProgressBar(1, maxReport)
        _pBar.ReportProgress(1, "", "Carregar dados...")

        _listaDocumentos = New List(Of DocumentosHistorico)
        Dim keys As New HashSet(Of String)
        Dim cont = 0
        For Each aux In listaSplitted
            Dim filtro As New DadosFiltro(aux)
            Dim auxLista = ServFat.GetDocumentosHistorico(erro, filtro)
            If erro <> "" Then
                _erroBarraProgresso &= erro & vbCrLf
                erro = ""
            End If

            For Each info In auxLista
                Dim key = info.Iddoc & "_" & info.Anulado
                If Not keys.Contains(key) Then
                    _listaDocumentos.Add(info)
                    keys.Add(key)
                End If
            Next
            cont += 1
            _pBar.ReportProgress(cont, "", "Processados " & cont & " de " & listaSplitted.Count)
        Next
        'Ordenar
        _listaDocumentos = _listaDocumentos.OrderBy(Function(x) x.DataUltimaActualizacao).ToList
        ' Repoints only the form's field at the new list. The caller's own variable still refers
        ' to the old list.
        _lstDocsCarregados = _listaDocumentos
        _pBar.ReportProgress(maxReport, "", "Concluido")
    End Sub


    ''' <summary>
    ''' Runs as the work step of pbar.Run. Any exception is kept as text for ConcluiuExportarExcel,
    ''' and SetAsyncTaskAsFinished is in Finally so it runs whether CriaExcel succeeds or throws.
    ''' </summary>
    Private Sub ExecutarExportaExcel(listaDocs As List(Of DocumentosHistorico), pbar As TaskBarEx.FrmProgressBar)
        _erroBarraProgressoExcel = ""
        Try
            CriaExcel(listaDocs, pbar)
        Catch ex As Exception
            _erroBarraProgressoExcel = ex.ToString
        Finally
            SetAsyncTaskAsFinished()
        End Try
    End Sub

    ''' <summary>
    ''' Every column is a string. Total uses the "N" format without the currency suffix shown in the
    ''' grid, and the date uses its default string form.
    ''' </summary>
    Private Sub CriaExcel(listaDocsGrid As List(Of DocumentosHistorico), pbar As TaskBarEx.FrmProgressBar)
        Dim maxReport = listaDocsGrid.Count + 1
        pbar.SetMinMaxProgressBar(0, maxReport)
        pbar.ReportProgress(0)

        _dtExcel = New DataTable
        _dtExcel.Columns.Add("Anulado", GetType(String))
        _dtExcel.Columns.Add("Entidade", GetType(String))
        _dtExcel.Columns.Add("Documento", GetType(String))
        _dtExcel.Columns.Add("Data", GetType(String))
        _dtExcel.Columns.Add("Nome", GetType(String))
        _dtExcel.Columns.Add("Total", GetType(String))
        _dtExcel.Columns.Add("Referência MB", GetType(String))
        _dtExcel.AcceptChanges()

        Dim cont = 0
        For Each info In listaDocsGrid
            Dim tmpTotal = info.ValorTotal
            Dim anulado = If(info.Anulado, "Sim", "Não")
            _dtExcel.Rows.Add(New Object() {anulado, info.Entidade, info.GetNomeDoc, info.DataDoc, info.NomeEnt, tmpTotal.ToString("N"), info.ReferenciaMB})
            'Report
            cont += 1
            pbar.ReportProgress(cont)
        Next
        _dtExcel.AcceptChanges()
        pbar.ReportProgress(maxReport)
    End Sub

    ''' <summary>
    ''' When the task stored an error, only the warning dialog is shown and no file is sent.
    ''' </summary>
    Private Sub ConcluiuExportarExcel()
        If _erroBarraProgressoExcel <> "" Then
            Dim frm = New JAvisos
            frm.PopulateForm((New List(Of String)(New String() {_erroBarraProgressoExcel})))
            frm.ShowDialog()
            Exit Sub
        End If

        If _dtExcel Is Nothing Then
            MyMsg.W("Não foi possivel exportar para excel")
            Exit Sub
        End If

        Dim excel As New MemoryStream()
        _dtExcel.ToExcelStream(excel)
        Dim docExcel = excel.ToArray
        SendFile(docExcel, "DocumentosReferencias.xls", MilaLia.Core.Shared.DownloadContentType.Excel)
    End Sub

#End Region

#Region "Selecções"
    ''' <summary>
    ''' Reads the rows currently in the grid, that is the filtered view, not _listaDocumentos. With
    ''' apenasSelecionados only rows whose checkbox is ticked are returned.
    ''' </summary>
    Private Function GetDocsGrid(apenasSelecionados As Boolean) As List(Of DocumentosHistorico)
        Dim lista As New List(Of DocumentosHistorico)
        For Each row As DataGridViewRow In DGDocumentos.Rows
            If apenasSelecionados AndAlso Not CBool(row.Cells(dgChkSel.Index).Value) Then
                Continue For
            End If
            Dim oInfo = TryCast(row.Tag, DocumentosHistorico)
            If oInfo Is Nothing Then
                Continue For
            End If
            lista.Add(oInfo)
        Next
        Return lista
    End Function
#End Region

    ''' <summary>
    ''' Exports exactly what the grid shows after filtering, whether or not the rows are checked.
    ''' </summary>
    Private Sub BtExportarDados_Click(sender As Object, e As EventArgs) Handles btExportarDados.Click
        Dim lista = GetDocsGrid(False)
        If lista.Count = 0 Then
            MyMsg.W("Não há documentos para exportar")
            Exit Sub
        End If

        ' The first lambda is the work step and the second one runs afterwards to build and send
        ' the file.
        Dim pbar = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")

        pbar.Run(
            (Sub()
                 ExecutarExportaExcel(lista, pbar)
             End Sub),
            (Sub()
                 ConcluiuExportarExcel()
             End Sub)
        )
        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' The Focused check ignores changes not made by the user. Rows apply the same eligibility rule
    ''' as Preenche, and ineligible rows are forced unchecked.
    ''' </summary>
    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelTodos.CheckedChanged
        If Not chkSelTodos.Focused Then Exit Sub
        DGDocumentos.Visible = False
        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In DGDocumentos.Rows
            'TAG
            Dim oInfo = TryCast(row.Tag, DocumentosHistorico)
            If (Not oInfo.Anulado AndAlso oInfo.ValorPendente <> 0) AndAlso String.IsNullOrEmpty(oInfo.ReferenciaMB) Then
                row.Cells(dgChkSel.Index).Value = chkSelTodos.Checked
            Else
                row.Cells(dgChkSel.Index).Value = False
            End If
        Next
        DGDocumentos.Visible = True
    End Sub

    ''' <summary>
    ''' Merges the task error and the per-document errors into one warning list, then reloads so the
    ''' new references appear.
    ''' </summary>
    Private Sub ConcluiuCriarReferencias()
        If _erroBarraProgresso <> "" OrElse _listaErrosProgress.Count > 0 Then
            Dim lst = New List(Of String)
            If _erroBarraProgresso <> "" Then lst.Add(_erroBarraProgresso)
            If _listaErrosProgress.Count > 0 Then lst.AddRange(_listaErrosProgress)
            Dim frm = New JAvisos
            frm.PopulateForm(lst)
            frm.ShowDialog()
        End If
        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' Reacts only when the user toggles the box, not to programmatic changes.
    ''' </summary>
    Private Sub chkApenasSemReferencias_CheckedChanged(sender As Object, e As EventArgs) Handles chkApenasSemReferencias.CheckedChanged
        If Not chkApenasSemReferencias.Focused Then Exit Sub
        Filtra()

    End Sub

#Region "Criar"
    ''' <summary>
    ''' Drops checked rows that already have a reference or are annulled. The work starts only from
    ''' the Yes callback of the confirmation.
    ''' </summary>
    Private Sub TrataRefenciasMocambique()
        Dim lst = GetDocsGrid(True)
        lst = lst.FindAll(Function(x) String.IsNullOrEmpty(x.ReferenciaMB) AndAlso Not x.Anulado)
        If lst.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende criar as referências")
            Exit Sub
        End If
        MyMsg.YN("Deseja criar as referências dos documentos selecionados?",
           Sub() CallProgressBarCriarReferencias(lst, "CriarReferMocambique", Sub() CriaReferenciasMocambique(lst, _Utilizador))
            )
    End Sub

    ''' <summary>
    ''' Generates one reference per document through IFTHENHELPER.GeraReferenciaMZ, using ValorTotal
    ''' as the amount. Progress runs from 0 to the document count plus 1.
    ''' </summary>
    Private Sub CriaReferenciasMocambique(lst As List(Of DocumentosHistorico), utilizadorLog As String)
        _listaErrosProgress = New List(Of String)
        Dim maxReport = lst.Count + 1
        Dim cont = 0
        _pBar.SetMinMaxProgressBar(0, maxReport)
        _pBar.ReportProgress(cont, "", "Carregar dados...")

        For Each item In lst
            Dim iddoc = item.Iddoc
            Dim numdoc = item.NumDoc
            Dim valor = item.ValorTotal
            Dim data = item.DataDoc
            Dim serie = item.Serie
            IFTHENHELPER.GeraReferenciaMZ(_cnnIdent, iddoc, numdoc.ToString, CDec(valor), data, serie, 0, _Utilizador, , item.Entidade)

            cont += 1
            _pBar.ReportProgress(cont, "", "Processados " & cont & " de " & lst.Count)
        Next
        _pBar.ReportProgress(maxReport, "", "Concluido")

    End Sub

    ''' <summary>
    ''' Same setup as CallProgressBarCarregarDados, but it runs the given action and completes into
    ''' ConcluiuCriarReferencias, which reloads the data.
    ''' </summary>
    Private Sub CallProgressBarCriarReferencias(lst As List(Of DocumentosHistorico), taskname As String, metodo As Action)
        _dataInicio = dpDataInicio.Value
        _dataFim = dpDataFim.Value
        _erroBarraProgresso = ""

        _pBar = New TaskBarEx.FrmProgressBar(taskname, True)
        _pBar.SetTitle("Carregar dados")
        _pBar.Terminou(AddressOf ConcluiuCriarReferencias)
        _listaErrosProgress = New List(Of String)
        Try
            _pBar.RunTask(metodo)

        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
        End Try

    End Sub

    ''' <summary>
    ''' A configured service takes priority. Without one, only a Mozambique school NIF leads
    ''' anywhere; otherwise the click does nothing.
    ''' </summary>
    Private Sub btCriar_Click(sender As Object, e As EventArgs) Handles btCriar.Click
        If _serviceMB IsNot Nothing Then
            TrataReferencias()
        ElseIf ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) Then
            'Integração manual
            TrataRefenciasMocambique()
        End If
    End Sub
    ''' <summary>
    ''' Both checks show the same message, whether the service is missing or its configuration is
    ''' not valid.
    ''' </summary>
    Private Sub TrataReferencias()
        If _serviceMB Is Nothing Then
            MyMsg.W("O serviço de multibanco não está devidamente configurado ou não está ativo")
            Exit Sub
        End If


        If Not _serviceMB.ConfiguracaoValida Then
            MyMsg.W("O serviço de multibanco não está devidamente configurado ou não está ativo")
            Exit Sub
        End If
        Dim lst = GetDocsGrid(True)
        lst = lst.FindAll(Function(x) String.IsNullOrEmpty(x.ReferenciaMB) AndAlso Not x.Anulado)
        If lst.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende criar as referências")
            Exit Sub
        End If
        MyMsg.YN("Deseja criar as referências dos documentos selecionados?",
           Sub() CallProgressBarCriarReferencias(lst, "CriarReferencias", Sub() CriaReferenciasGenerico(lst, _Utilizador))
            )
    End Sub

    ''' <summary>
    ''' Adapts ProgressReporter callbacks to _pBar so the service can drive the bar. The errors it
    ''' returns in res.Dados replace _listaErrosProgress for ConcluiuCriarReferencias.
    ''' </summary>
    Private Sub CriaReferenciasGenerico(lst As List(Of DocumentosHistorico), utilizadorLog As String)
        Dim pReports As New MilaLia.Core.Shared.ProgressReporter
        pReports.OnReportProgress = Sub(x, y, z) _pBar.ReportProgress(x, y, z)
        pReports.OnSetMinMax = Sub(x, y) _pBar.SetMinMaxProgressBar(x, y)
        pReports.OnSetTitle = Sub(x) _pBar.SetTitle(x)
        _listaErrosProgress = New List(Of String)
        Dim res = _serviceMB.CriaReferencias(lst, utilizadorLog, pReports)
        _listaErrosProgress = res.Dados
    End Sub

#End Region

End Class
