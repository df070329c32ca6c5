' Issues receipts for a caller-supplied list of pending payment records (DadosMB). PopulateForm
' stores the records, loads the general configuration, fills the bank account, payment mode,
' document type and series combos, then fills the grid and total. On save, BtGravar_Click
' validates the choices, and callprogressbar copies each record's document into LDocsRecibo,
' optionally grouped by client NIF. Executar then runs inside a progress dialog and calls
' CriaRecibo once per document or group, recording a ResultadosFaturacao per attempt plus agenda
' settlement lines and a log. ConcluirTarefa shows errors and results and raises GravouRecibos;
' the shared flag ApplicationHelper.EstaAGerarDocumentoAgenda marks a run in progress.
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.Services
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Logs
Imports MilaLia.Core.Extensions.Collections

Partial Public Class JReciboPagamentoMB
    Inherits MilaLia.Core.Web.FormBase

    Public Event ErroConcurrencial()
    ''' <summary>
    ''' Tracks unsaved edits. PopulateForm turns its warnings off while the date is set in code, and
    ''' the Load handler attaches it to BtGravar.
    ''' </summary>
    Dim dirtyWarning As New WarningOnDirty
    Public Event GravouRecibos()
    ''' <summary>
    ''' Receives one entry per receipt attempt in Executar, successful or not. ConcluirTarefa shows
    ''' it and then replaces it with an empty list, so each run starts empty.
    ''' </summary>
    Private ListaResultados As New List(Of ResultadosFaturacao)
    Private ApiAgenda As AgendaService
    Private PopupResultados As New JResultadosFaturacao
    Public DeixaEditarValorPendente As Boolean = True

    Private DcNifs As New Dictionary(Of String, String), DcClientesServico As New Dictionary(Of String, String)

    Private _SerieDoc As String = ""

    Private DadosAcesso As AcessoServico

    Private DataDocumentoEmitir As Date

    Private _temAcessoContasCaixa As Boolean = False
    Private _lstSeries As New List(Of SeriesDocs)

    ''' <summary>
    ''' Payment mode codes that keep the bank account combo usable when the school is Angolan or
    ''' IsNIF_FendaTo holds. PopulateForm adds TRF for two NIF checks; for any other code,
    ''' MudaVisibilidadeConta hides the combo and VerificaModoPagContaBancaria skips the account
    ''' requirement.
    ''' </summary>
    Dim _modoPagContaCaixa As New List(Of String)(New String() {"MB", "RPT"})
    Private _confGeral As ExternalServices.Domain.ConfiguracoesGerais
    Private _angola As Boolean = False
    Private _listaModosPagamento As New List(Of ModosPagamento)

    Private _soModosTransf As Boolean

    Private _ErroBarraProgresso As String = ""
    Private IDUtilizador As String
    Private Utilizador As String
    ''' <summary>
    ''' Rebuilt from LPendendes on every save, so a second save starts from the current pending
    ''' records.
    ''' </summary>
    Private LDocsRecibo As New List(Of Documento)
    Private _DataDoc As Date
    ''' <summary>
    ''' Holds the caller's list by reference: CalculaTotal, PreencheGrid and callprogressbar all
    ''' read this same list.
    ''' </summary>
    Private LPendendes As List(Of DadosMB)

    ''' <summary>
    ''' Sums Valor through CDec, so an empty list shows 0, and a value CDec cannot convert throws
    ''' here.
    ''' </summary>
    Private Sub CalculaTotal()
        Dim Total As Decimal = LPendendes.Sum(Function(x) CDec(x.Valor))
        TxtTotal.Text = Total.ToString
    End Sub

    ''' <summary>
    ''' Must run before the form is used, because it sets DadosAcesso, LPendendes and the flags
    ''' every other method reads. The order matters: _temAcessoContasCaixa and _confGeral must exist
    ''' before PreencheComboModoPagamento, whose EscolheModo call reads both through
    ''' MudaVisibilidadeConta. The account combo must be filled first so that MudaVisibilidadeConta
    ''' has items to select.
    ''' </summary>
    Public Sub PopulateForm(ByVal Acesso As AcessoServico, ByVal pagamentos As List(Of DadosMB), Optional ByVal soModosTransf As Boolean = False, Optional ByVal permiteAgrupar As Boolean = False)
        dirtyWarning.SetOriginalWarningControlTemplate()

        dirtyWarning.SetWarningsToEnableTo(False)

        _soModosTransf = soModosTransf
        _angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)

        DadosAcesso = Acesso

        DataDocumentoEmitir = Now.Date

        LPendendes = pagamentos
        _temAcessoContasCaixa = ApplicationHelper.TemAcessoContasCaixa(SessionHelper.NIFEscola)

        ' The grouping checkbox is only shown and pre-checked when the caller allows it; otherwise
        ' callprogressbar reads whatever state the designer gave it.
        If permiteAgrupar Then
            chkAgrupar.Visible = True
            chkAgrupar.Checked = True
        End If

        DpDataDoc.Value = DataDocumentoEmitir

        ApiAgenda = New AgendaService

        If ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola) OrElse ApplicationHelper.IsNIF_Zalrerio(SessionHelper.NIFEscola) Then
            _modoPagContaCaixa.Add("TRF")
        End If

        dirtyWarning.SetWarningsToEnableTo(True)

        ' Must be loaded before the combos below, because MudaVisibilidadeConta reads
        ' _confGeral.MovsBanc to preselect the account for a payment mode.
        Dim confSerVice As New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.GetCnnStrIdent)
        _confGeral = confSerVice.GetConfiguracoesGerais

        PreencheComboContaBancaria()
        PreencheComboModoPagamento()
        PreencheComboTipoDoc()
        ' PreencheComboSerie reads cmbTipoDoc.SelectedValue, so it must follow
        ' PreencheComboTipoDoc. It also replaces DadosAcesso with the record from
        ' AcessoAoServico.Get(1), and every later web service call uses that record.
        PreencheComboSerie()
        ' Sets visibility from access alone, which overrides what MudaVisibilidadeConta decided
        ' for the default payment mode during PreencheComboModoPagamento.
        cmbConta.Visible = _temAcessoContasCaixa
        PreencheGrid()
        CalculaTotal()
    End Sub

    ''' <summary>
    ''' Fetches the payment modes and keeps a school-specific subset. Under IsNIFRalvoVan,
    ''' _soModosTransf keeps descriptions containing TRANSF and otherwise keeps code MB or a
    ''' description containing MULTIBANCO. One specific NIF keeps only RRB, and every other school
    ''' keeps MB/MULTIBANCO. For example, a mode MB with description Multibanco becomes the row ID
    ''' "MB", text "MB - Multibanco".
    ''' </summary>
    Private Sub PreencheComboModoPagamento()
        Dim wsFatDocsV2 As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim msgErros As String = ""

        _listaModosPagamento = wsFatDocsV2.GetModosPagamento(msgErros, False)

        If ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) Then
            If _soModosTransf Then
                _listaModosPagamento = _listaModosPagamento.FindAll(Function(x) x.Desc.ToUpper.Contains("TRANSF"))
            Else
                _listaModosPagamento = _listaModosPagamento.FindAll(Function(x) x.CodMov.IsIn("MB") OrElse x.Desc.ToUpper.Contains("MULTIBANCO"))
            End If
        ElseIf SessionHelper.NIFEscola = "511214758" Then
            _listaModosPagamento = _listaModosPagamento.FindAll(Function(x) x.CodMov.IsIn("RRB"))
        Else
            _listaModosPagamento = _listaModosPagamento.FindAll(Function(x) x.CodMov.IsIn("MB") OrElse x.Desc.ToUpper.Contains("MULTIBANCO"))
        End If

        Dim data As New DataTable
        data.Columns.Add("ID", GetType(String))
        data.Columns.Add("Descricao", GetType(String))
        data.AcceptChanges()

        For Each itm In _listaModosPagamento
            data.Rows.Add(itm.CodMov, itm.CodMov + " - " + itm.Desc)
        Next

        data.AcceptChanges()
        CmbModoPag.DataSource = data
        CmbModoPag.DisplayMember = "Descricao"
        CmbModoPag.ValueMember = "ID"

        ' The SelectedValueChanged handler ignores changes made while the combo is unfocused, so
        ' the default must be applied and the account visibility refreshed here.
        EscolheModo()

    End Sub

    ''' <summary>
    ''' Picks RFB for IsNIFRalvoVan schools and MB otherwise, then refreshes the cheque and account
    ''' controls for that mode.
    ''' </summary>
    Private Sub EscolheModo()
        If ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) Then
            CmbModoPag.SelectedValue = "RFB"
        Else
            CmbModoPag.SelectedValue = "MB"
        End If
        MudaVisibilidadeConta()
    End Sub

    ''' <summary>
    ''' Lets the caller preselect a mode after PopulateForm; MudaVisibilidadeConta is called
    ''' directly because a programmatic change does not reach the focus-guarded handler.
    ''' </summary>
    Public Sub SetModoPag(ByVal modo As String)
        CmbModoPag.SelectedValue = modo
        MudaVisibilidadeConta()
    End Sub

    ''' <summary>
    ''' Adjusts the controls for the selected mode in two stages. When UsaInovarSIGE or
    ''' UsaInovar_SAGE holds, a mode with Tipo 1 shows the cheque panel, and only SAGE also shows
    ''' the cheque bank fields. Otherwise pnlCheque is left as it was. The account combo is then
    ''' preselected from the MovsBanc mapping and hidden or shown by the access and school rules.
    ''' </summary>
    Private Sub MudaVisibilidadeConta()

        Dim usaInovarSige As Boolean = Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        Dim usaInovarSage As Boolean = Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola)

        Dim CodMov As String = CmbModoPag.SelectedValue
        If usaInovarSige OrElse usaInovarSage Then
            Dim ModoPagSelecionado = _listaModosPagamento.Find(Function(x) x.CodMov = CodMov)

            If ModoPagSelecionado IsNot Nothing AndAlso ModoPagSelecionado.Tipo = 1 Then
                pnlCheque.Visible = True
                If usaInovarSage Then
                    lblBancoCheque.Visible = True
                    txtBancoCheque.Visible = True
                End If

            Else
                pnlCheque.Visible = False
            End If
        End If

        If Not _temAcessoContasCaixa Then
            cmbConta.Visible = False
            Exit Sub
        End If

        'contaBancaria
        If _confGeral.MovsBanc IsNot Nothing AndAlso _confGeral.MovsBanc.Count > 0 Then
            ' For example, if MovsBanc maps CodMov MB to ContaBanc X, choosing MB selects account
            ' X; a mode with no mapping clears the selection.
            Dim itm As MovimentoBancConta = _confGeral.MovsBanc.Find(Function(x) x.CodMov = CodMov)
            If itm IsNot Nothing Then
                cmbConta.SelectedValue = itm.ContaBanc
            Else
                cmbConta.SelectedItem = Nothing
            End If

        End If

        ' For these schools, a mode outside _modoPagContaCaixa hides the account combo and clears
        ' it, so callprogressbar then sends no account or bank.
        If _angola OrElse ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola) Then
            If Not _modoPagContaCaixa.Contains(CodMov) Then
                cmbConta.Visible = False
                cmbConta.SelectedItem = Nothing
                Exit Sub
            End If
        End If

        If _temAcessoContasCaixa Then
            ' Under UsaInovarSIGE, the combo is shown only when the MovsBanc lookup above found an
            ' account.
            If usaInovarSige Then
                cmbConta.Visible = cmbConta.SelectedItem IsNot Nothing
            Else
                cmbConta.Visible = True
            End If
        Else
            cmbConta.Visible = False
            cmbConta.SelectedItem = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Each row's ID is itm.GetId(DadosAcesso), which callprogressbar later splits back into
    ''' account and bank ids through ContasBancarias.GetIdContaFromHash and GetIdBancoFromHash. The
    ''' combo starts with nothing selected.
    ''' </summary>
    Private Sub PreencheComboContaBancaria()
        If Not _temAcessoContasCaixa Then
            Exit Sub
        End If

        Dim data As New DataTable
        data.Columns.Add("ID", GetType(String))
        data.Columns.Add("Descricao", GetType(String))
        data.AcceptChanges()

        Dim wsFatDocs As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim msgErros As String = ""
        Dim lst As List(Of Faturacao.ExternalServices.Domain.ContasBancarias) = wsFatDocs.GetContasBancarias(msgErros)

        For Each itm In lst
            data.Rows.Add(itm.GetId(DadosAcesso), itm.Conta + " - " + itm.Descr)
        Next

        data.AcceptChanges()
        cmbConta.DataSource = data
        cmbConta.DisplayMember = "Descricao"
        cmbConta.ValueMember = "ID"

        cmbConta.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' Loads the series for the selected document type into _lstSeries, which BtGravar_Click later
    ''' uses to validate the chosen series and its date range. It then selects the default series
    ''' returned by GetSeriePorDefeito.
    ''' </summary>
    Private Sub PreencheComboSerie()
        Dim contasacesso As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim codTipoDoc As String = cmbTipoDoc.SelectedValue
        _lstSeries = ApplicationHelper.GetSeriesRecibo(codTipoDoc)

        Dim data As New DataTable
        data.Columns.Add("ID", GetType(String))
        data.Columns.Add("Descricao", GetType(String))
        data.AcceptChanges()

        For Each itm In _lstSeries
            data.Rows.Add(itm.Serie, itm.Serie + " - " + itm.DescricaoSerie)
        Next

        data.AcceptChanges()
        cmbSerie.DataSource = data
        cmbSerie.DisplayMember = "Descricao"
        cmbSerie.ValueMember = "ID"

        Dim FatService As New FaturacaoService
        DadosAcesso = contasacesso.Get(1)
        Dim serie As String = FatService.GetSeriePorDefeito(DadosAcesso, codTipoDoc)

        cmbSerie.SelectedValue = serie
    End Sub

    ''' <summary>
    ''' Reads every UI value on the form's own thread before Executar runs under the progress
    ''' dialog, and passes those values to it as arguments or fields.
    ''' </summary>
    Private Sub callprogressbar()
        Dim ModoPag As String = CmbModoPag.SelectedValue
        Dim codTipoDoc As String = cmbTipoDoc.SelectedValue
        Dim numCheque As String = txtCheque.Text
        Dim bancoCheque As String = txtBancoCheque.Text

        LDocsRecibo = New List(Of Documento)

        For Each pend In LPendendes
            Dim Doc As Documento = pend.DocumentoPrimavera

            ' Sets each document's total to its pending value, so the receipt settles the full
            ' outstanding amount. This changes the document object held by the pending record
            ' itself.
            Doc.TotalDocumento = Doc.ValorPendente
            LDocsRecibo.Add(Doc)
        Next

        Utilizador = Utils.DaNomeUtilizador()
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _DataDoc = DpDataDoc.Value.Date

        _SerieDoc = cmbSerie.SelectedValue
        Dim contaBancaria As String = ""
        Dim idBanco As String = ""
        ' Account and bank ids stay empty unless the user has access and an account is selected.
        If _temAcessoContasCaixa And (cmbConta.SelectedItem IsNot Nothing) Then
            contaBancaria = ContasBancarias.GetIdContaFromHash(cmbConta.SelectedValue)
            idBanco = ContasBancarias.GetIdBancoFromHash(cmbConta.SelectedValue)
        End If


        Dim agrupar As Boolean = chkAgrupar.Checked
        Dim dcDocsAgrupado As Dictionary(Of String, List(Of Documento)) = Nothing
        ' Groups documents by Cliente.Nif so that Executar makes one receipt per client. For
        ' example, documents for NIFs A, A and B give two groups: A with two documents and B with
        ' one.
        If agrupar Then
            dcDocsAgrupado = New Dictionary(Of String, List(Of Documento))
            For Each Doc As Documento In LDocsRecibo
                If Not dcDocsAgrupado.ContainsKey(Doc.Cliente.Nif) Then
                    dcDocsAgrupado.Add(Doc.Cliente.Nif, New List(Of Documento))
                End If
                dcDocsAgrupado(Doc.Cliente.Nif).Add(Doc)
            Next
        End If

        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString, "A processar")
        ' Run receives the work (Executar) and the completion callback (ConcluirTarefa), and
        ' ShowDialog keeps this method waiting until the dialog closes.
        pbar.Run(Sub() Me.Executar(ModoPag, codTipoDoc, numCheque, bancoCheque, idBanco, contaBancaria, pbar, dcDocsAgrupado), Sub() Me.ConcluirTarefa())
        pbar.ShowDialog()
    End Sub
    Private Sub Executar(ByVal modopag As String, ByVal tipodoc As String, ByVal numCheque As String, ByVal bancoCheque As String, ByVal idBanco As String, ByVal contaBancaria As String, ByVal pbar As TaskBarEx.FrmProgressBar, dcDocsAgrupado As Dictionary(Of String, List(Of Documento)))

        ' Counts one step per receipt call plus one, so the report in Finally can always fill the
        ' bar. For example, 5 documents in 2 groups give a maximum of 3.
        Dim maxProgress As Integer = LDocsRecibo.Count + 1
        If dcDocsAgrupado IsNot Nothing Then
            maxProgress = dcDocsAgrupado.Count + 1
        End If
        pbar.SetMinMaxProgressBar(0, maxProgress)
        pbar.ReportProgress(0)
        _ErroBarraProgresso = ""
        Try
            Dim wsFatDocsV2 As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

            ' While this shared flag is set, BtGravar_Click refuses to start another run; every
            ' exit path below clears it.
            ApplicationHelper.EstaAGerarDocumentoAgenda = True
            Dim ApiLiquidacoes = New DocumentosLiquidacaoService
            Dim docService As New DocumentosGeralService
            Dim k As Integer = 0
            If dcDocsAgrupado IsNot Nothing Then
                For Each itm In dcDocsAgrupado
                    Dim lstDocs As List(Of Documento) = itm.Value
                    ' In grouped mode the client name, NIF and agenda lookup all come from the
                    ' first document of the group.
                    Dim docAssociadoAoPendido As Documento = lstDocs.First
                    Dim msgErros As String = ""
                    Dim doc As Documento = wsFatDocsV2.CriaRecibo(lstDocs, modopag, _SerieDoc, tipodoc, msgErros, contaBancaria, _DataDoc, Utilizador, "", numCheque, bancoCheque, idBanco)
                    ' CriaRecibo returns Nothing on failure, with the reason in msgErros; the
                    ' failure row uses _SerieDoc because there is no receipt to read a series
                    ' from.
                    If doc Is Nothing Then
                        ListaResultados.Add(New ResultadosFaturacao("", "", False, msgErros, docAssociadoAoPendido.Cliente.Nome, docAssociadoAoPendido.Cliente.Nif, "", "", "", 0, _SerieDoc, docAssociadoAoPendido.Cliente.CodEntidade, "", False))
                    Else
                        ListaResultados.Add(New ResultadosFaturacao("", "", True, msgErros, docAssociadoAoPendido.Cliente.Nome, docAssociadoAoPendido.Cliente.Nif, doc.TipoDocExterno & " " & doc.Serie & "/" & doc.Numero, doc.IDdoc, doc.TipoDocumento, doc.Numero, doc.Serie, doc.Cliente.CodEntidade, doc.TipoDocExterno, False))
                        ' Copies the payment mode and the source client's name and NIF onto the
                        ' returned receipt before it is used for agenda lines and the log.
                        doc.ModoPag = modopag
                        doc.Cliente.Nome = docAssociadoAoPendido.Cliente.Nome
                        doc.Cliente.Nif = docAssociadoAoPendido.Cliente.Nif
                        Dim idAgenda = docService.GetIdAgendaDoDocumento(docAssociadoAoPendido.IDdoc)
                        ' Settlement lines are written only when the source document is linked to
                        ' an agenda, that is, when the id is above zero.
                        If idAgenda > 0 Then
                            ApiLiquidacoes.GravaReciboLinhas(doc, idAgenda, False, DadosAcesso, Utilizador)
                        End If
                        Dim LogSer As New LogsService
                        LogSer.GravaLogDocumento(doc, IDUtilizador, "JReciboPagamentoMB ()=> Executar", Utilizador, DadosAcesso)

                        ' Progress advances only on success; failures leave the bar short until
                        ' Finally sets it to the maximum.
                        k += 1
                        pbar.ReportProgress(k)
                    End If

                Next
            Else
                ' Without grouping, each document gets its own receipt, through a one-item list.
                For Each Doc As Documento In LDocsRecibo
                    Dim lstDocs As New List(Of Documento)
                    lstDocs.Add(Doc)
                    Dim msgErros As String = ""
                    Dim docRecibo As Documento = wsFatDocsV2.CriaRecibo(lstDocs, modopag, _SerieDoc, tipodoc, msgErros, contaBancaria, _DataDoc, Utilizador, "", numCheque, bancoCheque, idBanco)
                    If docRecibo Is Nothing Then
                        ListaResultados.Add(New ResultadosFaturacao("", "", False, msgErros, Doc.Cliente.Nome, Doc.Cliente.Nif, "", "", "", 0, _SerieDoc, Doc.Cliente.CodEntidade, "", False))
                    Else
                        ListaResultados.Add(New ResultadosFaturacao("", "", True, msgErros, Doc.Cliente.Nome, Doc.Cliente.Nif, docRecibo.TipoDocExterno & " " & docRecibo.Serie & "/" & docRecibo.Numero, docRecibo.IDdoc, docRecibo.TipoDocumento, docRecibo.Numero, docRecibo.Serie, docRecibo.Cliente.CodEntidade, docRecibo.TipoDocExterno, False))
                        docRecibo.ModoPag = modopag
                        docRecibo.Cliente.Nome = Doc.Cliente.Nome
                        docRecibo.Cliente.Nif = Doc.Cliente.Nif
                        Dim idAgenda = docService.GetIdAgendaDoDocumento(Doc.IDdoc)
                        If idAgenda > 0 Then
                            ApiLiquidacoes.GravaReciboLinhas(docRecibo, idAgenda, False, DadosAcesso, Utilizador)
                        End If
                        Dim LogSer As New LogsService
                        LogSer.GravaLogDocumento(docRecibo, IDUtilizador, "JReciboPagamentoMB ()=> Executar", Utilizador, DadosAcesso)

                        k += 1
                        pbar.ReportProgress(k)
                    End If
                Next

            End If

            ApplicationHelper.EstaAGerarDocumentoAgenda = False

        Catch ex As Exception
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            ' An exception stops the loop, but results recorded so far stay in ListaResultados.
            ' The message and stack trace are kept for ConcluirTarefa to show.
            _ErroBarraProgresso = ex.Message.ToString + vbCrLf + vbCrLf + ex.StackTrace.ToString


        Finally
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
            pbar.ReportProgress(maxProgress)
        End Try
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
    End Sub

    ''' <summary>
    ''' Runs after the work finishes. It shows any stored error and then the results popup, empties
    ''' ListaResultados, and raises GravouRecibos even when some or all receipts failed.
    ''' </summary>
    Private Sub ConcluirTarefa()
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
        If _ErroBarraProgresso <> "" Then
            MyMsg.W(_ErroBarraProgresso)
        End If
        If ListaResultados.Count > 0 Then
            Dim popup As New JResultadosFaturacao
            popup.PopulateForm(ListaResultados, DadosAcesso)
            popup.ShowDialog()
        End If
        ListaResultados = New List(Of ResultadosFaturacao)
        RaiseEvent GravouRecibos()
    End Sub
    Private Sub Fechar(ByVal Msg As String, ByVal Documento As String, ByVal Total As Double, ByVal Id As String, ByVal NIF As String, ByVal TipoDoc As String, ByVal Serie As String, ByVal Numero As Integer)
        Close()
        Dispose()
    End Sub

    ''' <summary>
    ''' Validates in a fixed order, and each failing check warns and returns before any receipt is
    ''' generated.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click

        If ApplicationHelper.EstaAGerarDocumentoAgenda = True Then
            MyMsg.W("Neste momento não é possivel criar documento porque outros documentos estão a ser emitidos por parte de outro utilizador.")
            Exit Sub
        End If

        If cmbTipoDoc.SelectedItem Is Nothing Then
            MyMsg.W("Indique o tipo de documento")
            Exit Sub
        End If

        Dim codTipoDoc As String = cmbTipoDoc.SelectedValue
        ' A type missing from DadosAcesso.TipoDocs ends the save without a message.
        Dim tp As ConfigTipoDoc = DadosAcesso.TipoDocs.Find(Function(x) x.CodTipoDoc = codTipoDoc)
        If tp Is Nothing Then
            Exit Sub
        End If

        ' A payment mode may be left empty only for the two advance document types.
        If CmbModoPag.SelectedItem Is Nothing AndAlso tp.TipoIdent <> TipoDoc.AdiantamentoRecebido AndAlso tp.TipoIdent <> TipoDoc.AdiantamentoRecibo Then
            MyMsg.W("Indique o modo de pagamento")
            Exit Sub
        End If

        If cmbSerie.SelectedItem Is Nothing Then
            MyMsg.W("Indique a série do documento")
            Exit Sub
        End If

        Dim data As Date = DpDataDoc.Value
        Dim serie As String = cmbSerie.SelectedValue
        ' The series must be one loaded for this type, and the document date must lie between
        ' DataInicial and DataFinal, both ends included.
        Dim letras As SeriesDocs = _lstSeries.Find(Function(x) x.TipoDoc = codTipoDoc And x.Serie = serie)
        If letras Is Nothing Then
            MyMsg.W("A série '" + serie + "' não é válida para o tipo de documento " + codTipoDoc)
            Exit Sub
        End If

        If CBool((data >= letras.DataInicial And data <= letras.DataFinal)) = False Then
            MyMsg.W("A série '" + serie + "' não é válida para o tipo de documento " + codTipoDoc)
            Exit Sub
        End If

        ' For documents dated from the year in this check onward, when ComunicaSerie holds for
        ' FaturaRecibo, a series without a CodigoAT is rejected.
        If data.Year >= 2023 AndAlso ApplicationHelper.ComunicaSerie(SessionHelper.NIFEscola, TipoDoc.FaturaRecibo) Then
            If String.IsNullOrEmpty(letras.CodigoAT) Then
                MyMsg.W("A série '" + serie + "' não está comunicada para o tipo de documento " + codTipoDoc)
                Exit Sub
            End If
        End If

        ' A visible cheque panel requires a cheque number, plus either the cheque bank under SAGE
        ' or a selected account otherwise. When the panel is hidden, the number is cleared so that
        ' an old value is not sent.
        If pnlCheque.Visible Then
            If txtCheque.Text = "" Then
                MyMsg.W("Indique o nº de cheque")
                Exit Sub
            Else
                If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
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

            End If

        Else
            txtCheque.Text = ""
        End If

        If Not VerificaModoPagContaBancaria() Then
            Exit Sub
        End If

        callprogressbar()

    End Sub

    ''' <summary>
    ''' Requires an account except when the user has no account access, when SAGE is used, or when
    ''' the school is Angolan or IsNIF_FendaTo and the mode is outside _modoPagContaCaixa.
    ''' </summary>
    Private Function VerificaModoPagContaBancaria() As Boolean

        If Not _temAcessoContasCaixa Then
            Return True
        End If

        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            Return True
        End If
        If (_angola OrElse ApplicationHelper.IsNIF_FendaTo(SessionHelper.NIFEscola)) AndAlso Not _modoPagContaCaixa.Contains(CStr(CmbModoPag.SelectedValue)) Then Return True

        If cmbConta.SelectedItem Is Nothing Then
            MyMsg.W("Indique a conta bancária")
            Return False
        End If

        Return True

    End Function
    Private Sub AtualizouValor(ByVal Pendente As DocumentosPendentes)
        dirtyWarning.IsInEditMode = True
    End Sub

    ''' <summary>
    ''' Registers the save button as the control the dirty warning watches.
    ''' </summary>
    Private Sub JRecebimentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dirtyWarning.SetWarningControl(BtGravar)
    End Sub

    ''' <summary>
    ''' Adds one row per pending record, with the date formatted as dd-MM-yyyy, and keeps the record
    ''' itself in the row's Tag.
    ''' </summary>
    Private Sub PreencheGrid()
        Dim l As List(Of DadosMB) = LPendendes, nifs As New Dictionary(Of String, String)

        For Each Doc In l
            DG.Rows.Add(Doc.NomeCliente, Doc.NIF, Doc.Documento, Doc.Referencia, Doc.Data.ToString("dd-MM-yyyy"), Doc.DataPagamento, Doc.Valor)
            DG.LastRow.Tag = Doc
        Next
    End Sub

    Private Sub CmbModoPag_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbModoPag.SelectedValueChanged
        ' Only changes the user makes while the combo has focus are handled; changes made by data
        ' binding in PopulateForm are ignored here.
        If Not CmbModoPag.Focused Then
            Exit Sub
        End If

        MudaVisibilidadeConta()
    End Sub

    ''' <summary>
    ''' Builds the type list in a fixed order: FaturaRecibo types, then AdiantamentoRecibo when the
    ''' school has advance access and is not IsNIFDorbezo, then NotaCreditoRecibo unless
    ''' IsNIFDorbezo, and AdiantamentoRecebido always. The first FaturaRecibo type becomes the
    ''' default; if there is none, no default is selected.
    ''' </summary>
    Private Sub PreencheComboTipoDoc()

        Dim data As New DataTable
        data.Columns.Add("ID", GetType(String))
        data.Columns.Add("Descricao", GetType(String))
        data.AcceptChanges()

        'Recibo de fatura
        Dim lstDocRec As List(Of ConfigTipoDoc) = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.FaturaRecibo OrElse x.TipoIdent = TipoDoc.NotaCreditoRecibo)

        'Recibo
        Dim lstRecibo As List(Of ConfigTipoDoc) = lstDocRec.FindAll(Function(x) x.TipoIdent = TipoDoc.FaturaRecibo)
        Dim CodDefeito As String = Nothing
        For Each cfgTipoDoc In lstRecibo
            data.Rows.Add(cfgTipoDoc.CodTipoDoc, cfgTipoDoc.CodTipoDoc + " - " + cfgTipoDoc.Descr)
            If CodDefeito Is Nothing Then
                CodDefeito = cfgTipoDoc.CodTipoDoc
            End If
        Next

        'Recibo de adiantamento ----> Só TipoDoc que precisem de liquidar
        If ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, DadosAcesso) Then
            If Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
                Dim lstAdiantamento As List(Of ConfigTipoDoc) = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.AdiantamentoRecibo)
                For Each cfgTipoDoc In lstAdiantamento
                    data.Rows.Add(cfgTipoDoc.CodTipoDoc, cfgTipoDoc.CodTipoDoc + " - " + cfgTipoDoc.Descr)
                Next
            End If
        End If

        'Avulso 
        If Not ApplicationHelper.IsNIFDorbezo(SessionHelper.NIFEscola) Then
            Dim lstAvulso As List(Of ConfigTipoDoc) = lstDocRec.FindAll(Function(x) x.TipoIdent = TipoDoc.NotaCreditoRecibo)
            For Each cfgTipoDoc In lstAvulso
                data.Rows.Add(cfgTipoDoc.CodTipoDoc, cfgTipoDoc.CodTipoDoc + " - " + cfgTipoDoc.Descr)
            Next
        End If

        'Recebimento em adiantamento
        Dim lstAdiantamentoRecebido As List(Of ConfigTipoDoc) = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.AdiantamentoRecebido)
        For Each cfgTipoDoc In lstAdiantamentoRecebido
            data.Rows.Add(cfgTipoDoc.CodTipoDoc, cfgTipoDoc.CodTipoDoc + " - " + cfgTipoDoc.Descr)
        Next


        ' DisplayMember and ValueMember are set before DataSource so the binding uses them from
        ' the start.
        cmbTipoDoc.DisplayMember = "Descricao"
        cmbTipoDoc.ValueMember = "ID"

        cmbTipoDoc.DataSource = data
        If CodDefeito IsNot Nothing Then
            cmbTipoDoc.SelectedValue = CodDefeito
        End If

    End Sub

    ''' <summary>
    ''' A user change of type reloads the series for that type and resets the payment mode to the
    ''' school default.
    ''' </summary>
    Private Sub cmbTipoDoc_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbTipoDoc.SelectedValueChanged
        If cmbTipoDoc.Focused = False Then
            Exit Sub
        End If
        PreencheComboSerie()
        EscolheModo()
    End Sub


End Class
