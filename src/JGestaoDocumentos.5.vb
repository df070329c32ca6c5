Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services.Configuracoes
Imports Faturacao.DBASE.Models.Configuracoes
Imports Faturacao.DBASE.Models.Estados
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agenda
Imports Faturacao.DBASE.Services.Estados
Imports Faturacao.DBASE.Services.Utilizadores
Imports Faturacao.DBASE.Models.Utilizador
Imports Faturacao.DBASE.Services.Cobrancas
Imports Faturacao.DBASE.Models.Cobrancas
Imports Faturacao.Services
Imports Faturacao.DBASE.Models
Imports Faturacao.Logs
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Helpers.MyDatesUtils
Imports Faturacao.Helpers
Imports Faturacao.DBASE.Services
Imports TaskBarEx

Partial Public Class JGestaoDocumentos
    Inherits MilaLia.Core.Web.FormBase
    Implements ISecure

    Private Sub VerificaRefreshTabs()
        If (Me.TabControl1.SelectedItem Is Me.TabNotasCred) Then

            ' The flag is cleared before PopulateForm, so the tab is fully loaded only once until
            ' the flag is set again. Later visits only reapply the current filters.
            If _NeedRefreshNotasCredito Then
                _NeedRefreshNotasCredito = False
                Me.ConsultaNotasCredito1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                ' A fresh PopulateForm already uses the current filters, so the filter refresh is
                ' skipped.
                Exit Sub
            Else
                Me.ConsultaNotasCredito1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If

        If (Me.TabControl1.SelectedItem Is Me.TabNotasDebito) Then

            If _NeedRefreshNotasDebito Then
                _NeedRefreshNotasDebito = False
                Me.ConsultaNotasDebito1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                Exit Sub
            Else
                Me.ConsultaNotasDebito1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If

        If (Me.TabControl1.SelectedItem Is Me.TabLiquidacoes) Then

            If _NeedRefreshLiquidacoes Then
                _NeedRefreshLiquidacoes = False
                Me.ConsultaLiquidacoes1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                Exit Sub
            Else
                Me.ConsultaLiquidacoes1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If

        If (Me.TabControl1.SelectedItem Is Me.TabNotasLan) Then

            If _NeedRefreshNotasLancamento Then
                _NeedRefreshNotasLancamento = False
                Me.ConsultaNotasLancamento1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                Exit Sub
            Else
                Me.ConsultaNotasLancamento1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If

        If (Me.TabControl1.SelectedItem Is Me.TabNotasPagamento) Then

            If _NeedRefreshNotasPagamento Then
                _NeedRefreshNotasPagamento = False
                Me.ConsultaNotasPagamento1.PopulateForm(DadosAcesso, _LstAgenda, DcResponsaveis, txtCliente.Text, _DataDocInicio, _DataDocFim)
                Exit Sub
            Else
                Me.ConsultaNotasPagamento1.RefrescaDadosRelatorioFiltros(txtCliente.Text, _DataDocInicio, _DataDocFim)
            End If

        End If


        If (Me.TabControl1.SelectedItem Is Me.TabEmails) Then

            ' The e-mails grid has no refresh flag and is rebuilt every time its tab is selected.
            PreencheGridEmails()

        End If

    End Sub

    ''' <summary>
    ''' Selected external IDs, with duplicates collapsed by the HashSet. Assumes every row's Tag
    ''' holds a DocumentoDeVenda.
    ''' </summary>
    Public Function GetHashIdDocsSelecionados() As HashSet(Of String)

        Dim lst As New HashSet(Of String)

        For Each dvGridRow As Gizmox.WebGUI.Forms.DataGridViewRow In DGDocumentos.Rows

            Dim bSel As Boolean = CBool(dvGridRow.Cells(dgChkSelDoc.Index).Value)

            If bSel Then

                Dim dvRowDoc As DocumentoDeVenda = TryCast(dvGridRow.Tag, DocumentoDeVenda)
                lst.Add(dvRowDoc.ExternalIDdoc)

            End If

        Next

        Return lst

    End Function

    Public Function GetDocumentosSelecionados() As List(Of DocumentoDeVenda)

        Dim lst As New List(Of DocumentoDeVenda)

        For Each dvGridRow As Gizmox.WebGUI.Forms.DataGridViewRow In DGDocumentos.Rows

            Dim bSel As Boolean = CBool(dvGridRow.Cells(dgChkSelDoc.Index).Value)

            If bSel Then

                Dim dvRowDoc As DocumentoDeVenda = TryCast(dvGridRow.Tag, DocumentoDeVenda)
                lst.Add(dvRowDoc)

            End If

        Next

        Return lst

    End Function

    ''' <summary>
    ''' Returns every row's document, selected or not.
    ''' </summary>
    Public Function GetDocumentosDaGrid() As List(Of DocumentoDeVenda)

        Dim lst As New List(Of DocumentoDeVenda)

        For Each dvGridRow As Gizmox.WebGUI.Forms.DataGridViewRow In DGDocumentos.Rows


            Dim dvRowDoc As DocumentoDeVenda = TryCast(dvGridRow.Tag, DocumentoDeVenda)
            lst.Add(dvRowDoc)

        Next

        Return lst

    End Function

    Private Sub btGerarRefe_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btGerarRefe.Click

        Dim tiposDoc As HashSet(Of String) = DadosAcesso.GetTiposDocs(New List(Of TipoDoc) From {TipoDoc.Venda})

        ' Only sales documents that already have an external ID can receive a payment reference.
        Dim lstDocsSelecionados As List(Of DocumentoDeVenda) = Me.GetDocumentosDaGrid.FindAll(Function(x) tiposDoc.Contains(x.TipoDoc) AndAlso Not String.IsNullOrEmpty(x.ExternalIDdoc))

        Dim lstDocumentoFromWebSeltaLor As List(Of DocumentosHistorico) = Nothing


        ' Without a student the list stays Nothing when passed to the form. With a student but no
        ' eligible documents it is an empty list, and the service is not called.
        If _IdAluno > 0 Then

            If lstDocsSelecionados.Count = 0 Then

                lstDocumentoFromWebSeltaLor = New List(Of DocumentosHistorico)

            Else

                ' Distinct, so each document is requested from the service once.
                Dim lstIdDocs = (From c In lstDocsSelecionados
                                Select c.ExternalIDdoc).Distinct.ToList
                Dim dadosFiltroConsultaUtentes As New DadosFiltro(New List(Of String), True, tiposDoc.ToList, lstIdDocs)


                Dim webServicesDocumentos1 As New WsFaturacaoDocumentosV2(DadosAcesso)
                Dim stErro As String = ""
                lstDocumentoFromWebSeltaLor = webServicesDocumentos1.GetDocumentosHistorico(stErro, dadosFiltroConsultaUtentes)

            End If

        End If

        Dim frm As New JDocumentosReferMultibanco
        frm.PopulateForm(DadosAcesso, lstDocumentoFromWebSeltaLor)
        frm.ShowDialog()

    End Sub

    Private Sub btAnularSelecionados_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btAnularSelecionados.Click

        Dim lstsel As List(Of DocumentoDeVenda) = GetDocumentosSelecionados()
        If lstsel.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende anular")
            Exit Sub
        End If

        ' The selection is captured now, so the cancel uses the rows checked at confirmation time.
        MyMsg.YN("Deseja Anular o documentos selecionados?", Sub() Me.AnularDocumentosSel(lstsel))

    End Sub


    Private Sub AnularDocumentosSel(ByVal lstDoc As List(Of DocumentoDeVenda))

        ' Blocks cancelling while another user is generating documents from the agenda.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then

            Dim stAvisoAGerar = "Não pode continuar porque outro utilizador já está a gerar documentos."
            MyMsg.W(stAvisoAGerar)
            Exit Sub

        End If

        ' Read on this thread before the work starts. The background step then uses the stored
        ' value.
        Me._Utilizador = Utils.DaNomeUtilizador()
        Dim bEnviarCopiaResponsavel = Not FaturacaoService.UsaDalraBex(SessionHelper.NIFEscola)

        Dim frmPBarr = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")

        ' The first delegate does the work with progress reporting. The second runs when it
        ' finishes and shows the results.
        frmPBarr.Run(Sub() Me.ExecutarAnularDocumentosSel(lstDoc, frmPBarr), Sub() Me.ConcluiuAnularSelecionados())

        frmPBarr.ShowDialog()

    End Sub


    Private Sub ExecutarAnularDocumentosSel(ByVal lstDocsSelecionados As List(Of DocumentoDeVenda), ByVal pbar As FrmProgressBar)

        ' Reset on every run so an error from an earlier cancel is not shown again.
        Me._erroBarraProgresso = ""

        ' One more than the document count: the loop advances the bar once per document and the
        ' Finally block supplies the last step. For 3 documents the maximum is 4; the loop reaches
        ' 3 and completion sets 4.
        Dim total As Integer = lstDocsSelecionados.Count + 1
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(0)

        Me._lstResultados = New List(Of String)


        Try

            Dim webServicesDocumentos1 As New WsFaturacaoDocumentosV2(DadosAcesso)
            Dim docsService As New DocumentosVendaService
            Dim logsService1 As New LogsService
            Dim stMsg As String
            Dim bRes As Boolean
            Dim progresso As Integer = 0
            For Each dvDoc As DocumentoDeVenda In lstDocsSelecionados

                stMsg = ""
                ' The document is cancelled on the remote billing service first. The local record
                ' is only marked cancelled after the remote call succeeds.
                bRes = webServicesDocumentos1.AnulaDoc(dvDoc.ExternalIDdoc, stMsg)

                Dim errLocal As String = ""
                If bRes Then
                    stMsg = "Doc. Anulado"
                    Dim bAnuladoLocal As Boolean = docsService.AnulaDocumento(dvDoc.ExternalIDdoc, Me._Utilizador)
                    ' The remote cancel cannot be undone at this point, so a local failure is only
                    ' reported, not rolled back.
                    If Not bAnuladoLocal Then
                        errLocal = String.Format("O Documento {0} foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido", dvDoc.GetDescricaoDoc)
                        Me._lstResultados.Add(errLocal)
                    End If

                Else
                    Me._lstResultados.Add(String.Format("{0} - {1}", dvDoc.GetDescricaoDoc, stMsg))
                End If

                Dim docParaLog As New Faturacao.ExternalServices.Domain.Documento
                docParaLog.IDdoc = dvDoc.ExternalIDdoc
                docParaLog.Numero = dvDoc.Numero
                docParaLog.TipoDocumento = dvDoc.TipoDoc
                docParaLog.Serie = dvDoc.Serie

                ' One log entry per document, whether it succeeded or failed. The text is the
                ' service message and the local error joined by a colon.
                logsService1.GravaLogAnularDocumento(docParaLog, IDUtilizador, "JGestaoDocumentos ()=> AnularDocumento", String.Concat(stMsg, ":", errLocal), Me._Utilizador)

                progresso += 1
                pbar.ReportProgress(progresso)

            Next

        Catch ex As Exception

            ' An exception here stops the loop, so later documents are neither cancelled nor
            ' logged. Messages already collected in _lstResultados are still shown.
            Me._erroBarraProgresso = ex.ToString

        Finally
            ' Runs even after an exception, so the bar always reaches its maximum and the
            ' completion callback still sees a finished bar.
            pbar.ReportProgress(total)

        End Try

    End Sub

    ''' <summary>
    ''' Errors are shown first, then per-document messages. Afterwards the data is reloaded and
    ''' refiltered so cancelled documents show their new state.
    ''' </summary>
    Private Sub ConcluiuAnularSelecionados()

        If Me._erroBarraProgresso <> "" Then
            Dim frmDadosErro As New JAvisos
            frmDadosErro.PopulateForm(New List(Of String) From {Me._erroBarraProgresso})
            frmDadosErro.ShowDialog()
        End If

        If Me._lstResultados.Count > 0 Then

            Dim jAv As New JAvisos
            jAv.PopulateForm(Me._lstResultados)
            jAv.ShowDialog()

        End If

        CarregaDados(True)

        FiltraPreenche()

    End Sub



#Region "Tab Emails "

    Private Sub chkNaoEnviadosPorEmail_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkNaoEnviadosPorEmail.CheckedChanged

        ' Only a user click refilters. Changes made from code while the box is not focused are
        ' ignored.
        If Not chkNaoEnviadosPorEmail.Focused Then Exit Sub
        FiltraPreenche()

    End Sub

#End Region



    Private Sub BtExportarDados_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtExportarDados.Click
        'Exportar para excel
        Dim dtExport As New DataTable
        ' Header texts become DataTable column names, so they must be distinct. A repeated header
        ' throws when the column is added.
        dtExport.Columns.Add(dgtEmailProcesso.HeaderText, GetType(String))
        dtExport.Columns.Add(dgtEmailNome.HeaderText, GetType(String))
        dtExport.Columns.Add(dgtEmailsNIF.HeaderText, GetType(String))
        dtExport.Columns.Add(dgtEmail_endereco.HeaderText, GetType(String))
        dtExport.AcceptChanges()

        For Each dgRow As DataGridViewRow In DGEmails.Rows

            ' Values are passed in the same order as the columns above, and every cell is written
            ' as text.
            dtExport.Rows.Add(CStr(dgRow.Cells(dgtEmailProcesso.Index).Value),
                            CStr(dgRow.Cells(dgtEmailNome.Index).Value),
                            CStr(dgRow.Cells(dgtEmailsNIF.Index).Value),
                            CStr(dgRow.Cells(dgtEmail_endereco.Index).Value))

        Next

        Dim bytes = Faturacao.Helpers.Utils.ExportToNewByteArrayExcel2007(dtExport)
        MyBase.SendFile(bytes, "Emails.xlsx", MilaLia.Core.[Shared].DownloadContentType.Attachment)
    End Sub

End Class
