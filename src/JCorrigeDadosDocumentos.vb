' Loads billing documents from an external web service for a date range and pairs each with a
' sales document fetched by `DocumentosVendaService`. It lists the pairs in a grid, marking in red
' the rows whose dates differ, and lets the user overwrite the dates of the selected sales
' documents with the history values. Loading runs as a task under `FrmProgressBar`: `CarregaDados`
' fills `_listaDocumentos`, then `ConcluiuCarregarDados` shows the errors and calls `Filtra`,
' which rebuilds the grid through `Preenche`. Correcting runs `Corrige` the same way, and
' `ConcluiuCorrigir` starts a fresh load. The two tasks share `_pBar`, `_erroBarraProgresso` and
' the date fields, which are copied from the pickers before each run. From the grid, a row can
' also be printed to PDF and emailed.
Imports Faturacao.Web.Services
Imports Faturacao.ExternalServices
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.Helpers
Imports Faturacao.Helpers.ModuloDecisor
Imports MilaLia.Core.Shared
Imports TaskBarEx
Imports Gizmox.WebGUI.Forms

Partial Public Class JCorrigeDadosDocumentos
    Inherits MilaLia.Core.Web.FormBase

#Region "FIELDS"

    'dados de acesso
    Private _dadosAcesso As AcessoServico
    ''' <summary>
    ''' The full loaded list; `Filtra` always starts from it, so the grid can show a subset while
    ''' this keeps every loaded pair.
    ''' </summary>
    Private _listaDocumentos As New List(Of Dados)
    Private _apiAgenda As AgendaService
    Private _dadosEmail As DadosEmailAlunos = Nothing
    Private _cnnIdent As String
    Private _IDUtilizador As String = ""
    Private _Utilizador As String = ""
    ''' <summary>
    ''' Collects the error text from the load or correction task; it is cleared before each run and
    ''' read by the completion handlers.
    ''' </summary>
    Private _erroBarraProgresso As String = ""
    ''' <summary>
    ''' Copied from the pickers just before a task starts, so the background code reads these fields
    ''' instead of the controls.
    ''' </summary>
    Private _dataInicio As DateTime
    Private _dataFim As Date
    Private _erroBarraProgressoExcel As String = ""
    Private _pdf() As Byte
    ''' <summary>
    ''' Read when the print dialog opens and passed later to the web service print call in
    ''' `ConfirmouImprimir`.
    ''' </summary>
    Private _taxaCambio As Double
    Private _pBar As FrmProgressBar = Nothing
    Private _listaErrosProgress As New List(Of String)
#End Region

#Region "CLASS"
    ''' <summary>
    ''' Pairs a sales document with its history record; `Documento` is Nothing when no history
    ''' record has the sales document's external ID.
    ''' </summary>
    Class Dados
        Public Property Documento As DocumentosHistorico
        Public Property DocVenda As DocumentoDeVenda

        Sub New(docVendas As DocumentoDeVenda, docH As DocumentosHistorico)
            DocVenda = docVendas
            Documento = docH
        End Sub
    End Class
#End Region

#Region "FUNCTIONS"

    ''' <summary>
    ''' Sets the pickers to `hoje.FirstOfMonth` and `LastOfMonth`; nothing is fetched here, and data
    ''' only loads when Refrescar is clicked.
    ''' </summary>
    Public Sub PopulateForm(acesso As AcessoServico)

        _dadosEmail = SessionHelper.DadosEmailAlunos

        Dim hoje As DateTime = Now.Date
        dpDataInicio.Value = hoje.FirstOfMonth
        dpDataFim.Value = hoje.LastOfMonth
        _cnnIdent = ApplicationHelper.CnnIdent()

        btRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        _dadosAcesso = acesso

        _apiAgenda = New AgendaService
        ' `_listaDocumentos` is still empty at this point, so this only clears the grid.
        Preenche(_listaDocumentos)

        _IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the given list; the values in `Rows.Add` are positional and must
    ''' follow the grid's column order. Each row's `Tag` keeps its `Dados` for the click handlers
    ''' and `GetDocsGrid`.
    ''' </summary>
    Private Sub Preenche(lista As List(Of Dados))


        Dim imgImprimir As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.printer)
        DGDocumentos.Rows.Clear()
        Dim moeda As String = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

        For Each dadosDoc In lista
            Dim imp = imgImprimir

            Dim vlrTotal As Double = dadosDoc.DocVenda.ValorTotal
            Dim dataDoc As String = ""

            ' The history date column stays blank when there is no history record.
            If dadosDoc.Documento IsNot Nothing Then
                dataDoc = dadosDoc.Documento.DataDoc.ToString("dd-MM-yyyy HH:mm:ss")
            End If


            Dim index = DGDocumentos.Rows.Add(dadosDoc.DocVenda.CodEntidade, dadosDoc.DocVenda.GetDescricaoDoc(), dadosDoc.DocVenda.DataDocumento.Value.ToString("dd-MM-yyyy HH:mm:ss"), dadosDoc.DocVenda.NomeEntidade,
                              vlrTotal.ToString("N") & " " & moeda, dataDoc, False, imp)
            With DGDocumentos.Rows(index)
                .Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
                .Tag = dadosDoc
                ' Rows without a history record get a read-only checkbox, so they cannot be picked
                ' for correction, and both date cells turn red.
                If dadosDoc.Documento Is Nothing Then
                    .Cells(dgChkSel.Index).ReadOnly = True
                    .Cells(dgtDataDocExt.Index).Style.ForeColor = System.Drawing.Color.Red
                    .Cells(dgtDataDoc.Index).Style.ForeColor = System.Drawing.Color.Red
                Else
                    ' Compares full date and time, so 10:00:00 against 10:00:05 on the same day
                    ' still counts as different and is coloured red.
                    Dim dif = dadosDoc.Documento.DataDoc <> dadosDoc.DocVenda.DataDocumento
                    If dif = True Then
                        .Cells(dgtDataDocExt.Index).Style.ForeColor = System.Drawing.Color.Red
                        .Cells(dgtDataDoc.Index).Style.ForeColor = System.Drawing.Color.Red
                    End If

                End If
            End With
        Next


    End Sub

    ''' <summary>
    ''' Builds a one-entry list describing the history document and opens the print options dialog;
    ''' its `Imprimiu` event is handled by `ConfirmouImprimir`.
    ''' </summary>
    Private Sub ImprimirDoc(info As Dados)
        If info.DocVenda Is Nothing Then Return

        Dim infoImp As New JOcoesImpressao

        Dim listaInfoDoc As New List(Of InfoDocGerado)

        Dim infoDocG As New InfoDocGerado
        infoDocG.IDdoc = info.Documento.Iddoc
        infoDocG.TipoDoc = info.Documento.TipoDoc
        infoDocG.Numero = info.Documento.NumDoc
        infoDocG.Serie = info.Documento.Serie
        infoDocG.NifEntidade = info.Documento.NIF
        infoDocG.CodigoEntidade = info.Documento.Entidade
        listaInfoDoc.Add(infoDocG)

        _taxaCambio = ApplicationHelper.TaxaEuroMeticais

        infoImp.PopulateForm(infoDocG.IDdoc, listaInfoDoc)
        AddHandler infoImp.Imprimiu, AddressOf ConfirmouImprimir
        infoImp.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs when the print dialog confirms: it asks the web service for the document file with the
    ''' chosen options, sends it to the browser as a PDF, and then optionally emails it to each
    ''' address.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer,
                                   EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String),
                                   Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)



        Dim ws As New WsFaturacaoDocumentosV2(_dadosAcesso)

        Dim doc As New Faturacao.ExternalServices.Domain.Documento
        doc.IDdoc = IdDoc
        doc.TipoDocumento = TipoDoc
        doc.Cliente.NIFFaturacao = NIF
        Dim IBAN = Utils.TextoParaIBAN(_dadosAcesso)
        Dim msgErro As String = ""

        Dim ficheiro As Byte() = ws.ImprimirDocumentos(doc, PapelA5, ComLogotipo, IBAN, _cnnIdent, IdVia, _taxaCambio, msgErro)

        ' Nothing means the service returned no file; the warning shows the text left in
        ' `msgErro`.
        If ficheiro Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " & msgErro)
            Return
        End If


        Dim nomeDoc As String = "Documento.pdf"
        SendFile(ficheiro, nomeDoc, DownloadContentType.PDF)

        If ficheiro IsNot Nothing Then
            ' tentar enviar email
            If EnviarEmail = True Then
                ' The loop stops at the first address whose send throws, so later addresses are
                ' not tried; a send that returns an error text does not stop it.
                For Each Email In LstEmailPara
                    Try
                        EnviaEmail(ficheiro, EmailDe, Email, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & Email)
                        Exit For
                    End Try
                Next
            End If
        End If


    End Sub

    ''' <summary>
    ''' `Utils.EnviaEmail` is treated as successful only when it returns an empty string; the
    ''' `Finally` block restores the cursor even when the call throws.
    ''' </summary>
    Private Sub EnviaEmail(Doc As Byte(), EmailDe As String, EmailPara As String, Assunto As String, Mensagem As System.String)
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim s As New EmailService(_dadosEmail)
            Dim result = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", _dadosAcesso, _dadosEmail)
            Me.Cursor = Cursors.Default
            If result = "" Then MyMsg.W("Email Enviado") Else MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "EVENTS"
    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles btRefrescar.Click
        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' Runs after the load task ends; it shows any accumulated errors, then applies the current
    ''' search text and the mismatch filter to the new list.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()
        If _erroBarraProgresso <> "" Then
            Dim avisos As New JAvisos
            avisos.PopulateForm(New List(Of String)({_erroBarraProgresso}))
            avisos.ShowDialog()
        End If
        Filtra()
    End Sub

    ''' <summary>
    ''' Wired to `CellClick`; only the print column reacts, and rows without a history record are
    ''' ignored.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellClick

        Dim Row = DGDocumentos.CurrentRow
        If Row Is Nothing Then Return

        Dim info = TryCast(Row.Tag, JCorrigeDadosDocumentos.Dados)
        If info Is Nothing Then Return

        If e.ColumnIndex = dgImgImprimir.Index Then
            If info.Documento Is Nothing Then Return
            ImprimirDoc(info)
        End If


    End Sub

    ''' <summary>
    ''' Case-insensitive substring match on entity name, code and document description; empty text
    ''' matches every row. The optional second pass keeps only pairs that have a history record
    ''' whose date differs.
    ''' </summary>
    Private Sub Filtra()
        Dim textoProcura As String = txtProcurar.Text.ToUpper
        Dim lst = _listaDocumentos
        lst = lst.FindAll(Function(x) x.DocVenda.NomeEntidade.ToUpper.Contains(textoProcura) OrElse
                x.DocVenda.CodEntidade.ToUpper.Contains(textoProcura) OrElse x.DocVenda.GetDescricaoDoc.ToUpper.Contains(textoProcura))

        If chkDadosDiferentes.Checked Then
            lst = lst.FindAll(Function(x) x.Documento IsNot Nothing AndAlso x.Documento.DataDoc <> x.DocVenda.DataDocumento.Value)
        End If

        Preenche(lst)
    End Sub

    Private Sub txtProcurar_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As KeyEventArgs) Handles txtProcurar.EnterKeyDown
        Filtra()
    End Sub

    ''' <summary>
    ''' The completion callback is registered before the task starts; the `Catch` only sees
    ''' exceptions raised by `RunTask` itself.
    ''' </summary>
    Private Sub CallProgressBarCarregarDados()
        _dataInicio = dpDataInicio.Value
        _dataFim = dpDataFim.Value
        _erroBarraProgresso = ""
        _pBar = New FrmProgressBar("JCorrigeDadosDocumentos", True)
        _pBar.SetTitle("Carregar dados")
        _pBar.Terminou(AddressOf ConcluiuCarregarDados)
        Try
            _pBar.RunTask(AddressOf CarregaDados)
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Runs inside the progress task and splits the range into periods with
    ''' `Utils.GetSplittedListDatasPorMes`, making one web service call per period for the first
    ''' sales document type. The progress maximum is the period count plus one, and the last step is
    ''' reported at the end.
    ''' </summary>
    Private Sub CarregaDados()

        Dim ws As New WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim erroDocs = ""
        Dim listaDatas = Utils.GetSplittedListDatasPorMes(_dataInicio, _dataFim)
        Dim nTasks As Integer = listaDatas.Count + 1

        _pBar.SetMinMaxProgressBar(1, nTasks)
        _pBar.ReportProgress(1, "", "Carregar dados...")

        ' A new list replaces the old one, so each reload discards the previous results.
        _listaDocumentos = New List(Of Dados)

        Dim lstH As New List(Of DocumentosHistorico)
        Dim CacheIDDocTemp As HashSet(Of String) = New HashSet(Of String)
        Dim contadorTasks As Integer = 0
        Dim primeiroTipoDoc = _dadosAcesso.GetPrimeiroTipoDoc(TipoDoc.Venda)
        For Each periodoDatas In listaDatas

            Dim filtro = New DadosFiltro(New List(Of String), periodoDatas.DataInicio, periodoDatas.DataFim, True, {primeiroTipoDoc}.ToList, Nothing, DadosFiltro.DataPesquisa.DataDocumento)
            erroDocs = ""
            Dim docs = ws.GetDocumentosHistorico(erroDocs, filtro)
            If erroDocs <> "" Then
                _erroBarraProgresso &= erroDocs & vbCrLf
            End If
            If docs IsNot Nothing Then
                For Each doc In docs
                    ' The key joins the ID and `Anulado`, so a document returned by two periods is
                    ' kept once, while "X_False" and "X_True" are both kept.
                    Dim identificador_Com_Anulado As String = doc.Iddoc & "_" & doc.Anulado
                    If CacheIDDocTemp.Contains(identificador_Com_Anulado) = False Then
                        lstH.Add(doc)
                        CacheIDDocTemp.Add(identificador_Com_Anulado)
                    End If
                Next
            End If

            contadorTasks += 1
            _pBar.ReportProgress(contadorTasks, "", "Processados " & contadorTasks & " de " & listaDatas.Count)
        Next

        ' Keyed by `Iddoc` alone, so the later entry in `lstH` overwrites the earlier one; of the
        ' two versions above, the one added last wins.
        Dim lstHF As New Dictionary(Of String, DocumentosHistorico)
        For Each doc In lstH
            lstHF(doc.Iddoc) = doc
        Next

        Dim docsVenda As New DocumentosVendaService

        Dim listaID = lstHF.Keys.ToList

        Dim lst = docsVenda.GetDocumentosIds(listaID)

        ' Every returned sales document gets a row; one whose `ExternalIDdoc` has no history entry
        ' is paired with Nothing and shown red and read-only.
        For Each doc In lst
            If lstHF.ContainsKey(doc.ExternalIDdoc) Then
                _listaDocumentos.Add(New Dados(doc, lstHF(doc.ExternalIDdoc)))
            Else
                _listaDocumentos.Add(New Dados(doc, Nothing))
            End If
        Next

        _pBar.ReportProgress(nTasks, "", "Concluido")

    End Sub

    ''' <summary>
    ''' Reads the rows currently in the grid, so rows hidden by `Filtra` are never returned; with
    ''' `apenasSelecionados` set, only rows with a ticked checkbox are kept.
    ''' </summary>
    Private Function GetDocsGrid(apenasSelecionados As Boolean) As List(Of Dados)
        Dim lst As New List(Of Dados)
        For Each row As DataGridViewRow In DGDocumentos.Rows
            If apenasSelecionados AndAlso CBool(row.Cells(dgChkSel.Index).Value) = False Then
                Continue For
            End If

            Dim infoDoc = TryCast(row.Tag, Dados)
            If infoDoc Is Nothing Then
                Continue For
            End If

            lst.Add(infoDoc)
        Next

        Return lst
    End Function

    Private Sub chkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelTodos.CheckedChanged
        ' The focus check ignores changes not made by the user. The grid is hidden during the loop
        ' so it is not redrawn per row, and rows without history are always unticked.
        If chkSelTodos.Focused = False Then Return
        DGDocumentos.Visible = False
        For Each row As DataGridViewRow In DGDocumentos.Rows
            Dim infoDoc = TryCast(row.Tag, Dados)

            If infoDoc.Documento Is Nothing Then
                row.Cells(dgChkSel.Index).Value = False
            Else
                row.Cells(dgChkSel.Index).Value = chkSelTodos.Checked
            End If

        Next
        DGDocumentos.Visible = True
    End Sub


    ''' <summary>
    ''' The selection comes from the visible grid; the correction only starts through the callback
    ''' passed to `MyMsg.YN`.
    ''' </summary>
    Private Sub btCorrigir_Click(sender As Object, e As EventArgs) Handles btCorrigir.Click
        Dim selecionados = GetDocsGrid(True)
        If selecionados.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende corrigir")
            Return
        End If
        MyMsg.YN("Deseja corrigir os documentos selecionados?", Sub() CallProgressBarCorrigir(selecionados))
    End Sub

    ''' <summary>
    ''' Mirrors `CallProgressBarCarregarDados`, but also clears `_listaErrosProgress` and captures
    ''' `_Utilizador` for the save log.
    ''' </summary>
    Private Sub CallProgressBarCorrigir(lst As List(Of Dados))
        _dataInicio = dpDataInicio.Value
        _dataFim = dpDataFim.Value
        _erroBarraProgresso = ""
        _pBar = New FrmProgressBar("CorrigirDadosDocumentos", True)
        _pBar.SetTitle("Carregar dados")
        _pBar.Terminou(AddressOf ConcluiuCorrigir)
        _listaErrosProgress = New List(Of String)
        Try
            _pBar.RunTask(Sub() Corrige(lst, _Utilizador))
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' For each selected pair, it copies the history document date and due date onto the sales
    ''' document and saves it with the user name. Progress here runs from 0 to the count plus one.
    ''' </summary>
    Private Sub Corrige(lst As List(Of Dados), utilizadorLog As String)

        _listaErrosProgress = New List(Of String)

        Dim nTasks As Integer = lst.Count + 1
        Dim contadorTasks As Integer = 0
        _pBar.SetMinMaxProgressBar(0, nTasks)
        _pBar.ReportProgress(contadorTasks, "", "...")

        Dim docsVendaService As New DocumentosVendaService

        For Each doc In lst
            doc.DocVenda.DataDocumento = doc.Documento.DataDoc
            doc.DocVenda.DataVencimento = doc.Documento.DataVenc
            docsVendaService.SaveDocumento(doc.DocVenda, utilizadorLog)
            contadorTasks += 1
            _pBar.ReportProgress(contadorTasks, "", "Processados " & contadorTasks & " de " & lst.Count)
        Next


        _pBar.ReportProgress(nTasks, "", "Concluido")

    End Sub

    ''' <summary>
    ''' Shows both error sources in one list, then reloads from the services so the grid shows the
    ''' saved dates.
    ''' </summary>
    Private Sub ConcluiuCorrigir()
        If _erroBarraProgresso <> "" OrElse _listaErrosProgress.Count > 0 Then
            Dim lst = New List(Of String)
            If _erroBarraProgresso <> "" Then
                lst.Add(_erroBarraProgresso)
            End If

            If _listaErrosProgress.Count > 0 Then
                lst.AddRange(_listaErrosProgress)
            End If

            Dim avisos As New JAvisos
            avisos.PopulateForm(lst)
            avisos.ShowDialog()
        End If

        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' Uses the same focus guard as `chkSelTodos` and reapplies the filter at once, while the
    ''' search text only changes on Enter.
    ''' </summary>
    Private Sub chkDadosDiferentes_CheckedChanged(sender As Object, e As EventArgs) Handles chkDadosDiferentes.CheckedChanged
        If chkDadosDiferentes.Focused = False Then Return
        Filtra()
    End Sub

#End Region

End Class
