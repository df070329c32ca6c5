' Lists sales documents that the billing service reports as not yet placed in any payment schedule
' for the chosen school year, each paired with a schedule it could go into, and lets the user
' search, print, export to Excel or attach the selected ones. Loading starts from the year combo
' or the refresh button: CallProgressCarregaDados runs CarregaDados on a progress-bar task, which
' fills _DcIdAgendaRelacaoDocumentos, and ConcluiuCarregarDados then draws the grid from it.
' Saving runs in this order: BtGravar_Click validates the checked rows, a confirmation dialog
' raises ConfirmarGravar, and Gravar runs on a progress-bar task writing schedule lines, the sale
' document and its receipts. While a save runs, the shared
' ApplicationHelper.EstaAGerarDocumentoAgenda flag blocks another save from starting.
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Extensions.Dictionaries
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Services.Documentos
Imports MilaLia.Reporting
Imports Faturacao.Services
Imports Faturacao.ExternalServices
Imports Faturacao.Logs
Imports MilaLia.Core.Extensions.Data
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Models.Documentos

Partial Public Class JRelacaoDocumentosV3
    Inherits MilaLia.Core.Web.FormBase

#Region "Variaveis e Propriedades"

#Region "VARIÁVEIS PRIVADAS"
    Private DadosAcesso As AcessoServico
    Private ErroBarraProgresso As String = "", TipoDocumento As String = ""
    Private EmailDaEscola As String = ""
    Private ApiAgenda As AgendaService
    Private _NIFEscola As String = ""
    Private dadosEmail As Faturacao.ExternalServices.Domain.DadosEmailAlunos
    Private _ListaNIFs As List(Of String)
    Private _ListaTiposDocFiltrar As List(Of String)
    Private _Angola As Boolean
    Private cnnIdent As String
    ''' <summary>
    ''' Maps each schedule id to its candidate document relations.
    ''' GetAgendas_DocsPrimaveraNaoPresentes replaces it, and the grid, the search filter and the
    ''' Excel export read it. Search results are built as separate dictionaries and never overwrite
    ''' it.
    ''' </summary>
    Private _DcIdAgendaRelacaoDocumentos As New Dictionary(Of Integer, List(Of RelacaoAgendaDocumento))
    Private Inicio As Boolean = True
    ''' <summary>
    ''' Liquidation lines are fetched lazily on the first confirmed save and then kept for the life
    ''' of the form.
    ''' </summary>
    Private _LinhasLiquidacao As List(Of LinhasLiquidacao)
    Private ServLOG As New LogsService
    Private _IDUtilizador As String = ""
    ''' <summary>
    ''' Holds one message per processed document from the last save, shown and downloaded when the
    ''' save completes. It is reset before each load and each save.
    ''' </summary>
    Private _LstResultadosCorrecao As New List(Of String)
    ''' <summary>
    ''' A snapshot of the checked grid rows taken when Gravar is clicked, so the background save is
    ''' not affected by later changes to the grid.
    ''' </summary>
    Private _LstRelacaoDocumentosSelecionados As New List(Of RelacaoAgendaDocumento)
    ''' <summary>
    ''' Caches document lines by document id. It stays Nothing until the first save, which fetches
    ''' it once and reuses it on every later save.
    ''' </summary>
    Private _DcIdDocLinhasDoc As Dictionary(Of String, List(Of LinhaPendentes)) = Nothing
    Private _AnoLetivo As Integer
    Private _Utilizador As String = ""
    Private _ListaAnosLetivos As List(Of Integer)
    ''' <summary>
    ''' Set in ImprimirDoc before the print dialog opens, so ConfirmouImprimir can pass it to the
    ''' print service.
    ''' </summary>
    Private taxaCambio As Double

#End Region

#End Region

    ''' <summary>
    ''' InitializeComponent must run before the handler is attached, because the grid control does
    ''' not exist until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler DGAgendasSemDoc.CellContentClick, AddressOf DGAgendasSemDoc_CellContentClick
    End Sub

    ''' <summary>
    ''' Must be called before the form is shown, because every load, save and print path reads the
    ''' access data and filters stored here.
    ''' </summary>
    Public Sub PopulateForm(Acesso As AcessoServico, EmailEscola As String, ListaNIFs As List(Of String), ListaTiposDocFiltrar As List(Of String), ListaAnosLetivos As List(Of Integer))
        Inicio = True
        _ListaAnosLetivos = ListaAnosLetivos
        dadosEmail = SessionHelper.DadosEmailAlunos
        _ListaNIFs = ListaNIFs
        ' The list passed in is the caller's own instance, so blank NIFs are removed from it too.
        ' An empty list afterwards means CarregaDados applies no NIF filter.
        _ListaNIFs.RemoveAll(Function(x) String.IsNullOrEmpty(x))
        _ListaTiposDocFiltrar = ListaTiposDocFiltrar
        Dim dataAgora As Date = Now.Date
        cnnIdent = ApplicationHelper.CnnIdent
        BtRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)
        DadosAcesso = Acesso
        EmailDaEscola = EmailEscola
        _NIFEscola = SessionHelper.NIFEscola
        ApiAgenda = New AgendaService
        _Angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)
        PrencheComboAnosLetivos()
        ' Clearing the selection makes CallProgressCarregaDados exit early, so nothing loads until
        ' the user picks a year.
        CmbAnoLetivo.SelectedItem = Nothing
        BtExportarDados.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        BtExportarDados.Text = ""
        _IDUtilizador = CStr(SessionHelper.PKUtilizador)
        _Utilizador = Utils.DaNomeUtilizador
        Inicio = False
    End Sub

    ''' <summary>
    ''' Preselects the current calendar year, although PopulateForm clears that selection right
    ''' after calling this.
    ''' </summary>
    Private Sub PrencheComboAnosLetivos()
        Utils.PreencheComboAnoLetivo(CmbAnoLetivo, _ListaAnosLetivos, SessionHelper.NIFEscola)
        CmbAnoLetivo.SelectedValue = Date.Today.Year
    End Sub

    ''' <summary>
    ''' Wraps the one document in the list the print-options dialog expects. The dialog's Imprimiu
    ''' event then drives ConfirmouImprimir with the options the user chose.
    ''' </summary>
    Private Sub ImprimirDoc(Info As DocumentosHistorico)
        Dim JTela As New JOcoesImpressao
        Dim LstDocs As New List(Of InfoDocGerado)
        Dim DocGerado As New InfoDocGerado
        DocGerado.IDdoc = Info.Iddoc
        DocGerado.TipoDoc = Info.TipoDoc
        DocGerado.Numero = Info.NumDoc
        DocGerado.Serie = Info.Serie
        DocGerado.NifEntidade = Info.NIF
        DocGerado.CodigoEntidade = Info.Entidade
        LstDocs.Add(DocGerado)
        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        JTela.PopulateForm(DocGerado.IDdoc, LstDocs)
        AddHandler JTela.Imprimiu, AddressOf ConfirmouImprimir
        JTela.ShowDialog()
    End Sub

    ''' <summary>
    ''' Requests the PDF with the chosen paper size, logo, IBAN text and exchange rate. If no PDF
    ''' comes back, it shows the service error and stops. Otherwise it downloads the file as
    ''' Documento.pdf and then emails it to each recipient in turn.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        Dim Servico As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim Doc As New Documento
        Doc.IDdoc = IdDoc
        Doc.TipoDocumento = TipoDoc
        Doc.Cliente.NIFFaturacao = NIF
        Dim TextoIBAN As String = Utils.TextoParaIBAN(DadosAcesso)
        Dim AuxErro As String = ""
        Dim Pdf As Byte() = Servico.ImprimirDocumentos(Doc, PapelA5, ComLogotipo, TextoIBAN, cnnIdent, IdVia, taxaCambio, AuxErro)
        If Pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " & AuxErro)
            Exit Sub
        End If
        Dim FileName As String = "Documento.pdf"
        MyBase.SendFile(Pdf, FileName, MilaLia.Core.Shared.DownloadContentType.Pdf)
        If Pdf IsNot Nothing Then
            If EnviarEmail Then
                ' Exceptions from EnviaEmail are caught here, and the first failing address ends
                ' the loop, so the remaining recipients get nothing.
                For Each EmailPara In LstEmailPara
                    Try
                        EnviaEmail(Pdf, EmailDe, EmailPara, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
                        Exit For
                    End Try
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Finally block restores the cursor even when sending throws. Such an exception then
    ''' propagates to the caller's loop instead of producing a message here.
    ''' </summary>
    Private Sub EnviaEmail(Doc As Byte(), EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String)
        Me.Cursor = Gizmox.WebGUI.Forms.Cursors.WaitCursor

        Dim servEmail = New Faturacao.Web.EmailService(dadosEmail)
        Dim erro As String
        Try
            erro = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Finally
            Me.Cursor = Gizmox.WebGUI.Forms.Cursors.Default
        End Try
        ' A non-empty string returned by Utils.EnviaEmail counts as a failure for this one
        ' address.
        If erro = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
        End If
    End Sub

    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles BtRefrescar.Click
        ' Does nothing when no school year is selected, because CallProgressCarregaDados returns
        ' early.
        CallProgressCarregaDados()
    End Sub

    ''' <summary>
    ''' Works like ImprimirDoc, but sends the confirmation to the receipt handler and does not
    ''' refresh the exchange rate.
    ''' </summary>
    Private Sub ImprimirRecibo(Info As DocumentosHistorico)
        Dim JTela As New JOcoesImpressao
        Dim LstDocs As New List(Of InfoDocGerado)
        Dim DocGerado As New InfoDocGerado
        DocGerado.IDdoc = Info.Iddoc
        DocGerado.TipoDoc = Info.TipoDoc
        DocGerado.Numero = Info.NumDoc
        DocGerado.Serie = Info.Serie
        DocGerado.NifEntidade = Info.NIF
        DocGerado.CodigoEntidade = Info.Entidade
        LstDocs.Add(DocGerado)
        JTela.PopulateForm(Info.Iddoc, LstDocs)
        AddHandler JTela.Imprimiu, AddressOf ConfirmouImprimirRecibo
        JTela.ShowDialog()
    End Sub

    ''' <summary>
    ''' Does nothing when the grid has no current row. Otherwise the receipt is identified only by
    ''' the id, type and NIF that the dialog passes back.
    ''' </summary>
    Private Sub ConfirmouImprimirRecibo(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        Dim Row = DGAgendasSemDoc.CurrentRow
        If Row Is Nothing Then
            Exit Sub
        End If

        Dim Info = TryCast(Row.Tag, DocumentosHistorico)

        Dim Rec As New Recibos
        Rec.Id = IdDoc
        Rec.TipoDoc = TipoDoc
        Rec.NifEntidade = NIF
        Dim Servico As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

        Dim Pdf As Byte() = Servico.ImprimirRecibo(Rec, PapelA5, ComLogotipo, IdVia)

        If Pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir recibo. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If
        ' The name has the form NifEntidade-TipoDocSerieNumero.pdf, with nothing separating the
        ' parts after the dash.
        Dim FileName As String = Rec.NifEntidade & "-" & Rec.TipoDoc & Rec.Serie & Rec.Numero & ".pdf"
        MyBase.SendFile(Pdf, FileName, MilaLia.Core.Shared.DownloadContentType.Pdf)
        If Pdf IsNot Nothing Then
            If EnviarEmail Then
                For Each EmailPara In LstEmailPara
                    Try
                        EnviaEmail(Pdf, EmailDe, EmailPara, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
                        Exit For
                    End Try
                Next
            End If
        End If
    End Sub

#Region "Pesquisa das agendas anteriores"

#Region "Carrega todos os documentos que exitem no primavera e que não estao ligados em agenda"

    ''' <summary>
    ''' Reports three progress steps. It fetches unscheduled documents for the selected year and
    ''' school, narrows them by the NIF filter and then the type filter (both must match), and pairs
    ''' the survivors with schedules. PBar may be Nothing, so every report is guarded.
    ''' </summary>
    Private Sub CarregaDados()
        Dim Servico As New FaturacaoService
        If PBar IsNot Nothing Then PBar.SetMinMaxProgressBar(1, 3)
        If PBar IsNot Nothing Then PBar.ReportProgress(1, "", "A carregar documentos... Passo 1")
        Dim ListaDocsDisponiveis As List(Of DocumentosHistorico) = Servico.GetDocsPrimaveraNaoPresentesAgenda(ApplicationHelper.GetCnnStrIdent, _AnoLetivo, _NIFEscola)
        If _ListaNIFs.Count > 0 Then
            ' A document is kept if either its NIF or its entity code is in the list. For example,
            ' with filter {"500"}, a document with NIF "999" and entity "500" is kept.
            ListaDocsDisponiveis = ListaDocsDisponiveis.FindAll(Function(x) _ListaNIFs.Contains(x.NIF) Or _ListaNIFs.Contains(x.Entidade))
        End If
        If _ListaTiposDocFiltrar.Count > 0 Then
            ListaDocsDisponiveis = ListaDocsDisponiveis.FindAll(Function(x) _ListaTiposDocFiltrar.Contains(x.TipoDoc))
        End If
        If PBar IsNot Nothing Then PBar.ReportProgress(2, "", "A carregar documentos... Passo 2")
        GetAgendas_DocsPrimaveraNaoPresentes(ListaDocsDisponiveis)
        If PBar IsNot Nothing Then PBar.ReportProgress(3, "", "")
    End Sub

#Region "Passo 1 e 2"

    ''' <summary>
    ''' Runs on the progress-bar worker. Any exception is stored as text for ConcluiuExportarExcel,
    ''' and the bar is pushed to its maximum so the dialog still finishes.
    ''' </summary>
    Private Sub ExecutarExportaExcel(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgressoExcel = ""
        Try
            CriaExcel(pbar)
        Catch ex As Exception
            _ErroBarraProgressoExcel = ex.ToString
            Dim CurrentProgressBar = pbar.GetProgressBar
            If CurrentProgressBar IsNot Nothing Then pbar.ReportProgress(CurrentProgressBar.Maximum)
        Finally

        End Try
    End Sub

#End Region

#End Region

#End Region

#Region "Cria excel com informação"

    Private Sub CriaExcel(pbar As TaskBarEx.FrmProgressBar)
        ' The range has one tick per schedule plus a final one. With 3 schedules the maximum is 4:
        ' ticks 1, 2 and 3 come from the loop and 4 from the end.
        Dim Total = _DcIdAgendaRelacaoDocumentos.Count + 1
        pbar.SetMinMaxProgressBar(0, Total)
        pbar.ReportProgress(0)
        Dim NIF As String = "NIF"
        ' When the school uses the process number or customer code as NIF, the column header
        ' becomes "Cod. Ent.". Otherwise it is "NIF".
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then
            NIF = "Cod. Ent."
        End If
        ' A new table is built on every export, so rows from an earlier export never carry over.
        ' The column order must match the argument order of Rows.Add below.
        DTExcel = New DataTable
        DTExcel.Columns.Add("IdAgenda", GetType(String))
        DTExcel.Columns.Add("Aluno", GetType(String))
        DTExcel.Columns.Add("N. Processo", GetType(String))
        DTExcel.Columns.Add("Resp. Financeiro", GetType(String))
        DTExcel.Columns.Add("Documento", GetType(String))
        DTExcel.Columns.Add("Comentario", GetType(String))
        DTExcel.Columns.Add("Data", GetType(String))
        DTExcel.Columns.Add("Nome", GetType(String))
        DTExcel.Columns.Add(NIF, GetType(String))
        DTExcel.Columns.Add("Data Venc.", GetType(String))
        DTExcel.Columns.Add("Data Liq.", GetType(String))
        DTExcel.Columns.Add("Pendente", GetType(String))
        DTExcel.Columns.Add("Total", GetType(String))
        DTExcel.Columns.Add("Anulado", GetType(String))
        DTExcel.AcceptChanges()
        Dim Servico As New FaturacaoService
        ' Collects the codes of supplier order and supplier return document types, whose totals
        ' are exported as absolute values. For example, -120.50 becomes "120.50".
        Dim TodosTiposDoc = DadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.EncomendaDeFornecedor OrElse x.TipoIdent = TipoDoc.DevolucaoDeFornecedor).Select(Function(x) x.CodTipoDoc).ToList
        Dim Contador As Integer = 0
        For Each Agenda In _DcIdAgendaRelacaoDocumentos.Keys
            Dim Documentos = _DcIdAgendaRelacaoDocumentos(Agenda)
            For Each DocAgenda In Documentos
                Dim Doc = DocAgenda.Doc
                Dim TotalDoc = Doc.ValorTotal
                If TodosTiposDoc.Contains(Doc.TipoDoc) Then
                    TotalDoc = Math.Abs(TotalDoc)
                End If
                Dim DataVencTexto = Doc.DataVenc.ToString("dd-MM-yyyy")
                ' Both 1900-01-01 and the default Date mean "no date" and produce an empty cell.
                If (Doc.DataVenc = New Date(1900, 1, 1)) Or (Doc.DataVenc = Nothing) Then DataVencTexto = ""
                Dim DataLiqTexto = Doc.DataLiq.ToString("dd-MM-yyyy")
                If (Doc.DataLiq = New Date(1900, 1, 1)) Or (Doc.DataLiq = Nothing) Then DataLiqTexto = ""
                Dim PendenteTexto = Doc.ValorPendente.ToString("0.00")
                ' A zero pending amount leaves the cell blank. Any other amount gets two decimals,
                ' for example 45.5 becomes "45.50".
                If Doc.ValorPendente = 0.0 Then PendenteTexto = ""
                Dim AnuladoTexto = If(Doc.Anulado, "Sim", "Não")


                ' Unlike the due and liquidation dates, DataDoc goes in without explicit
                ' formatting.
                DTExcel.Rows.Add(DocAgenda.IdAgenda, DocAgenda.NomeAluno, DocAgenda.NumProcesso, DocAgenda.NomeResponsavel, Doc.GetNomeDoc, DocAgenda.Comentario, Doc.DataDoc, Doc.NomeEnt, Doc.NIF, DataVencTexto, DataLiqTexto, PendenteTexto, TotalDoc.ToString("0.00"), AnuladoTexto)
            Next
            Contador += 1
            pbar.ReportProgress(Contador)
        Next
        DTExcel.AcceptChanges()
        pbar.ReportProgress(Total)
    End Sub
#End Region

    ''' <summary>
    ''' If the worker failed, shows the full exception text and exports nothing. Otherwise it
    ''' serializes DTExcel into an in-memory .xls stream and sends it as Documentos.xls.
    ''' </summary>
    Private Sub ConcluiuExportarExcel()
        If _ErroBarraProgressoExcel <> "" Then
            Dim Av As New JAvisos
            Av.PopulateForm(New List(Of String)({_ErroBarraProgressoExcel}))
            Av.ShowDialog()
            Exit Sub
        End If
        If DTExcel Is Nothing Then
            MyMsg.W("Não foi possivel exportar para excel")
            Exit Sub
        End If
        Dim xls = New IO.MemoryStream
        DTExcel.ToExcelStream(xls)
        Dim _theDoc As Byte()
        _theDoc = xls.ToArray
        MyBase.SendFile(_theDoc, "Documentos.xls", MilaLia.Core.Shared.DownloadContentType.Excel)
    End Sub

    ''' <summary>
    ''' Shared between the export worker, which builds the table, and the completion handler, which
    ''' sends it.
    ''' </summary>
    Private DTExcel As DataTable
    ''' <summary>
    ''' Holds the current progress dialog for loading or saving. CarregaDados and Gravar report
    ''' through it from the worker.
    ''' </summary>
    Private PBar As TaskBarEx.FrmProgressBar

    ''' <summary>
    ''' Exports the whole loaded dictionary, not just the rows left by a search. Run takes the work
    ''' first and the completion callback second.
    ''' </summary>
    Private Sub BtExportarDados_Click(sender As Object, e As EventArgs) Handles BtExportarDados.Click
        If _DcIdAgendaRelacaoDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If
        _NIFEscola = SessionHelper.NIFEscola
        Dim NovaBarra As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        NovaBarra.Run(Sub() ExecutarExportaExcel(NovaBarra), Sub() ConcluiuExportarExcel())
        NovaBarra.ShowDialog()
    End Sub

    Private Sub CmbAnoLetivo_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbAnoLetivo.SelectedValueChanged
        ' Only reacts while the combo has focus, so programmatic selection changes, such as those
        ' in PopulateForm, never start a load.
        If Not CmbAnoLetivo.Focused Then Exit Sub
        CallProgressCarregaDados()
    End Sub

    Private Sub GetAgendas_DocsPrimaveraNaoPresentes(LstDocs As List(Of DocumentosHistorico))
        Dim Servico As New DocumentosService
        ' Replaces the whole dictionary, so any earlier load or search state is dropped.
        _DcIdAgendaRelacaoDocumentos = Servico.GetAgendas_DocsPrimaveraNaoPresentes(_AnoLetivo, _NIFEscola, LstDocs)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. Every checkbox starts unchecked, and each row's Tag holds
    ''' its RelacaoAgendaDocumento, which saving and receipt printing read back.
    ''' </summary>
    Private Sub PreencheDocsAgendas(DcFiltro As Dictionary(Of Integer, List(Of RelacaoAgendaDocumento)))
        Dim IconImprimir As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.printer)
        DGAgendasSemDoc.Rows.Clear()
        Dim LstIdDoc As New List(Of String)
        For Each Agenda In DcFiltro.Keys
            Dim LstDocs = DcFiltro(Agenda)
            For Each RelacaoDoc In LstDocs
                Dim Doc = RelacaoDoc.Doc
                LstIdDoc.Add(Doc.Iddoc)
                Dim TotalDoc = Doc.ValorTotal
                Dim EntidadeTexto = Doc.Entidade
                ' Shows "entity/NIF" only when the NIF is present and differs from the entity, for
                ' example "C001/500100200". Otherwise it shows the entity alone.
                If Not String.IsNullOrEmpty(Doc.NIF) And (Doc.NIF <> Doc.Entidade) Then EntidadeTexto &= "/" & Doc.NIF

                Dim dgRow = DGAgendasSemDoc.Rows.Add(RelacaoDoc.IdAgenda, RelacaoDoc.NomeAluno & "/" & RelacaoDoc.EntAluno, RelacaoDoc.NumProcesso, RelacaoDoc.NomeResponsavel, RelacaoDoc.Comentario, Doc.GetNomeDoc, Doc.DataDoc.ToString("dd-MM-yyyy"), EntidadeTexto, Doc.NomeEnt, TotalDoc.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), Doc.Anulado, False, IconImprimir)
                DGAgendasSemDoc.Rows(dgRow).Cells(dgAgendaImgImprimir.Index).ToolTipText = "Imprimir"
                DGAgendasSemDoc.Rows(dgRow).Tag = RelacaoDoc
            Next
        Next
        ' The same document can appear under several schedules, so the counter counts distinct
        ' ids. Rows for documents A, B and A give 2.
        Dim NumDocumentos As Integer = 0
        If LstIdDoc.Count > 0 Then
            LstIdDoc = LstIdDoc.Distinct.ToList
            NumDocumentos = LstIdDoc.Count
        End If
        txtNumDocs.Text = NumDocumentos.ToString
    End Sub

    ''' <summary>
    ''' With an empty search box every row matches, because Contains("") and StartsWith("") are both
    ''' true, so Enter restores the full list.
    ''' </summary>
    Private Sub txtProcurarAgendas_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtProcurarAgendas.EnterKeyDown
        Dim FiltroDados = FiltraDadosAgendas()
        PreencheDocsAgendas(FiltroDados)
    End Sub

    ''' <summary>
    ''' Uppercases the search text. Document name, student name, responsible, entity code and entity
    ''' name are matched by contains, prefix or equality, and only the student, responsible and
    ''' entity-name fields are uppercased before comparing. Id and process number must match
    ''' exactly. Because Or is used, every test is evaluated for each row, and schedules with no
    ''' matching document are left out.
    ''' </summary>
    Private Function FiltraDadosAgendas() As Dictionary(Of Integer, List(Of RelacaoAgendaDocumento))
        Dim DcFiltro As New Dictionary(Of Integer, List(Of RelacaoAgendaDocumento))
        Dim ProcuraWordsText As String = txtProcurarAgendas.Text.ToUpper
        For Each Agenda In _DcIdAgendaRelacaoDocumentos.Keys
            Dim ListaDocs = _DcIdAgendaRelacaoDocumentos(Agenda)
            Dim LstFilter = ListaDocs.FindAll(Function(x) x.Doc.GetNomeDoc.Contains(ProcuraWordsText) Or x.NomeAluno.ToUpper.StartsWith(ProcuraWordsText) Or x.Doc.Entidade.StartsWith(ProcuraWordsText) Or x.NomeResponsavel.ToUpper.StartsWith(ProcuraWordsText) Or x.IdAgenda.ToString = ProcuraWordsText Or x.NumProcesso.ToString = ProcuraWordsText Or x.Doc.NomeEnt.ToUpper = ProcuraWordsText)
            If LstFilter.Count > 0 Then
                If Not DcFiltro.ContainsKey(Agenda) Then
                    DcFiltro.Add(Agenda, LstFilter)
                End If
            End If
        Next
        Return DcFiltro
    End Function

    ''' <summary>
    ''' Checks the selection in order: something must be checked, every row must have a found
    ''' schedule (id above 0), and no document may appear twice. Only then does it open the
    ''' confirmation dialog, whose GravouDados event leads to ConfirmarGravar.
    ''' </summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        _LstRelacaoDocumentosSelecionados = GetRegistosSelecionadosAgendas()
        If _LstRelacaoDocumentosSelecionados.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende associar na agenda de pagamento")
            Exit Sub
        End If
        If _LstRelacaoDocumentosSelecionados.Exists(Function(x) x.IdAgenda <= 0) Then
            MyMsg.W("Existem documentos onde não foram encontradas agendas para aplicar. Não deve selecionar estes registos")
            Exit Sub
        End If
        ' A document offered under two schedules and checked in both would otherwise be inserted
        ' twice.
        Dim LstDocsRepetidosParaCorrecao As List(Of String) = VerificaSeExistemDocsRepetidosParaCorrecao(_LstRelacaoDocumentosSelecionados)
        If LstDocsRepetidosParaCorrecao.Count > 0 Then
            Dim Av As New JAvisos
            Av.PopulateForm(LstDocsRepetidosParaCorrecao)
            Av.ShowDialog()
            Exit Sub
        End If
        Dim JPass As New JPassUtilizadorInovar()
        JPass.PopulateForm()
        AddHandler JPass.GravouDados, AddressOf ConfirmarGravar
        JPass.ShowDialog()
    End Sub

    ''' <summary>
    ''' Refuses to start while any session holds the generation flag. The liquidation lines are
    ''' loaded here on the first save only, and their error text is not shown.
    ''' </summary>
    Private Sub ConfirmarGravar()
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Neste momento não é possivel gravar porque estão a ser emitidos documentos")
            Exit Sub
        End If
        If _LinhasLiquidacao Is Nothing Then
            Dim Servico As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
            Dim AuxErro As String = ""
            _LinhasLiquidacao = Servico.GetLinhasLiquidacoes(AuxErro)
        End If
        CallProgressBarGravar()
    End Sub

    ''' <summary>
    ''' For each selected relation it reloads the schedule and creates and saves the schedule lines.
    ''' It saves the sale document if it is not already stored, then saves each of its receipts not
    ''' yet stored, together with their lines. A failure on one document is caught, logged and
    ''' recorded, and the loop moves on. Anything already saved for that document stays saved.
    ''' </summary>
    Private Sub Gravar()
        Dim Total = _LstRelacaoDocumentosSelecionados.Count + 1
        PBar.SetMinMaxProgressBar(1, Total)
        _LstResultadosCorrecao = New List(Of String)
        ApplicationHelper.EstaAGerarDocumentoAgenda = True
        Dim Contador As Integer = 0
        PBar.ReportProgress(1, "", "A processar...")
        If _DcIdDocLinhasDoc Is Nothing Then
            Dim ServDocs As New FaturacaoService
            Dim cnnIdent As String = ApplicationHelper.GetCnnStrIdent
            ' Built once, covering documents from 2000-01-01 to 31 December of the current year,
            ' and reused by later saves.
            _DcIdDocLinhasDoc = ServDocs.GetDcIdDocLinhasDocumento(New Date(2000, 1, 1), New Date(Date.Today.Year, 12, 31), cnnIdent)
        End If
        Dim Servico As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV3(DadosAcesso)
        Dim ServicoGravar As New DocumentosLiquidacaoService
        For Each RelacaoDocumentos In _LstRelacaoDocumentosSelecionados
            Dim AgendaPagamento = ApiAgenda.GetAgenda(RelacaoDocumentos.IdAgenda)
            ' A schedule that no longer exists is skipped without a message. Continue For also
            ' skips the progress tick below.
            If AgendaPagamento.ID <= 0 Then Continue For
            Dim Doc = RelacaoDocumentos.Doc
            Try
                ' The cnnIdent declared inside the If block above is out of scope here, so this
                ' uses the field set in PopulateForm.
                Dim LstNovasLinhas As List(Of LinhaAgenda) = ApiAgenda.CriaLinhasDocumento(Doc, cnnIdent, _DcIdDocLinhasDoc, AgendaPagamento, DadosAcesso)
                For Each Item In LstNovasLinhas
                    ApiAgenda.SaveLinhaAgenda(Item, _Utilizador)
                Next
                Dim DadosServView As New DocumentosVendaService
                Dim ExisteDoc As Boolean = DadosServView.ExisteDoc(Doc.Iddoc)
                If Not ExisteDoc Then

                    Dim NovoDoc As New DocumentoDeVenda(0, Doc.Iddoc, Doc.Entidade, Doc.NomeEnt, Doc.NIF, Doc.TipoDoc, Doc.TipoDoc, Doc.Serie, Doc.NumDoc, Doc.DataDoc, Doc.DataVenc, Doc.ValorTotal, Doc.Anulado, Doc.CAE, "", Doc.ModoPag, Doc.CondPag, Doc.DataIntroducao, Doc.DataUltimaActualizacao, AgendaPagamento.ID, "", "", False)
                    DadosServView.SaveDocumento(NovoDoc, _Utilizador)
                End If

                'Grava as liquidações, tem de estar dentro de um 'try catch'
                Dim AuxMsg As String = ""
                Dim Recibos = Servico.GetLiquidacoesDocumento(AuxMsg, {Doc.Iddoc}.ToList)
                For Each Recibo In Recibos
                    ' Receipts already stored are skipped, so saving the same document again does
                    ' not duplicate them.
                    If ServicoGravar.ExisteDoc(Recibo.Recibo.IdRecibo) Then
                        Continue For
                    End If
                    Dim DadosRecibo = Recibo.Recibo
                    Dim LstLinhasRecibo = Recibo.LinhaRecibo
                    Dim DocRecibo As New DocumentoDeLiquidacao(0, DadosRecibo.IdRecibo, DadosRecibo.NomeCli, DadosRecibo.Entidade, DadosRecibo.NIF, DadosRecibo.DataDoc, DadosRecibo.TipoDoc, DadosRecibo.TipoDoc, DadosRecibo.Serie, DadosRecibo.NumDoc, DadosRecibo.Valor, DadosRecibo.ModoPag, DadosRecibo.Obs, DadosRecibo.DataIntro, DadosRecibo.DataAtualizacao, AgendaPagamento.ID)
                    ' The saved receipt returned here carries the ID that each of its lines must
                    ' reference.
                    DocRecibo = ServicoGravar.SaveDocumento(DocRecibo, _Utilizador)
                    For Each LinhaRecibo In LstLinhasRecibo
                        Dim LinhaDocRecibo As New LinhaDocumentoDeLiquidacao(0, LinhaRecibo.IdLinha, LinhaRecibo.IdRecibo, DocRecibo.ID, LinhaRecibo.ValorRecebido, LinhaRecibo.ValorPendente, LinhaRecibo.TipoDocOrig, LinhaRecibo.SerieOrig, LinhaRecibo.NumDocOrig, LinhaRecibo.IdDoc)
                        ServicoGravar.SaveLinhaDocumento(LinhaDocRecibo, _Utilizador)
                    Next
                Next

                Dim AuxMens = $"Doc. {Doc.GetNomeDoc} inserido com sucesso na agenda do aluno {RelacaoDocumentos.NomeAluno}"
                _LstResultadosCorrecao.Add(AuxMens)
                GravaLOG(_IDUtilizador, New AgendaDocumento(AgendaPagamento.ID, Doc), AuxMens)

            Catch ex As Exception
                Dim Mens = $"Doc. {Doc.GetNomeDoc} não inserido na agenda do aluno {RelacaoDocumentos.NomeAluno}. Razao: {ex.Message}"
                _LstResultadosCorrecao.Add(Mens)
                GravaLOG(_IDUtilizador, New AgendaDocumento(AgendaPagamento.ID, Doc), Mens)
            End Try
            Contador += 1
            PBar.ReportProgress(Contador, "", $"Registos concluidos : {Contador} de {_LstRelacaoDocumentosSelecionados.Count}")
        Next
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
    End Sub

    Private Function GetRegistosSelecionadosAgendas() As List(Of RelacaoAgendaDocumento)
        Dim SelectedRegistos As New List(Of RelacaoAgendaDocumento)
        For Each dgrow As Gizmox.WebGUI.Forms.DataGridViewRow In DGAgendasSemDoc.Rows
            If CBool(dgrow.Cells(dgChkDocSel.Index).Value) Then
                Dim RelacaoDocs As RelacaoAgendaDocumento = TryCast(dgrow.Tag, RelacaoAgendaDocumento)
                If RelacaoDocs Is Nothing Then Continue For
                SelectedRegistos.Add(RelacaoDocs)
            End If
        Next
        Return SelectedRegistos
    End Function

    ''' <summary>
    ''' The first occurrence of each document id is recorded, and every later one adds a message.
    ''' Distinct then collapses repeats, so a document checked 3 times yields one message.
    ''' </summary>
    Private Function VerificaSeExistemDocsRepetidosParaCorrecao(Selecionados As List(Of RelacaoAgendaDocumento)) As List(Of String)
        Dim Lst As New List(Of String)
        Dim DcVerificaExist As New Dictionary(Of String, String)
        For Each RelacaoDocAgenda In Selecionados
            If Not DcVerificaExist.ContainsKey(RelacaoDocAgenda.Doc.Iddoc) Then
                DcVerificaExist.Add(RelacaoDocAgenda.Doc.Iddoc, "")
            Else
                Lst.Add("Documento " & RelacaoDocAgenda.Doc.GetNomeDoc & " surge mais que uma vez para correção")
            End If
        Next
        If Lst.Count > 0 Then Lst = Lst.Distinct.ToList
        Return Lst
    End Function

    ''' <summary>
    ''' Copies only id, type, series and number into a Documento for the log, together with the
    ''' schedule id and a source tag naming this method.
    ''' </summary>
    Private Sub GravaLOG(IdUtilizador As String, Info As AgendaDocumento, Mensagem As String)
        Dim Doc = Info.Doc
        Dim NovoDoc As New Documento
        NovoDoc.IDdoc = Doc.Iddoc
        NovoDoc.TipoDocumento = Doc.TipoDoc
        NovoDoc.Serie = Doc.Serie
        NovoDoc.Numero = Doc.NumDoc
        ServLOG.GravaLogAuxInserirDocumentoAgenda(NovoDoc, Info.IdAgenda, IdUtilizador, NameOf(JRelacaoDocumentosV3) & "() => GravaLOG", Mensagem, _Utilizador)
    End Sub

#Region "Barra Progresso Gravar"

    ''' <summary>
    ''' Clears the results and the error, snapshots the year and NIF for the worker, and registers
    ''' the completion callback before the task starts.
    ''' </summary>
    Private Sub CallProgressBarGravar()
        _LstResultadosCorrecao = New List(Of String)
        ErroBarraProgresso = ""
        _AnoLetivo = CInt(CmbAnoLetivo.SelectedValue)
        _NIFEscola = SessionHelper.NIFEscola
        PBar = New TaskBarEx.FrmProgressBar("FerramentaColocaDocumentosAgenda", True)
        PBar.SetTitle("Colocar documentos em agendas")
        PBar.Terminou(AddressOf ConcluiuGravar)
        PBar.RunTask(AddressOf ProcessaDocumentos)
    End Sub

    Private Sub ConcluiuGravar()
        ' On error only the message is shown, with no results file and no reload.
        If ErroBarraProgresso <> "" Then
            MyMsg.W(ErroBarraProgresso)
        Else
            Dim Av As New JAvisos
            Av.PopulateForm(_LstResultadosCorrecao)
            Av.ShowDialog()
            If _LstResultadosCorrecao.Count > 0 Then
                Dim NovoText As String = String.Join(vbNewLine, _LstResultadosCorrecao)
                ' The file is named with the school NIF and a yyyyMMddHHmmss timestamp, so
                ' repeated saves get distinct names.
                Dim LogFileName As String = "DocsInseridos-" & SessionHelper.NIFEscola & "-" & Date.Now.ToString("yyyyMMddHHmmss") & ".txt"
                Dim _theLogFile() As Byte = System.Text.Encoding.UTF8.GetBytes(NovoText)
                MyBase.SendFile(_theLogFile, LogFileName, MilaLia.Core.Shared.DownloadContentType.Text)
            End If
            ' Reloads the list after a successful save, so the grid reflects the new state.
            CallProgressCarregaDados()
        End If
    End Sub

    ''' <summary>
    ''' The generation flag is cleared on both the normal and the exception path, so a failed save
    ''' never leaves other saves blocked.
    ''' </summary>
    Private Sub ProcessaDocumentos()
        Try
            ApplicationHelper.EstaAGerarDocumentoAgenda = True
            Gravar()
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
        Catch ex As Exception
            ErroBarraProgresso = ex.ToString
            ApplicationHelper.EstaAGerarDocumentoAgenda = False
        End Try
        ApplicationHelper.EstaAGerarDocumentoAgenda = False
    End Sub

#End Region

#Region "Barra Progressão carregar dados"

    Private Sub CallProgressCarregaDados()
        _LstResultadosCorrecao = New List(Of String)
        ErroBarraProgresso = ""
        ' Nothing is reset beyond the results and error when no year is chosen. The grid keeps
        ' whatever it showed before.
        If CmbAnoLetivo.SelectedItem Is Nothing Then Exit Sub
        _AnoLetivo = CInt(CmbAnoLetivo.SelectedValue)
        _NIFEscola = SessionHelper.NIFEscola
        PBar = New TaskBarEx.FrmProgressBar("CarregaDocumentosAgenda", True)
        PBar.SetTitle("Carregar dados")
        PBar.Terminou(AddressOf ConcluiuCarregarDados)
        PBar.RunTask(AddressOf ProcessaCarregaDados)
    End Sub

    ''' <summary>
    ''' The grid is redrawn even after an error. If loading failed before the dictionary was
    ''' replaced, the previous data is shown again.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()
        If ErroBarraProgresso <> "" Then
            MyMsg.W(ErroBarraProgresso)
        End If
        PreencheDocsAgendas(_DcIdAgendaRelacaoDocumentos)
    End Sub

    Private Sub ProcessaCarregaDados()
        Try
            CarregaDados()
        Catch ex As Exception
            ' The exception is captured as text, because the completion handler runs after the
            ' task and reports it there.
            ErroBarraProgresso = ex.ToString
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Kept separate from ErroBarraProgresso so an export failure is not confused with a load or
    ''' save failure.
    ''' </summary>
    Private _ErroBarraProgressoExcel As String = ""

    Private Pdf As Byte()
End Class
