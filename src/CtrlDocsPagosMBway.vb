' Lists the documents paid by MBWAY in a date range, links each one to a student by NIF, and lets
' the user filter them, print or email one, or export the grid to Excel. The refresh button runs
' CarregaDados as a progress-bar task, which rebuilds _listaDocumentos. When the task ends,
' ConcluiuCarregarDados shows any errors and calls Filtra, which passes a filtered copy to
' Preenche to redraw the grid. Each grid row carries its InfoDocumentoAgenda in Tag, and both
' printing and export read from there. _erroBarraProgresso is cleared before each background task,
' filled during it, and checked by that task's completion handler.
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.DBASE
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.Web.Services
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices
Imports Faturacao.Web.Shared
Imports MilaLia.Core
Imports MilaLia.Core.Shared
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Extensions.Data
Imports Faturacao.Helpers
Imports Gizmox.WebGUI.Forms

Public Class CtrlDocsPagosMBway
    Inherits MilaLia.Core.Web.UserControlBase

    Private _dadosAcesso As AcessoServico
    ''' <summary>
    ''' Holds the whole unfiltered result of the last load; CarregaDados replaces it, and the grid
    ''' is always built from a filtered view of it.
    ''' </summary>
    Private _listaDocumentos As New List(Of InfoDocumentoAgenda)
    Private _NIFEscola As String = ""
    Private _dadosEmail As DadosEmailAlunos
    ''' <summary>
    ''' Error text from background work; an empty string means the task succeeded.
    ''' </summary>
    Private _erroBarraProgresso As String = ""
    Private _pBar As TaskBarEx.FrmProgressBar
    ''' <summary>
    ''' Set on every cell click so ConfirmouImprimirRecibo can check that the print event belongs to
    ''' the row the user picked.
    ''' </summary>
    Private _linhaSelecionada As InfoDocumentoAgenda 'para imprimir documento

    ''' <summary>
    ''' Pairs a document with the student found for its NIF; after a load, Aluno can be a
    ''' placeholder whose NumProcesso is 0.
    ''' </summary>
    Private Class InfoDocumentoAgenda
        Public Property Aluno As DadosAluno
        Public Property Documento As DocumentosHistorico

        Public Sub New(aluno As DadosAluno, documento As DocumentosHistorico)
            Me.Aluno = aluno
            Me.Documento = documento
        End Sub
    End Class

    ''' <summary>
    ''' On the first call _listaDocumentos is still empty, so Preenche clears the grid and shows a
    ''' zero total; data only arrives through the refresh button.
    ''' </summary>
    Public Sub PopulateForm(acesso As AcessoServico)
        _dadosEmail = SessionHelper.DadosEmailAlunos

        Dim hoje As Date = Now.Date
        dpDataInicio.Value = hoje.FirstOfMonth()
        dpDataFim.Value = hoje.LastOfMonth()

        btRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)
        _dadosAcesso = acesso
        _NIFEscola = SessionHelper.NIFEscola

        Preenche(_listaDocumentos)

        btExportarDados.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        btExportarDados.Text = ""

        AlteraNomesControlos()
    End Sub

    Private Sub AlteraNomesControlos()
        Dim txtEntidade = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtContribuinte.HeaderText = txtEntidade
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the given list and sums the absolute values, so documents of -20 and
    ''' 30 give a total of 50. The currency suffix is looked up again for each row.
    ''' </summary>
    Private Sub Preenche(lista As List(Of InfoDocumentoAgenda))
        Dim imge As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.printer)

        DGDocumentos.Rows.Clear()
        Dim total As Decimal = 0

        For Each item As InfoDocumentoAgenda In lista
            Dim doc As DocumentosHistorico = item.Documento
            Dim procAluno As String = ""
            If item.Aluno IsNot Nothing Then
                ' A missing student or the placeholder with NumProcesso 0 leaves the process
                ' column blank.
                If item.Aluno.NumProcesso > 0 Then procAluno = item.Aluno.NumProcesso.ToString()

            End If

            Dim img As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = imge
            Dim valorTotal = Math.Abs(item.Documento.ValorTotal)
            total += CDec(valorTotal)
            Dim index = DGDocumentos.Rows.Add(procAluno, doc.GetNomeDoc(), doc.DataDoc.ToString("dd-MM-yyyy"), doc.NomeEnt, doc.NIF, valorTotal.ToString("N") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), img)
            DGDocumentos.Rows(index).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            ' The Tag is what the click handler and GetDocsGrid read back; rows without it are
            ' skipped.
            DGDocumentos.Rows(index).Tag = item

        Next
        txtTotal.Text = total.ToString("N") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' The Finally restores the cursor even if sending throws, and the exception then reaches the
    ''' caller. An empty reply means the mail was sent; any other text is reported as a failure.
    ''' </summary>
    Private Sub EnviaEmail(doc As Byte(), emailDe As String, emailPara As String, assunto As String, mensagem As String)
        Cursor = Cursors.WaitCursor
        Dim emailSrv As New EmailService(_dadosEmail)
        Dim resp As String
        Try
            resp = Utils.EnviaEmail(doc, emailDe, emailPara, assunto, mensagem, "Documento.pdf", _dadosAcesso, _dadosEmail)
        Finally
            Cursor = Cursors.Default
        End Try
        If resp = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & emailPara)
        End If
    End Sub

    Private Sub btRefrescar_Click(sender As Object, e As EventArgs) Handles btRefrescar.Click
        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' Runs after the load task and shows the collected errors, but still calls Filtra so that
    ''' periods which loaded are displayed.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()
        If _erroBarraProgresso <> "" Then
            Dim windowMessage = New JAvisos
            windowMessage.PopulateForm(New List(Of String)({_erroBarraProgresso}))
            windowMessage.ShowDialog()
        End If

        Filtra()

    End Sub

    ''' <summary>
    ''' Handles every cell click and reads the row from CurrentRow; only a click in the printer
    ''' column opens the print options.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellClick
        Dim row As Gizmox.WebGUI.Forms.DataGridViewRow = DGDocumentos.CurrentRow
        If row Is Nothing Then Exit Sub
        Dim info = TryCast(row.Tag, InfoDocumentoAgenda)
        If info Is Nothing Then Exit Sub
        _linhaSelecionada = info
        If e.ColumnIndex = dgImgImprimir.Index Then 'botao imprimir
            ImprimirRecibo(info)
        End If

    End Sub

    ''' <summary>
    ''' Sends a single-entry list to the options dialog and subscribes to Imprimiu before ShowDialog
    ''' so the confirmation is not missed.
    ''' </summary>
    Private Sub ImprimirRecibo(Info As InfoDocumentoAgenda)
        Dim imprimir As JOcoesImpressao = New JOcoesImpressao()

        Dim lstDocs As New List(Of InfoDocGerado)
        Dim inf As New InfoDocGerado
        inf.IDdoc = Info.Documento.Iddoc
        inf.TipoDoc = Info.Documento.TipoDoc
        inf.Numero = Info.Documento.NumDoc
        inf.Serie = Info.Documento.Serie
        inf.NifEntidade = Info.Documento.NIF
        inf.CodigoEntidade = Info.Documento.Entidade
        lstDocs.Add(inf)

        imprimir.PopulateForm(Info.Documento.Iddoc, lstDocs)

        AddHandler imprimir.Imprimiu, AddressOf ConfirmouImprimirRecibo
        imprimir.ShowDialog()

    End Sub

    Private Sub ConfirmouImprimirRecibo(idDoc As String, tipoDoc As String, idVia As Integer, enviarEmail As Boolean,
                                        emailDe As String, lstEmailPara As List(Of String), assunto As String,
                                        mensagem As String, papelA5 As Boolean, comLogotipo As Boolean, NIF As String)

        ' Ignores the event when nothing is selected or when it is for a different document than
        ' the selected row.
        If _linhaSelecionada Is Nothing Then Exit Sub
        If _linhaSelecionada.Documento.Iddoc <> idDoc Then Exit Sub
        Dim doc As New Recibos()
        doc.Id = idDoc
        doc.TipoDoc = tipoDoc
        doc.NifEntidade = NIF

        Dim serviceFat As New WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim bytesDoc = serviceFat.ImprimirRecibo(doc, papelA5, comLogotipo, idVia)

        If bytesDoc Is Nothing Then
            MyMsg.W("Erro ao imprimir recibo. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If
        With _linhaSelecionada.Documento
            ' For example NIF 123, TipoDoc FR, Serie A and NumDoc 5 give "123-FRA5.pdf".
            Dim fileName = .NIF & "-" & .TipoDoc & .Serie & .NumDoc & ".pdf"
            Me.SendFile(bytesDoc, fileName, DownloadContentType.Pdf)
        End With
        If bytesDoc IsNot Nothing Then
            If enviarEmail = True Then
                ' The download happens before any email. The first exception stops the remaining
                ' recipients, while a failure that EnviaEmail only reports as text lets the loop
                ' go on.
                For Each emailPara As String In lstEmailPara
                    Try
                        EnviaEmail(bytesDoc, emailDe, emailPara, assunto, mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & emailPara)
                        Exit For
                    End Try
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The search text is uppercased. A document matches on a NIF prefix, an uppercased name
    ''' prefix, text contained in GetNomeDoc (compared without uppercasing it) or an exact process
    ''' number. Empty text matches every document because StartsWith("") is true.
    ''' </summary>
    Private Sub Filtra()

        Dim filtroPesquisa As String = txtProcurar.Text.ToUpper()
        Dim listaDcFiltrados = _listaDocumentos.FindAll(Function(x) ((x.Documento.NIF.StartsWith(filtroPesquisa) OrElse x.Documento.NomeEnt.ToUpper().StartsWith(filtroPesquisa) OrElse x.Documento.GetNomeDoc().Contains(filtroPesquisa)) OrElse (CStr(x.Aluno.NumProcesso) = filtroPesquisa)))

        Preenche(listaDcFiltrados)
    End Sub

    ''' <summary>
    ''' The dates are read from the controls before the task starts so CarregaDados does not touch
    ''' them. Each run gets a new GUID key, and Terminou makes ConcluiuCarregarDados run when the
    ''' task ends.
    ''' </summary>
    Private Sub CallProgressBarCarregarDados()

        _NIFEscola = SessionHelper.NIFEscola
        Dim dataInicio As Date = dpDataInicio.Value
        Dim dataFim As Date = dpDataFim.Value
        _erroBarraProgresso = ""
        Dim key = "CtrlDocsPagosMBway" & Guid.NewGuid.ToString()
        _pBar = New TaskBarEx.FrmProgressBar(key, True)
        _pBar.SetTitle("Carregar dados")
        _pBar.Terminou(AddressOf ConcluiuCarregarDados)

        Try
            Dim act As Action = Sub() CarregaDados(dataInicio, dataFim)
            _pBar.RunTask(act)
        Catch ex As Exception
            ' Only records an exception that comes out of the RunTask call itself.
            _erroBarraProgresso = ex.ToString()
        End Try

    End Sub

    ''' <summary>
    ''' Queries one period at a time. The bar runs from 1 to periods+1: for 3 periods, progress goes
    ''' 1, 2, 3, then 3 "A finalizar" and 4 "Concluido".
    ''' </summary>
    Private Sub CarregaDados(dataInicio As Date, dataFim As Date)
        Dim serviceFaturacao As New WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim msgErro As String = ""

        Dim lista As List(Of PeriodoDatas) = Utils.GetSplittedListDatasPorMes(dataInicio, dataFim)
        Dim totalPeriodos As Integer = lista.Count
        Dim maxProgressBar = totalPeriodos + 1
        _pBar.SetMinMaxProgressBar(1, maxProgressBar)
        _pBar.ReportProgress(1, "", "Carregar dados...")

        Dim lstDocFiltrados As New List(Of DocumentosHistorico)
        Dim hashCaches As New HashSet(Of String)
        Dim cont As Integer = 0

        ' Only document types whose TipoIdent is Recibo, FaturaRecibo or NotaVenda are requested
        ' from the service.
        Dim lstCodTipoDocHistorico = _dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Recibo OrElse x.TipoIdent = TipoDoc.FaturaRecibo OrElse x.TipoIdent = TipoDoc.NotaVenda).Select(Function(x) x.CodTipoDoc).ToList

        For Each periodo As PeriodoDatas In lista
            Dim dadosFiltro As New DadosFiltro(New List(Of String), periodo.DataInicio, periodo.DataFim, True, lstCodTipoDocHistorico, Nothing, DadosFiltro.DataPesquisa.DataDocumento)
            ' Reset for each period so that an earlier error is not reported again.
            msgErro = ""
            Dim todosDocumentos = serviceFaturacao.GetDocumentosHistorico(msgErro, dadosFiltro)
            If msgErro <> "" OrElse todosDocumentos Is Nothing Then
                ' Adds one line per failed period, labelled MM-yyyy. Documents returned alongside
                ' an error message are still kept.
                _erroBarraProgresso &= If(_erroBarraProgresso = "", "", vbCrLf) & periodo.DataInicio.ToString("MM-yyyy") & ": " & If(msgErro <> "", msgErro, "Erro ao carregar documentos.")
            End If
            If todosDocumentos IsNot Nothing Then
            For Each doc In todosDocumentos
                ' The comparison is exact, so any other spelling or casing of ModoPag is dropped.
                If doc.ModoPag <> "MBWAY" Then Continue For

                ' The key lets a document that two periods both return be kept only once, while
                ' "42_False" and "42_True" still count as two different entries.
                Dim keyDoc = doc.Iddoc & "_" & doc.Anulado
                If Not hashCaches.Contains(keyDoc) = True Then
                    lstDocFiltrados.Add(doc)
                    hashCaches.Add(keyDoc)
                End If
            Next
            End If

            cont += 1
            _pBar.ReportProgress(cont, "", "Processados " & cont & " de " & lista.Count)
        Next
        _pBar.ReportProgress(maxProgressBar - 1, "", "A finalizar carregamento")
        ' Sorted by date and then by number, which is the order Preenche shows.
        lstDocFiltrados = lstDocFiltrados.OrderBy(Function(x) x.DataDoc).ThenBy(Function(y) y.NumDoc).ToList()

        Dim agendaService As New AgendaService()
        Dim idsAlunoAgenda = agendaService.GetIdsAlunosComAgenda()
        Dim alunosService As New AlunosService()
        ' Student data is looked up only for ids that have an agenda, keyed by NIF.
        Dim alunosDict As Dictionary(Of String, DadosAluno) = alunosService.GetDcNifsAlunos(idsAlunoAgenda, _NIFEscola)

        ' A new list is assigned rather than the old one being cleared, so the grid keeps the
        ' previous data until Filtra runs.
        _listaDocumentos = New List(Of InfoDocumentoAgenda)
        For Each dbItem As DocumentosHistorico In lstDocFiltrados
            ' The default passed to Try has NumProcesso 0, which Preenche and CriaExcel show as a
            ' blank process number.
            Dim aluno = alunosDict.Try(dbItem.NIF, New DadosAluno(0, "", "", "", "", "", "", 0, "", "", ""))
            _listaDocumentos.Add(New InfoDocumentoAgenda(aluno, dbItem))
        Next
        _pBar.ReportProgress(maxProgressBar, "", "Concluido")

    End Sub

    ''' <summary>
    ''' On failure, the error is saved and the bar is moved to its maximum so the completion handler
    ''' can report it.
    ''' </summary>
    Private Sub ExecutarExportaExcel(listaDocsGrid As List(Of InfoDocumentoAgenda), pbar As TaskBarEx.FrmProgressBar)

        _erroBarraProgresso = ""
        Try
            Try
                CriaExcel(listaDocsGrid, pbar)
            Catch ex As Exception
                _erroBarraProgresso = ex.ToString()
                Dim prB = pbar.GetProgressBar()
                If prB IsNot Nothing Then
                    pbar.ReportProgress(prB.Maximum)
                End If
            End Try

        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Filled by CriaExcel on the background task and read afterwards by ConcluiuExportarExcel.
    ''' </summary>
    Private _dtExcel As DataTable

    ''' <summary>
    ''' The bar runs from 0 to count+1, with one step per row and a final step when the table is
    ''' complete.
    ''' </summary>
    Private Sub CriaExcel(listaDocsGrid As List(Of InfoDocumentoAgenda), pbar As TaskBarEx.FrmProgressBar)
        Dim maxProgressBar = listaDocsGrid.Count + 1
        pbar.SetMinMaxProgressBar(0, maxProgressBar)
        pbar.ReportProgress(0)

        Dim txtNifEntidade As String = "NIF"

        ' The header of the identifier column changes when IsNIF_NumProcessoCodigoCliente is true
        ' for the school.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then txtNifEntidade = "Cod. Ent."

        _dtExcel = New DataTable
        _dtExcel.Columns.Add("Nº Proc", GetType(String))
        _dtExcel.Columns.Add("Documento", GetType(String))
        _dtExcel.Columns.Add("Data", GetType(String))
        _dtExcel.Columns.Add("Nome", GetType(String))
        _dtExcel.Columns.Add(txtNifEntidade, GetType(String))
        _dtExcel.Columns.Add("Total", GetType(String))
        _dtExcel.AcceptChanges()

        Dim contProgressBar As Integer = 0

        For Each item As InfoDocumentoAgenda In listaDocsGrid
            Dim doc As DocumentosHistorico = item.Documento
            Dim procAluno As String = ""
            If item.Aluno IsNot Nothing Then
                If item.Aluno.NumProcesso > 0 Then procAluno = item.Aluno.NumProcesso.ToString()
            End If

            Dim value As Double = Math.Abs(item.Documento.ValorTotal)
            ' The total is stored as formatted text without the currency suffix that the grid
            ' shows.
            _dtExcel.Rows.Add(procAluno, doc.GetNomeDoc(), doc.DataDoc, doc.NomeEnt, doc.NIF, value.ToString("N"))

            contProgressBar += 1
            pbar.ReportProgress(contProgressBar)
        Next

        _dtExcel.AcceptChanges()
        pbar.ReportProgress(maxProgressBar)
    End Sub

    ''' <summary>
    ''' A recorded error is shown and stops the export before any file is sent.
    ''' </summary>
    Private Sub ConcluiuExportarExcel()
        If _erroBarraProgresso <> "" Then
            Dim windowMessage = New JAvisos
            windowMessage.PopulateForm(New List(Of String)({_erroBarraProgresso}))
            windowMessage.ShowDialog()
            Exit Sub
        End If

        If _dtExcel Is Nothing Then
            MyMsg.W("Não foi possivel exportar para excel")
            Exit Sub
        End If

        ' Builds the workbook in memory and sends the bytes as "Documentos.xls".
        Dim mst = New IO.MemoryStream
        _dtExcel.ToExcelStream(mst)
        Dim fileBytes As Byte() = mst.ToArray
        SendFile(fileBytes, "Documentos.xls", DownloadContentType.Excel)
    End Sub

    ''' <summary>
    ''' Reads the rows currently in the grid, so the export follows the active search filter.
    ''' </summary>
    Private Function GetDocsGrid() As List(Of InfoDocumentoAgenda)
        Dim lista As New List(Of InfoDocumentoAgenda)
        For Each Row As Gizmox.WebGUI.Forms.DataGridViewRow In DGDocumentos.Rows
            Dim info = TryCast(Row.Tag, InfoDocumentoAgenda)
            If info Is Nothing Then Continue For
            lista.Add(info)
        Next

        Return lista
    End Function

    Private Sub btExportarDados_Click(sender As Object, e As EventArgs) Handles btExportarDados.Click

        Dim lista = GetDocsGrid()
        If lista.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Return
        End If

        ' Refreshed so that CriaExcel picks the column header for the current school.
        _NIFEscola = SessionHelper.NIFEscola
        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")
        pbar.Run(Sub() ExecutarExportaExcel(lista, pbar), Sub() ConcluiuExportarExcel())
        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each keystroke filters the data already loaded; the service is not called again.
    ''' </summary>
    Private Sub txtProcurar_TextChanged(sender As Object, e As EventArgs) Handles txtProcurar.TextChanged
        Filtra()
    End Sub
End Class
