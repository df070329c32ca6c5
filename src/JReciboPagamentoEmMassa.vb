' Pays a batch of pending documents from a grid by issuing one receipt per selected document.
' PopulateForm must run first: it stores the access data and documents, fills the account,
' payment-mode, document-type and series combos in that order, then builds the grid and total.
' BtGravar_Click validates the choices and hands the selection to callprogressbar. callprogressbar
' copies the control values and runs Executar under a progress dialog, with ConcluirTarefa as the
' completion step. Rows that cannot be batch-selected open JRecebimentos instead, and the row is
' removed once that form reports a saved receipt.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms

Public Class JReciboPagamentoEmMassa

    ''' <summary>
    ''' Raised by ConcluirTarefa after each batch run, whether or not any receipt was created.
    ''' </summary>
    Public Event GravouRecibos()

    ''' <summary>
    ''' Documents passed to PopulateForm. Each grid row's Tag points to one of them, and
    ''' CalculaTotal sums over the whole list, not just the selected rows.
    ''' </summary>
    Private LPendendes As List(Of ExternalServices.Domain.DocumentosHistorico)
    Dim dirtyWarning As New WarningOnDirty
    ''' <summary>
    ''' Filled by Executar with one entry per attempted receipt, shown by ConcluirTarefa, then
    ''' replaced with an empty list.
    ''' </summary>
    Private ListaResultados As New List(Of ResultadosFaturacao)
    Private _SerieDoc As String = ""
    Private ApiAgenda As DBASE.Services.Agendas.AgendaService
    Private DadosAcesso As AcessoServico
    Private DataDocumentoEmitir As DateTime
    Private _temAcessoContasCaixa As Boolean = False
    Private _lstSeries As New List(Of ExternalServices.Domain.SeriesDocs)
    ''' <summary>
    ''' Payment codes that keep the account combo for Angola and FendaTo NIFs. PopulateForm adds
    ''' "TRF" for some schools.
    ''' </summary>
    Private _modoPagContaCaixa As New List(Of String)({"MB", "RPT"})
    ''' <summary>
    ''' Read by MudaVisibilidadeConta, whose MovsBanc entries map a payment code to the account to
    ''' preselect.
    ''' </summary>
    Private _confGeral As ExternalServices.Domain.ConfiguracoesGerais
    Private _angola As Boolean = False
    Private _listaModosPagamento As New List(Of ExternalServices.Domain.ModosPagamento)
    ''' <summary>
    ''' Set by Executar when an exception stops the batch, and shown to the user in ConcluirTarefa.
    ''' Empty means no exception.
    ''' </summary>
    Private _ErroBarraProgresso As String = ""
    Private IDUtilizador As String
    Private Utilizador As String
    Private _DataDoc As DateTime
    ''' <summary>
    ''' Row whose receipt icon was last clicked. CriouReciboOutroMenu removes it after JRecebimentos
    ''' saves.
    ''' </summary>
    Private _currentRow As DataGridViewRow

    ''' <summary>
    ''' Sums ValorAPagar over every loaded document, e.g. 10.50 and 4.25 give "14.75". An empty list
    ''' gives "0.00".
    ''' </summary>
    Private Sub CalculaTotal()
        Dim Total As Decimal = LPendendes.Sum(Function(x As ExternalServices.Domain.DocumentosHistorico) CDec(x.ValorAPagar))
        TxtTotal.Text = Total.ToString("0.00")
    End Sub

    Public Sub PopulateForm(Acesso As AcessoServico, pagamentos As List(Of ExternalServices.Domain.DocumentosHistorico))
        ' Warnings are switched off while the form is filled, so the initial setup of controls
        ' does not mark it as edited. They are switched back on before the combos are loaded.
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        DadosAcesso = Acesso
        _angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)
        DataDocumentoEmitir = Now.Date
        LPendendes = pagamentos
        _temAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)

        DpDataDoc.Value = DataDocumentoEmitir
        ApiAgenda = New DBASE.Services.Agendas.AgendaService
        If ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIF_Zalrerio(SessionHelper.NIFEscola) Then
            _modoPagContaCaixa.Add("TRF")
        End If
        dirtyWarning.SetWarningsToEnableTo(True)
        Dim cnf As New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent())
        _confGeral = cnf.GetConfiguracoesGerais()

        ' Order matters here. The account combo must exist before the payment-mode combo selects
        ' "DD" and MudaVisibilidadeConta picks an account. The type combo must have a selection
        ' before PreencheComboSerie reads it.
        PreencheComboContaBancaria()
        PreencheComboModoPagamento()
        PreencheComboTipoDoc()
        PreencheComboSerie()

        ' Overrides whatever visibility MudaVisibilidadeConta set while the payment combo was
        ' being filled.
        cmbConta.Visible = _temAcessoContasCaixa

        PreencheGrid()
        CalculaTotal()
    End Sub

    Private Sub PreencheComboModoPagamento()
        Dim ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim msg As String = ""
        _listaModosPagamento = ws.GetModosPagamento(msg, False)
        Dim DT As New DataTable
        DT.Columns.Add("ID", GetType(String))
        DT.Columns.Add("Descricao", GetType(String))
        DT.AcceptChanges()

        For Each Modo In _listaModosPagamento
            ' The payment code is the combo value, and MudaVisibilidadeConta and Executar both
            ' read it back.
            DT.Rows.Add(Modo.CodMov, Modo.CodMov & " - " & Modo.Desc)
        Next

        DT.AcceptChanges()
        CmbModoPag.DataSource = DT
        CmbModoPag.DisplayMember = "Descricao"
        CmbModoPag.ValueMember = "ID"
        ' Applies the default mode and the matching cheque and account visibility. This is needed
        ' because the SelectedValueChanged handler ignores changes the user did not make.
        EscolheModo()
    End Sub

    Private Sub EscolheModo()
        CmbModoPag.SelectedValue = "DD"
        MudaVisibilidadeConta()
    End Sub

    ''' <summary>
    ''' Cheque panel is shown only for SIGE or SAGE schools and only when the chosen mode has Tipo
    ''' 1. SAGE schools also need the bank text box. When cash-account access is on, an account is
    ''' preselected from MovsBanc for the mode, or cleared if none is mapped. Angola and FendaTo
    ''' NIFs then hide and clear the account for modes outside _modoPagContaCaixa. Otherwise SIGE
    ''' schools see the combo only when an account was preselected, and other schools always see it.
    ''' </summary>
    Private Sub MudaVisibilidadeConta()
        Dim usaInoSIGE As Boolean = Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        Dim usaInoSAGE As Boolean = Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola)
        Dim Codmov As String = CStr(CmbModoPag.SelectedValue)
        If usaInoSIGE OrElse usaInoSAGE Then
            Dim modo = _listaModosPagamento.Find(Function(x) x.CodMov = Codmov)
            If modo IsNot Nothing AndAlso modo.Tipo = 1 Then
                pnlCheque.Visible = True
                If usaInoSAGE Then
                    lblBancoCheque.Visible = True
                    txtBancoCheque.Visible = True
                End If
            Else
                pnlCheque.Visible = False
            End If
        End If

        If Not _temAcessoContasCaixa Then
            cmbConta.Visible = False
        Else
            If _confGeral.MovsBanc IsNot Nothing AndAlso _confGeral.MovsBanc.Count > 0 Then
                Dim mvBanc = _confGeral.MovsBanc.Find(Function(x) x.CodMov = Codmov)
                If mvBanc IsNot Nothing Then
                    cmbConta.SelectedValue = mvBanc.ContaBanc
                Else
                    cmbConta.SelectedItem = Nothing
                End If
            End If
            ' Example: an Angola NIF with mode "DD" hides and clears the account and returns,
            ' while "MB" goes on to the visibility rules below.
            If ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola) Then
                If Not _modoPagContaCaixa.Contains(Codmov) Then
                    cmbConta.Visible = False
                    cmbConta.SelectedItem = Nothing
                    Exit Sub
                End If
            End If

            If _temAcessoContasCaixa Then
                If usaInoSIGE Then
                    cmbConta.Visible = cmbConta.SelectedItem IsNot Nothing

                Else
                    cmbConta.Visible = True
                End If
            Else
                cmbConta.Visible = False
                cmbConta.SelectedItem = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the combo only when the school has cash-account access, so without access it stays
    ''' unbound and is kept hidden.
    ''' </summary>
    Private Sub PreencheComboContaBancaria()
        If _temAcessoContasCaixa Then
            Dim dtCB As New DataTable
            dtCB.Columns.Add("ID", GetType(String))
            dtCB.Columns.Add("Descricao", GetType(String))
            dtCB.AcceptChanges()

            Dim ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
            Dim msg As String = ""
            Dim lContasBanc = ws.GetContasBancarias(msg)
            For Each ContaBanc In lContasBanc
                ' The value is the id from GetId. callprogressbar splits it back into account and
                ' bank ids with GetIdContaFromHash and GetIdBancoFromHash.
                dtCB.Rows.Add(ContaBanc.GetId(DadosAcesso), ContaBanc.Conta & " - " & ContaBanc.Descr)
            Next

            dtCB.AcceptChanges()
            cmbConta.DataSource = dtCB
            cmbConta.DisplayMember = "Descricao"
            cmbConta.ValueMember = "ID"
            ' Starts with no account chosen. VerificaModoPagContaBancaria then forces an explicit
            ' choice unless MudaVisibilidadeConta picks one.
            cmbConta.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Reloads the series for the currently selected document type and selects the default series
    ''' for that type. cmbTipoDoc_SelectedValueChanged calls it again when the user changes the
    ''' type.
    ''' </summary>
    Private Sub PreencheComboSerie()
        Dim apiAcesso As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim tipoDoc As String = CStr(cmbTipoDoc.SelectedValue)
        ' Kept in _lstSeries so BtGravar_Click can check the chosen series' type, date range and
        ' CodigoAT.
        _lstSeries = ApplicationHelper.GetSeriesRecibo(tipoDoc)


        Dim DTSeries As New DataTable
        DTSeries.Columns.Add("ID", GetType(String))
        DTSeries.Columns.Add("Descricao", GetType(String))
        DTSeries.AcceptChanges()

        For Each serie In _lstSeries
            DTSeries.Rows.Add(serie.Serie, serie.Serie & " - " & serie.DescricaoSerie)
        Next

        DTSeries.AcceptChanges()
        cmbSerie.DataSource = DTSeries
        cmbSerie.DisplayMember = "Descricao"
        cmbSerie.ValueMember = "ID"

        Dim SerieService As New Faturacao.Services.FaturacaoService
        ' Replaces DadosAcesso with the record returned by Get(1). From here on, type lookups,
        ' receipt creation and the forms opened later use that record rather than the one given to
        ' PopulateForm.
        DadosAcesso = apiAcesso.Get(1)
        Dim serieDefeito As String = SerieService.GetSeriePorDefeito(DadosAcesso, tipoDoc)
        cmbSerie.SelectedValue = serieDefeito
    End Sub

    ''' <summary>
    ''' Turns the selected history documents into receipt documents and snapshots every control
    ''' value into fields and locals. This lets Executar work from those values instead of the
    ''' controls. It then runs Executar in the progress dialog with ConcluirTarefa as the follow-up.
    ''' </summary>
    Private Sub callprogressbar(lstGravar As List(Of ExternalServices.Domain.DocumentosHistorico))
        Dim lDocsRecibo As New List(Of ExternalServices.Domain.Documento)
        For Each docHist In lstGravar
            ' Each receipt total is the amount to pay, not the document total. For example, a
            ' document of 100.00 with 40.00 to pay yields a 40.00 receipt.
            Dim docRecibo As New ExternalServices.Domain.Documento(docHist)
            docRecibo.TotalDocumento = docHist.ValorAPagar
            lDocsRecibo.Add(docRecibo)
        Next

        Utilizador = Utils.DaNomeUtilizador()
        IDUtilizador = SessionHelper.PKUtilizador.ToString()
        ' Only the date part is kept, so a time on the picker does not reach the receipt.
        _DataDoc = DpDataDoc.Value.Date
        _SerieDoc = CStr(cmbSerie.SelectedValue)

        Dim contaBancaria As String = ""
        Dim idBanco As String = ""
        ' Account and bank ids stay empty unless an account is both permitted and chosen.
        If _temAcessoContasCaixa And cmbConta.SelectedItem IsNot Nothing Then
            contaBancaria = ExternalServices.Domain.ContasBancarias.GetIdContaFromHash(CStr(cmbConta.SelectedValue))
            idBanco = ExternalServices.Domain.ContasBancarias.GetIdBancoFromHash(CStr(cmbConta.SelectedValue))
        End If

        Dim modopag As String = CStr(CmbModoPag.SelectedValue)
        Dim tipodoc As String = CStr(cmbTipoDoc.SelectedValue)
        Dim numCheque As String = txtCheque.Text
        Dim bancoCheque As String = txtBancoCheque.Text

        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        pbar.Run(Sub() Executar(modopag, tipodoc, numCheque, lDocsRecibo, bancoCheque, idBanco, contaBancaria, pbar),
                 Sub() ConcluirTarefa())
        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Issues the receipts one document at a time and records every outcome in ListaResultados.
    ''' Only saved receipts linked to an agenda get their lines written, a log entry and a progress
    ''' step.
    ''' </summary>
    Private Sub Executar(modopag As String, tipodoc As String, numCheque As String, lDocsRecibo As List(Of ExternalServices.Domain.Documento), bancoCheque As String, idBanco As String, contaBancaria As String, pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        ' One extra step lets the Finally block fill the bar. For example, 3 documents give a
        ' maximum of 4.
        Dim totalPassos As Integer = lDocsRecibo.Count + 1
        pbar.SetMinMaxProgressBar(0, totalPassos)
        pbar.ReportProgress(0)

        Try
            Dim ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
            ' Set for the duration of the run. BtGravar_Click refuses to start another batch while
            ' it is set, and every exit path here clears it.
            ApplicationHelper.EstaAGerarDocumentoAgenda = True
            Dim liquidacaoService As New DBASE.Services.Documentos.DocumentosLiquidacaoService
            Dim geralService As New DBASE.Services.Documentos.DocumentosGeralService
            Dim progresso As Integer = 0

            For Each docRecibo In lDocsRecibo
                ' Each call receives a one-element list, so one document fails on its own without
                ' affecting the others.
                Dim lDocs As New List(Of ExternalServices.Domain.Documento)
                lDocs.Add(docRecibo)
                Dim msg As String = ""
                Dim recibo As ExternalServices.Domain.Documento = ws.CriaRecibo(lDocs, modopag, _SerieDoc, tipodoc, msg, contaBancaria, _DataDoc, Utilizador, "", numCheque, bancoCheque, idBanco)
                ' A failed receipt is still listed, marked unsuccessful, with the service message
                ' and the client's name and NIF.
                If recibo Is Nothing Then
                    ListaResultados.Add(New ResultadosFaturacao("", "", False, msg, docRecibo.Cliente.Nome, docRecibo.Cliente.Nif, "", "", "", 0, docRecibo.Serie, docRecibo.Cliente.CodEntidade, "", False))
                Else
                    ListaResultados.Add(New ResultadosFaturacao("", "", True, msg, docRecibo.Cliente.Nome, docRecibo.Cliente.Nif, recibo.TipoDocExterno & " " & recibo.Serie & "/" & CStr(recibo.Numero), recibo.IDdoc, recibo.TipoDocumento, recibo.Numero, recibo.Serie, recibo.Cliente.CodEntidade, recibo.TipoDocExterno, False))
                    recibo.ModoPag = modopag
                    recibo.Cliente.Nome = docRecibo.Cliente.Nome
                    recibo.Cliente.Nif = docRecibo.Cliente.Nif
                    ' Without an agenda (id 0), the receipt is reported as created, but no receipt
                    ' lines or log are written and progress does not advance.
                    Dim idAgenda As Integer = geralService.GetIdAgendaDoDocumento(docRecibo.IDdoc)
                    If idAgenda = 0 Then
                        Continue For
                    End If
                    liquidacaoService.GravaReciboLinhas(recibo, idAgenda, False, DadosAcesso, Utilizador)
                    Dim logService As New Logs.LogsService
                    logService.GravaLogDocumento(recibo, IDUtilizador, "JReciboPagamentoEmMassa ()=> Executar", Utilizador, DadosAcesso)
                    progresso += 1
                    pbar.ReportProgress(progresso)
                End If
            Next

            ApplicationHelper.EstaAGerarDocumentoAgenda = False
        Catch ex As Exception
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            _ErroBarraProgresso = ex.Message.ToString() & vbCrLf & vbCrLf & ex.StackTrace.ToString()
        Finally
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            ' Moves the bar to its maximum however the loop ended.
            pbar.ReportProgress(totalPassos)
        End Try
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
    End Sub

    ''' <summary>
    ''' Runs after the batch and empties both the grid and LPendendes whatever the outcome. It shows
    ''' any exception, then the per-document results, then raises GravouRecibos.
    ''' </summary>
    Private Sub ConcluirTarefa()
        DG.Rows.Clear()
        LPendendes.Clear()
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
        If _ErroBarraProgresso <> "" Then
            MyMsg.W(_ErroBarraProgresso)
        End If
        If ListaResultados.Count > 0 Then
            Dim F As New JResultadosFaturacao
            F.PopulateForm(ListaResultados, DadosAcesso)
            F.ShowDialog()
        End If
        ' A new list, so a later batch does not show these results again.
        ListaResultados = New List(Of ResultadosFaturacao)
        RaiseEvent GravouRecibos()
    End Sub

    Private Sub Fechar(Msg As String, Documento As String, Total As Double, Id As String, NIF As String, TipoDoc As String, Serie As String, Numero As Integer)
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: a selection, no batch already running,
    ''' type, payment mode, series, series date range, series code, cheque data, and finally the
    ''' account.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        Dim lstGravar As List(Of ExternalServices.Domain.DocumentosHistorico) = GetSelecionados()
        If lstGravar.Count = 0 Then
            MyMsg.W("Não existem documentos selecionados para pagamento")
            Exit Sub
        End If

        ' Flag set by Executar while a batch is running.
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento não é possivel criar documento porque outros documentos estão a ser emitidos por parte de outro utilizador.")
            Exit Sub
        End If

        If cmbTipoDoc.SelectedItem Is Nothing Then
            MyMsg.W("Indique o tipo de documento")
            Exit Sub
        End If
        Dim TipoDocSel As String = CStr(cmbTipoDoc.SelectedValue)
        Dim TipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = TipoDocSel)
        If TipoDoc Is Nothing Then
            Exit Sub
        End If

        ' A payment mode is mandatory except for Recibo and Adiantamento_Pagamento types.
        If CmbModoPag.SelectedItem Is Nothing AndAlso TipoDoc.TipoIdent <> ExternalServices.TipoDoc.Recibo AndAlso Not (TipoDoc.TipoIdent = ExternalServices.TipoDoc.Adiantamento_Pagamento) Then
            MyMsg.W("Indique o modo de pagamento")
            Exit Sub
        End If

        If cmbSerie.SelectedItem Is Nothing Then
            MyMsg.W("Indique a série do documento")
            Exit Sub
        End If

        Dim dataEmissao = DpDataDoc.Value
        Dim serieDocSel As String = CStr(cmbSerie.SelectedValue)
        ' The series must be one loaded for this exact type and code.
        Dim serieDoc As ExternalServices.Domain.SeriesDocs = _lstSeries.Find(Function(x) x.TipoDoc = TipoDocSel And x.Serie = serieDocSel)
        If serieDoc Is Nothing Then
            MyMsg.W("A série " & "'" & serieDocSel & "' não é válida para o tipo de documento " & TipoDocSel)
            Exit Sub
        End If
        ' Both bounds are inclusive, so a date equal to DataInicial or DataFinal passes.
        If Not (dataEmissao >= serieDoc.DataInicial And dataEmissao <= serieDoc.DataFinal) Then
            MyMsg.W("A série " & "'" & serieDocSel & "' não é válida para o tipo de documento " & TipoDocSel)
            Exit Sub
        End If
        ' From the year in this check onward, and when the school communicates series for the
        ' invoice-receipt type, a series without CodigoAT is rejected.
        If dataEmissao.Year >= 2023 AndAlso ApplicationHelper.ComunicaSerie(SessionHelper.NIFEscola, ExternalServices.TipoDoc.FaturaRecibo_Credito) Then
            If String.IsNullOrEmpty(serieDoc.CodigoAT) Then
                MyMsg.W("A série " & "'" & serieDocSel & "' não está comunicada para o tipo de documento " & TipoDocSel)
                Exit Sub
            End If
        End If
        ' Visibility of the panel, set by MudaVisibilidadeConta, decides whether cheque data is
        ' required. SAGE schools need a bank name, and others need the account combo.
        If pnlCheque.Visible Then
            If txtCheque.Text = "" Then
                MyMsg.W("Indique o nº de cheque")
                Exit Sub
            End If
            If Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
                If txtBancoCheque.Text = "" Then
                    MyMsg.W("Indique o banco do cheque")
                    Exit Sub
                End If
            Else
                If cmbConta.SelectedItem Is Nothing Then
                    MyMsg.W("Indique o banco")
                    Exit Sub
                End If
            End If
        Else
            ' Clears any cheque number left from an earlier mode, so it is not sent with a
            ' non-cheque payment.
            txtCheque.Text = ""
        End If

        If Not VerificaModoPagContaBancaria() Then
            Exit Sub
        End If

        callprogressbar(lstGravar)

    End Sub
    ''' <summary>
    ''' With cash-account access, an account must be chosen for every payment mode, except modes
    ''' outside _modoPagContaCaixa for Angola and FendaTo NIFs.
    ''' </summary>
    Private Function VerificaModoPagContaBancaria() As Boolean
        If Not _temAcessoContasCaixa Then Return True
        If (ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola)) AndAlso Not _modoPagContaCaixa.Contains(CStr(CmbModoPag.SelectedValue)) Then Return True

        If cmbConta.SelectedItem Is Nothing Then
            MyMsg.W("Indique a conta bancária")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Only marks the dirty warning as in edit mode, and the pending document is not used.
    ''' </summary>
    Private Sub AtualizouValor(Pendente As ExternalServices.Domain.DocumentosPendentes)
        dirtyWarning.IsInEditMode = True
    End Sub
    ''' <summary>
    ''' Links the unsaved-changes warning to the save button.
    ''' </summary>
    Private Sub JRecebimentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
    End Sub

    ''' <summary>
    ''' Adds one row per document and stores the document in the row Tag for GetSelecionados and
    ''' DG_CellContentClick.
    ''' </summary>
    Private Sub PreencheGrid()

        Dim Icon As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Lista)


        Dim lista As List(Of ExternalServices.Domain.DocumentosHistorico) = LPendendes

        Dim LstagendaPagamentos As New Dictionary(Of String, String)

        For Each doc In lista
            ' A partly paid document, where the pending amount differs from the amount to pay,
            ' cannot be ticked. It shows orange values and an icon that opens JRecebimentos. For
            ' example, 50.00 pending with 20.00 to pay takes this branch.
            If doc.ValorPendente <> doc.ValorAPagar Then
                Dim intRow = DG.Rows.Add(doc.NomeEnt, doc.NIF, doc.GetNomeDoc, doc.DataDoc.ToString("dd-MM-yyyy"), doc.ValorTotal.ToString("0.00"), doc.ValorPendente.ToString("0.00"), doc.ValorAPagar.ToString("0.00"), False, Icon)
                DG.Rows(intRow).Cells(dgImgRecibo.Index).ToolTipText = "Abrir janela do recibos"
                DG.Rows(intRow).Cells(dgImgRecibo.Index).ReadOnly = False
                DG.Rows(intRow).Cells(dgtValorpagar.Index).Style.ForeColor = Color.Orange
                DG.Rows(intRow).Cells(dgtPendente.Index).Style.ForeColor = Color.Orange
                DG.Rows(intRow).Cells(dgChkSel.Index).ReadOnly = True
                DG.Rows(intRow).Cells(dgChkSel.Index).ToolTipText = "Este registo não pode ser selecionado"
            Else
                ' Fully payable rows start ticked or unticked to match the select-all box and have
                ' no icon, so clicks on them are ignored.
                Dim intRow = DG.Rows.Add(doc.NomeEnt, doc.NIF, doc.GetNomeDoc, doc.DataDoc.ToString("dd-MM-yyyy"), doc.ValorTotal.ToString("0.00"), doc.ValorPendente.ToString("0.00"), doc.ValorAPagar.ToString("0.00"), chkMarcarDesmarcar.Checked, Nothing)
                DG.Rows(intRow).Cells(dgImgRecibo.Index).ReadOnly = True
            End If
            DG.LastRow.Tag = doc
        Next

    End Sub

    ''' <summary>
    ''' Acts only while the combo has focus, so values set in code such as EscolheModo's "DD" do not
    ''' run the account logic twice.
    ''' </summary>
    Private Sub CmbModoPag_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbModoPag.SelectedValueChanged
        If Not CmbModoPag.Focused Then Exit Sub

        MudaVisibilidadeConta()
    End Sub

    ''' <summary>
    ''' Lists invoice-receipt types first, and the first of them becomes the default. Advance types
    ''' follow when the school has access, then debit types, then receipt types.
    ''' </summary>
    Private Sub PreencheComboTipoDoc()
        Dim dtTipoDoc As New DataTable
        dtTipoDoc.Columns.Add("ID", GetType(String))
        dtTipoDoc.Columns.Add("Descricao", GetType(String))
        dtTipoDoc.AcceptChanges()

        Dim tiposFatRBO = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.FaturaRecibo_Credito OrElse x.TipoIdent = ExternalServices.TipoDoc.Debito)
        Dim TiposFT = tiposFatRBO.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.FaturaRecibo_Credito)

        Dim tipoDocPorDefeito As String = Nothing
        For Each doc In TiposFT
            dtTipoDoc.Rows.Add(doc.CodTipoDoc, doc.CodTipoDoc & " - " & doc.Descr)
            If tipoDocPorDefeito Is Nothing Then
                tipoDocPorDefeito = doc.CodTipoDoc
            End If
        Next

        ' Dorbezo schools get neither advance nor debit types.
        If ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso) Then
            If Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
                Dim tiposAd = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.Adiantamento_Pagamento)
                For Each doc In tiposAd
                    dtTipoDoc.Rows.Add(doc.CodTipoDoc, doc.CodTipoDoc & " - " & doc.Descr)
                Next
            End If
        End If


        If Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
            Dim TiposRG = tiposFatRBO.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.Debito)
            For Each doc In TiposRG
                dtTipoDoc.Rows.Add(doc.CodTipoDoc, doc.CodTipoDoc & " - " & doc.Descr)
            Next
        End If

        Dim TipoRec = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = ExternalServices.TipoDoc.Recibo)
        For Each doc In TipoRec
            dtTipoDoc.Rows.Add(doc.CodTipoDoc, doc.CodTipoDoc & " - " & doc.Descr)
        Next


        ' Display and value members are set before the data source, so the binding uses the ID
        ' column for SelectedValue right away.
        cmbTipoDoc.DisplayMember = "Descricao"
        cmbTipoDoc.ValueMember = "ID"
        cmbTipoDoc.DataSource = dtTipoDoc
        If tipoDocPorDefeito IsNot Nothing Then
            cmbTipoDoc.SelectedValue = tipoDocPorDefeito
        End If
    End Sub

    ''' <summary>
    ''' On a user change of type, the series are reloaded and the payment mode is reset to "DD".
    ''' </summary>
    Private Sub cmbTipoDoc_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbTipoDoc.SelectedValueChanged
        If Not cmbTipoDoc.Focused Then Exit Sub

        PreencheComboSerie()
        EscolheModo()
    End Sub

    ''' <summary>
    ''' Rows with a read-only checkbox are always forced to unticked, whatever the select-all state.
    ''' The grid is hidden while the values change.
    ''' </summary>
    Private Sub chkMarcarDesmarcar_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarDesmarcar.CheckedChanged
        If Not chkMarcarDesmarcar.Focused Then Exit Sub
        DG.Visible = False
        For Each row As DataGridViewRow In DG.Rows
            If row.Cells(dgChkSel.Index).ReadOnly Then
                row.Cells(dgChkSel.Index).Value = False
            Else
                row.Cells(dgChkSel.Index).Value = chkMarcarDesmarcar.Checked
            End If
        Next
        DG.Visible = True
    End Sub

    ''' <summary>
    ''' Collects the Tag document of every ticked row, keeping grid order. Read-only rows are never
    ''' ticked, so partly paid documents are left out.
    ''' </summary>
    Private Function GetSelecionados() As List(Of ExternalServices.Domain.DocumentosHistorico)
        Dim ListaDocs As New List(Of ExternalServices.Domain.DocumentosHistorico)

        For Each row As DataGridViewRow In DG.Rows

            Dim chk As Boolean = CBool(row.Cells(dgChkSel.Index).Value)
            If chk Then
                ListaDocs.Add(row.Tag)
            End If
        Next
        Return ListaDocs
    End Function

    ''' <summary>
    ''' Opens JRecebimentos for a partly paid row when its icon is clicked. It needs the row's
    ''' agenda and the student's financial guardians, keyed by id.
    ''' </summary>
    Private Sub DG_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellContentClick

        If e.RowIndex < 0 Then Return

        Dim row As DataGridViewRow = DG.Rows(e.RowIndex)
        ' Stored before the column check, so any click on a row updates it.
        _currentRow = row

        If e.ColumnIndex = dgImgRecibo.Index Then
            ' Read-only or empty icon cells belong to fully payable rows and do nothing.
            If row.Cells(e.ColumnIndex).ReadOnly Then Exit Sub
            If row.Cells(e.ColumnIndex).Value Is Nothing Then Exit Sub

            Dim doc As ExternalServices.Domain.DocumentosHistorico = row.Tag
            Dim agendaService As New DBASE.Services.Agendas.AgendaService
            Dim agenda = agendaService.GetAgendaIdDoc(doc.Iddoc)
            ' Documents with no agenda cannot open the receipt window.
            If agenda Is Nothing OrElse agenda.ID = 0 Then
                Exit Sub
            End If

            Dim apiResponsaveis As New API.V1.ResponsaveisFinanceiros(ApplicationHelper.GetCnnStrIdent())
            Dim responsaveis = apiResponsaveis.GetResponsaveisAluno(agenda.IdAluno)
            Dim responsaveisDict As Dictionary(Of Integer, Responsavel) = responsaveis.ToDictionary(Function(x) x.Id, Function(y) y)
            Dim f As New JRecebimentos()
            f.PopulateForm(DadosAcesso, agenda, responsaveisDict)
            ' When the receipt window reports saved data, the clicked row is removed and its
            ' results are shown.
            AddHandler f.GravouDados, AddressOf CriouReciboOutroMenu
            f.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Removes only the grid row. LPendendes and the total shown are left unchanged.
    ''' </summary>
    Private Sub CriouReciboOutroMenu(LstResul As List(Of ResultadosFaturacao))

        If _currentRow IsNot Nothing Then
            DG.Rows.Remove(_currentRow)
        End If

        Dim f As New JResultadosRecibos()
        f.PopulateForm(DadosAcesso, LstResul)
        f.ShowDialog()
    End Sub

End Class
