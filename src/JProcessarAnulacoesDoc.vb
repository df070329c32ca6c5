' Loads the documents referenced by agenda lines, keeps those whose type is among the types
' returned for FaturaRecibo and that are not yet annulled, and lists them in a grid where the user
' ticks the ones to annul. PopulateForm must run first: it sets the access data, then CarregaDados
' fills _dcIdDocHistorico, and Preenche builds the rows from it. Annulment needs the daily
' password, at least one ticked row and a confirmation, then runs inside FrmProgressBar. Executar
' collects per-document results in _listaResultados, and ConcluiuTarefa shows them, drops annulled
' ids from the dictionary and rebuilds the grid.
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Logs
Imports Faturacao.Services
Imports TaskBarEx

Public Class JProcessarAnulacoesDoc
    Private _linhasAgenda As List(Of LinhaAgenda) = New List(Of LinhaAgenda)

    ''' <summary>
    ''' Keyed by IDdoc and holds only documents of an allowed type that are not annulled. It is the
    ''' sole source of grid rows, and entries leave it only after a successful annulment.
    ''' </summary>
    Private _dcIdDocHistorico As Dictionary(Of String, Faturacao.ExternalServices.Domain.DocumentosHistorico) = New Dictionary(Of String, Faturacao.ExternalServices.Domain.DocumentosHistorico)

    ''' <summary>
    ''' Set in PopulateForm and used later for the document types, the web service and the results
    ''' form.
    ''' </summary>
    Private _dadosAcesso As AcessoServico

    ''' <summary>
    ''' One result per processed document. It is replaced in AnularDocumentos and again at the start
    ''' of Executar.
    ''' </summary>
    Private _listaResultados As List(Of ResultadosFaturacao) = New List(Of ResultadosFaturacao)

    ''' <summary>
    ''' _dadosAcesso must be assigned before CarregaDados, because CarregaDados calls GetTiposDocs
    ''' on it. Lines with a null or empty IDdoc are dropped.
    ''' </summary>
    Public Sub PopulateForm(linhasAgenda As List(Of LinhaAgenda))
        Dim acessos As AcessoAoServico = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        _dadosAcesso = acessos.[Get](1)
        _linhasAgenda = linhasAgenda.FindAll(Function(x) Not String.IsNullOrEmpty(x.IDdoc))
        CarregaDados()
        Preenche()
    End Sub

    Private Sub CarregaDados()
        ' Distinct means an IDdoc repeated across agenda lines is queried and listed once.
        Dim idsDocs As List(Of String) = _linhasAgenda.[Select](Function(x) x.IDdoc).Distinct().ToList()
        ' Returns before the dictionary is reset, so it keeps its previous content, which on a
        ' first call is the empty initial one.
        If idsDocs.Count = 0 Then Return
        Dim tiposdocs = _dadosAcesso.GetTiposDocs(New List(Of Faturacao.ExternalServices.TipoDoc) From {
            TipoDoc.FaturaRecibo
        })
        _dcIdDocHistorico = New Dictionary(Of String, Faturacao.ExternalServices.Domain.DocumentosHistorico)()
        Dim docService As FaturacaoService = New FaturacaoService()
        ' The ids go to the history lookup in the sublists GetSplittedList returns for a size of
        ' 1000, one query per sublist.
        Dim listaSplitIDdocs As List(Of List(Of String)) = Faturacao.Helpers.Utils.GetSplittedList(idsDocs, 1000)

        For Each ids In listaSplitIDdocs
            Dim dcdoc = docService.GetDicIdDocDocumentosHistorico(ApplicationHelper.GetCnnStrIdent(), New Faturacao.ExternalServices.Domain.DadosFiltro(ids))

            For Each iddoc In dcdoc.Keys
                Dim ok = tiposdocs.Contains(dcdoc(iddoc).TipoDoc)
                If Not ok Then
                    Continue For
                End If

                Dim jaAnulado = dcdoc(iddoc).Anulado
                If jaAnulado Then
                    Continue For
                End If

                ' The indexer overwrites instead of throwing if a key appears in more than one
                ' batch.
                _dcIdDocHistorico(iddoc) = dcdoc(iddoc)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Called at load and after every annulment run. Rows are rebuilt from the dictionary, so
    ''' removed documents disappear.
    ''' </summary>
    Private Sub Preenche()
        DGLinhas.Rows.Clear()

        For Each kvp In _dcIdDocHistorico
            Dim doc = kvp.Value
            Dim jaAnulado = doc.Anulado
            If jaAnulado Then
                Continue For
            End If

            ' The tick cell starts with the current state of chkMarcarDesmarcar. A value of 12.5
            ' shows as 12.50 in the current culture's format, followed by the currency for the
            ' school NIF.
            Dim linha = DGLinhas.Rows.Add(doc.GetNomeDoc(), doc.Entidade, doc.NomeEnt, doc.ValorTotal.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), chkMarcarDesmarcar.Checked)
            Dim NovaLinha = DGLinhas.Rows(linha)
            ' The Tag carries the document so GetLinhasSelecionadas can recover it without a
            ' lookup.
            NovaLinha.Tag = doc
        Next
    End Sub

    Private Function GetLinhasSelecionadas() As List(Of Faturacao.ExternalServices.Domain.DocumentosHistorico)
        Dim lista As List(Of Faturacao.ExternalServices.Domain.DocumentosHistorico) = New List(Of Faturacao.ExternalServices.Domain.DocumentosHistorico)()

        For i = 0 To DGLinhas.Rows.Count - 1
            Dim row = DGLinhas.Rows(i)
            Dim doc = TryCast(row.Tag, Faturacao.ExternalServices.Domain.DocumentosHistorico)
            If doc Is Nothing Then
                Continue For
            End If
            ' CBool of an unset cell (Nothing) gives False, so untouched rows are not selected.
            Dim ok = CBool(row.Cells(dgChkProcessar.Name).Value)
            If ok Then lista.Add(doc)
        Next

        Return lista
    End Function

    ''' <summary>
    ''' Checks run in a fixed order: password, then selection, then confirmation. Nothing is
    ''' annulled unless all three pass.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        Dim passValida = Faturacao.Helpers.Utils.PassDiariaValida(txtPass.Text)

        If Not passValida Then
            MyMsg.W("A password não é válida")
            Return
        End If

        Dim listaSel = GetLinhasSelecionadas()

        If listaSel.Count = 0 Then
            MyMsg.W("Não indicou os documentos que pretende anular")
            Return
        End If

        MyMsg.YN("Deseja criar anular os documentos selecionados?", Sub() AnularDocumentos(listaSel))
    End Sub

    Private Sub AnularDocumentos(lista As List(Of Faturacao.ExternalServices.Domain.DocumentosHistorico))
        Dim msgErr As String = ""
        ' If the connection test fails, the message is shown and the previous results are left as
        ' they were.
        Dim ok = Utils.TestarLigacao(msgErr)

        If Not ok Then
            MyMsg.W(msgErr)
        Else
            _listaResultados = New List(Of ResultadosFaturacao)
            callprogressbar(lista)
        End If
    End Sub

    Private Sub callprogressbar(lstDocs As List(Of Faturacao.ExternalServices.Domain.DocumentosHistorico))
        ' User name and id are read here, before the task starts, and passed to Executar as
        ' arguments.
        Dim nomeUtil As String = Utils.DaNomeUtilizador()
        Dim idUtil As String = CStr(SessionHelper.PKUtilizador)
        Dim pbar = New FrmProgressBar("JProcessarAnulacoesDoc", True)
        pbar.SetTitle("Anular documentos")
        ' The completion handler is registered before RunTask starts the work.
        pbar.Terminou(Sub() ConcluiuTarefa())
        pbar.RunTask(Sub() Executar(nomeUtil, idUtil, lstDocs, pbar))
    End Sub

    Private Sub Executar(utilizador As String, idUtilizador As String, lstDocs As List(Of Faturacao.ExternalServices.Domain.DocumentosHistorico), pbar As FrmProgressBar)
        ' The maximum is one above the document count because each document advances by 1 and the
        ' final report fills the bar. For 3 documents the maximum is 4, with reports 1, 2, 3 and
        ' then 4.
        Dim numDocs As Integer = lstDocs.Count + 1
        pbar.SetMinMaxProgressBar(0, numDocs)
        pbar.ReportProgress(0)
        _listaResultados = New List(Of ResultadosFaturacao)
        Dim wsdoc = New WsFaturacaoDocumentosV2(_dadosAcesso)
        Dim svcDoc = New DocumentosVendaService()
        Dim serv = New LogsService()
        ApplicationHelper.EstaAGerarDocumentoAgenda = True
        Dim cont = 0

        For Each doc In lstDocs
            Try
                Dim msgRes = ""
                ' The remote annulment comes first, and the local AnulaDocumento runs only if it
                ' succeeds. On failure msgRes holds the text filled by the web service.
                Dim okAnular = wsdoc.AnulaDoc(doc.Iddoc, msgRes)
                Dim msgAnular As String = ""

                If okAnular Then
                    msgRes = "Doc. Anulado"
                    Dim ok = svcDoc.AnulaDocumento(doc.Iddoc, utilizador)

                    ' When the remote annulment succeeded but the local step failed, the result is
                    ' still recorded as a success, so ConcluiuTarefa removes it from the list.
                    If Not ok Then
                        msgAnular = "O Documento foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                        _listaResultados.Add(New ResultadosFaturacao("", "", True, msgAnular, doc.NomeEnt, doc.NIF, doc.GetNomeDoc(), doc.Iddoc, doc.TipoDoc, doc.NumDoc, doc.Serie, doc.Entidade, doc.TipoDoc, False))
                    Else
                        _listaResultados.Add(New ResultadosFaturacao("", "", True, msgRes, doc.NomeEnt, doc.NIF, doc.GetNomeDoc(), doc.Iddoc, doc.TipoDoc, doc.NumDoc, doc.Serie, doc.Entidade, doc.TipoDoc, False))
                    End If
                Else
                    _listaResultados.Add(New ResultadosFaturacao("", "", False, msgRes, doc.NomeEnt, doc.NIF, doc.GetNomeDoc(), doc.Iddoc, doc.TipoDoc, doc.NumDoc, doc.Serie, doc.Entidade, doc.TipoDoc, False))
                End If

                ' Every document that does not throw gets a log entry, whether or not it was
                ' annulled. The message is msgRes and msgAnular joined by a colon.
                Dim d = New Faturacao.ExternalServices.Domain.Documento()
                d.IDdoc = doc.Iddoc
                d.Numero = doc.NumDoc
                d.TipoDocumento = doc.TipoDoc
                d.Serie = doc.Serie
                serv.GravaLogAnularDocumento(d, idUtilizador, "JProcessarAnulacoesDoc ()=> Executar", msgRes & ":" & msgAnular, utilizador)
                cont += 1
                pbar.ReportProgress(cont)
            Catch ex As Exception
                ' An exception is recorded as a failure with no log entry. Progress still
                ' advances, so the count stays aligned with the documents.
                _listaResultados.Add(New ResultadosFaturacao("", "", False, ex.Message, doc.NomeEnt, doc.NIF, doc.GetNomeDoc(), doc.Iddoc, doc.TipoDoc, doc.NumDoc, doc.Serie, doc.Entidade, doc.TipoDoc, False))
                cont += 1
                pbar.ReportProgress(cont)
            End Try
        Next

        pbar.ReportProgress(numDocs)
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
    End Sub

    Private Sub ConcluiuTarefa()
        ' A placeholder keeps the results form from being empty. Its IdDoc is empty, so the filter
        ' below never matches it.
        If _listaResultados.Count = 0 Then _listaResultados.Add(New ResultadosFaturacao("", "", True, "Não há resultados", "", "", "", "", "", 0, "", "", "", False))
        Dim resultados = New JResultadosFaturacao()
        resultados.PopulateForm(_listaResultados, _dadosAcesso)
        resultados.ShowDialog()
        ' Only successful results with an id are removed. Failed documents stay in the grid so
        ' they can be tried again.
        Dim lstIdDoc As List(Of String) = _listaResultados.FindAll(Function(x) x.Sucesso AndAlso Not String.IsNullOrEmpty(x.IdDoc)).[Select](Function(x) x.IdDoc).ToList()

        For Each iddoc In lstIdDoc
            If _dcIdDocHistorico.ContainsKey(iddoc) Then _dcIdDocHistorico.Remove(iddoc)
        Next

        Preenche()
    End Sub

    Private Sub chkMarcarDesmarcar_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarDesmarcar.CheckedChanged
        ' The handler acts only while the checkbox has focus, so changes made by code do not
        ' retick every row.
        If Not chkMarcarDesmarcar.Focused Then Return
        DGLinhas.Visible = False

        For Each row As Gizmox.WebGUI.Forms.DataGridViewRow In DGLinhas.Rows
            row.Cells(dgChkProcessar.Index).Value = chkMarcarDesmarcar.Checked
        Next

        DGLinhas.Visible = True
    End Sub
End Class
