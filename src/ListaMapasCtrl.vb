' Lists the available reports in a grid and, when one is clicked, opens its options dialog, then
' produces the report as a PDF or spreadsheet download. PopulateForm loads the access data, builds
' the report web service client and fills the grid with one report category. The grid click
' handler picks an options dialog by report type, and that dialog's event calls one of the
' Imprimir* methods. Each Imprimir* method copies its parameters into fields and then hands a
' worker delegate and a completion delegate to a progress-bar form. The worker resets and then
' fills BytesGerados and _ErroBarraProgresso, and the completion shows any error and sends the
' file or a warning. Because the two delegates share only these fields, a new generation must not
' start before the previous completion has read them.
Imports Faturacao.ExternalServices.WebServiceFaturacao.Mapas
Imports Faturacao.API
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Helpers
Imports MilaLia.Core.Shared
Imports Faturacao.Web.Services

Public Class ListaMapasCtrl
    Inherits MilaLia.Core.Web.UserControlBase


    'Importar
    Dim CnnIdent As String = ""
    ''' <summary>
    ''' Read in PopulateForm; when nothing comes back it is replaced by an empty AcessoServico, so
    ''' it is never Nothing once PopulateForm has run. It is passed to SMapas, to the
    ''' pending-documents printer and to JRelacaoDocumentos.
    ''' </summary>
    Dim DadosAcesso As AcessoServico
    ''' <summary>
    ''' Created only in PopulateForm, so every Populate* method and every SMapas-based report needs
    ''' PopulateForm to have run first.
    ''' </summary>
    Dim SMapas As ExternalServices.WebServiceFaturacao.Mapas.WsFaturacaoMapasV2
    ''' <summary>
    ''' Cleared at the start of every worker and set to the exception text when generation fails.
    ''' Each completion step shows it in a JAvisos dialog when it is not empty.
    ''' </summary>
    Dim _ErroBarraProgresso As String = ""
    ''' <summary>
    ''' Year of the current request. It comes from the dialog's year or from the start date's year,
    ''' and it is used in service calls and download file names.
    ''' </summary>
    Dim AnoImp As Integer
    Dim MesInicialImp As Integer
    Dim MesFinalImp As Integer
    ''' <summary>
    ''' Output of the most recent worker. Workers set it to Nothing before generating, so a Nothing
    ''' value at completion means no data was returned or the call threw.
    ''' </summary>
    Dim BytesGerados() As Byte
    ''' <summary>
    ''' NIF of the current request. It is concatenated into file names, so an empty NIF gives names
    ''' such as "..._&lt;year&gt;_.pdf".
    ''' </summary>
    Dim NifImp As String = ""
    Dim ServMapas As New MapasService()
    ''' <summary>
    ''' Report entries shown in the grid. Each Populate* method replaces the whole list before
    ''' calling PopulateGrid, and the click handler expects every row's Tag to be one of these
    ''' InfoMapas.
    ''' </summary>
    Dim ListaMapas As List(Of MapasBase.InfoMapas)
    ''' <summary>
    ''' Set by ImprimirPendentes just before the worker runs, because the worker's delegate takes
    ''' only the end date.
    ''' </summary>
    Dim ListaPendentesImprimir As List(Of DocumentosPendentes)
    Dim AgruparPendentesImprimir As Boolean = True
    'Revisão Estatisticas
    Dim MapaEstatisticas As String = "1"
    ''' <summary>
    ''' Shared period for the current request. Each Imprimir* method sets it before starting the
    ''' worker, and the worker reads it back from here.
    ''' </summary>
    Dim DataInicial As DateTime
    Dim DataFinal As DateTime
    Dim IncluirAnulados As Boolean
    ''' <summary>
    ''' Filled from the session in PopulateForm and refreshed in ImprimirRecebimentosModoPag. The
    ''' payment plans worker reads it, so that report relies on PopulateForm having set it.
    ''' </summary>
    Dim _NIFEscola As String = ""

    'Revisão Estatisticas

    Private _NomeAluno As String = ""
    Private _NifAluno As String = ""
    ''' <summary>
    ''' Assigned at the end of PopulateForm and passed on, possibly as Nothing, to the pending,
    ''' statement and document-relation dialogs.
    ''' </summary>
    Private _DcNifClientes As Dictionary(Of String, String)
    Private _ImprimirComNumProcesso As Boolean
    Private _AnoLetivo As Integer
    Private _CodEntidade As String
    Private _MostraColunaDocumentos As Boolean
    Private _dcIdAluno As New Dictionary(Of Integer, DadosAluno)
    Dim DadosEmail As DadosEmailAlunos
    Dim DcNifEMail As Dictionary(Of String, String)
    Dim EmailEscola As String
    ''' <summary>
    ''' User filter for the receipts report. It starts as "0" and is replaced by the user id that
    ''' the receipts options dialog returns.
    ''' </summary>
    Dim IDUser As String = "0"
    Private TipoDePagamento As New List(Of String)


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

   

    ''' <summary>
    ''' Stores the student context, builds the service client from the access data and fills the
    ''' grid with the requested category, which defaults to all reports. The student name and the
    ''' client dictionary are stored after the grid is filled; that order is harmless because only
    ''' the click handler reads them.
    ''' </summary>
    Public Sub PopulateForm(AnoLetivo As Integer,
                            NifAluno As String, NomeAluno As String, dcIdAluno As Dictionary(Of Integer, DadosAluno),
                            Optional TipoMapas As TipoMapas = TipoMapas.TodosMapas,
                            Optional DcNifClientes As Dictionary(Of String, String) = Nothing)
        Me._AnoLetivo = AnoLetivo
        Me._NifAluno = NifAluno
        Me._dcIdAluno = dcIdAluno

        ' Throws if the configuration has no connection string with this name, because
        ' ConnectionStrings returns Nothing in that case.
        CnnIdent = System.Configuration.ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        _NIFEscola = SessionHelper.NIFEscola
        Dim Acesso As New API.V1.AcessoAoServico(CnnIdent)
        DadosAcesso = Acesso.Get(1)
        If DadosAcesso Is Nothing Then
            DadosAcesso = New AcessoServico
        End If


        ' The client is built even when no access data was stored, using the empty AcessoServico.
        SMapas = New ExternalServices.WebServiceFaturacao.Mapas.WsFaturacaoMapasV2(DadosAcesso)


        ' Only the four listed categories fill the grid. For any other TipoMapas value ListaMapas
        ' and the grid keep their previous contents.
        Select Case TipoMapas
            Case TipoMapas.TodosMapas
                PreencheLista()
            Case TipoMapas.MapasVendas
                PopulateMapasVendas()
            Case TipoMapas.MapasCC
                PopulateMapasCC()
            Case TipoMapas.MapasAluno
                PopulateMapasAlunos()

        End Select

        Me._NomeAluno = NomeAluno
        Me._DcNifClientes = DcNifClientes

    End Sub

    Public Sub PopulateMapasVendas()
        ListaMapas = SMapas.GetListaMapasVendasDisponiveis()
        PopulateGrid()
    End Sub

    Public Sub PopulateMapasCC()
        ListaMapas = SMapas.GetListaMapasCCDisponiveis()
        ' For the school NIF that passes IsNIFRalvoVan, or for Inovar users, two local Excel
        ' exports are appended. The click handler generates these itself, not through SMapas.
        If ApplicationHelper.IsNIFRalvoVan(SessionHelper.NIFEscola) OrElse SessionHelper.TipoUtilizadorInovar Then
            ListaMapas.Add((New MapasBase.InfoMapas("ALUNOS_COM_DESCONTO", "Alunos com desconto", MapasBase.TipoMapa.ExportAlunosComDesconto)))
            ListaMapas.Add((New MapasBase.InfoMapas("ProdutoApagadosAgenda", "Produtos eliminados da agenda (Excel)", MapasBase.TipoMapa.ExportLogProdutosApagadosAgenda)))
        End If
        PopulateGrid()
    End Sub

    Public Sub PopulateMapasAlunos()
        ListaMapas = SMapas.GetListaMapasAlunosDisponiveis()
        PopulateGrid()
    End Sub

    Private Sub PreencheLista()
        ListaMapas = SMapas.GetListaMapasDisponiveis()
        PopulateGrid()
    End Sub

    ''' <summary>
    ''' Reacts only to clicks on the print-image column of a data row. A RowIndex of -1 is the
    ''' header, and rows whose Tag is not an InfoMapas are ignored.
    ''' </summary>
    Private Sub DGMapas_CellContentClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGMapas.CellContentClick

        If e.RowIndex >= 0 Then
            If e.ColumnIndex = dgImgImprimir.Index Then
                Dim Linha = DGMapas.Rows(e.RowIndex)
                If Linha Is Nothing Then Exit Sub
                Dim Mapa As MapasBase.InfoMapas = TryCast(Linha.Tag, MapasBase.InfoMapas)
                If Mapa Is Nothing Then Exit Sub
                ' Evaluated once per click and passed to both document-emission dialogs.
                Dim UsaInovarSIGE As Boolean = Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
                Select Case Mapa.Tipo
                    Case MapasBase.TipoMapa.Estatisticas
                        Dim form = New JOpcoesEstatisticas
                        ' Each dialog-based report subscribes to the dialog's event before
                        ' ShowDialog, so the chosen options come back into the matching Imprimir*
                        ' method.
                        AddHandler form.Imprimir, AddressOf ImprimirEstatisticas
                        form.PopulateForm()
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.DocumentosPendentes
                        Dim form = New JMapaPendentes
                        AddHandler form.Imprimir, AddressOf ImprimirPendentes
                        form.PopulateForm(Me._AnoLetivo, Me._DcNifClientes, Me._dcIdAluno)
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.DocumentosVendaEmitidos
                        Dim form = New JOpcoesDocsEmitidos
                        AddHandler form.Imprimir, AddressOf ImprimirDocsVendaEmitidos
                        form.PopulateForm(UsaInovarSIGE)
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.AnaliseLiquidacoesVendas
                        Dim form = New JOpcoesDocsEmitidosAno
                        AddHandler form.Imprimir, AddressOf ImprimirAnaliseLiqVendas
                        form.PopulateForm("", "")
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.DocsEmContaCorrente
                        Dim form = New JOpcoesDocsEmitidos
                        AddHandler form.Imprimir, AddressOf ImprimirDocumentosEmitidosContaCorrente
                        form.PopulateForm(UsaInovarSIGE)
                        ' The same options dialog serves both sales documents and current-account
                        ' documents; here its print checkbox is hidden.
                        form.ckbImprimir.Visible = False
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.ExtratoContaCorrente
                        ' The account statement, the document relation and the financial guardians
                        ' entries attach no handler; those forms do their own work.
                        Dim form = New JExtratoContaCorrente
                        form.PopulateForm(Me._DcNifClientes)
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.RecebimentosPorMeioDePagamento
                        Dim form = New JOpcoesDataPeriodo
                        AddHandler form.Imprimir, AddressOf ImprimirRecebimentosModoPag
                        form.PopulateForm()
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.PlanosPagamentosPorAluno
                        Dim form = New JOpcoesClienteAno
                        form.Text = "PROCURE O ALUNO"
                        form.lbCliente.Text = "Aluno"
                        AddHandler form.Imprimir, AddressOf ImprimirPlanosPorAluno
                        form.PopulateForm(Me._NomeAluno, Me._NifAluno)
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.RelacaoDocumentos
                        Dim Form = New JRelacaoDocumentos
                        Form.PopulateForm(Me.DadosAcesso, "", Me._DcNifClientes)
                        Form.ShowDialog()
                    Case MapasBase.TipoMapa.ExportAlunosAssociadosAosPlanos
                        ' These exports run synchronously on the click, without a progress bar,
                        ' and send an .xlsx built from the returned DataTable.
                        Dim dt As DataTable = ServMapas.ExportaAlunosAssociadosAosPlanos(SessionHelper.NIFEscola, Me._AnoLetivo)
                        Dim outFile As Byte() = Utils.ExportToNewByteArrayExcel2007(dt)
                        SendFile(outFile, "AlunosAssocPlano.xlsx", DownloadContentType.Xlsx)

                    Case MapasBase.TipoMapa.ExportProdutosPorAluno
                        ' The three Nothing arguments leave those filters unset, so only the
                        ' school and the school year restrict the export.
                        Dim dt As DataTable = ServMapas.ExportaAlunosAssociadosAosProdutos(SessionHelper.NIFEscola, Nothing, Nothing, Nothing, Me._AnoLetivo)
                        Dim outFile As Byte() = Utils.ExportToNewByteArrayExcel2007(dt)
                        SendFile(outFile, "ProdutosPorAluno.xlsx", DownloadContentType.Xlsx)
                    Case MapasBase.TipoMapa.MapaDeIVA
                        Dim form = New JOpcoesData
                        AddHandler form.Imprimir, AddressOf ImprimirMapaIva
                        form.PopulateForm()
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.ResponsaveisFinanceiros
                        Dim form As New JGenerico()
                        form.Width = 950
                        form.Height = 400
                        form.Text = "RESPONSÁVEIS FINANCEIROS"
                        Dim ctrl As New ResponsaveisCtrl()
                        ctrl.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
                        ctrl.PopulateForm(False)
                        form.Controls.Add(ctrl)
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.DeclaracaoRendimentosAnual
                        Dim form As New JOpcoesDeclaracaoRend()
                        AddHandler form.Seleccionou, AddressOf ImprimirDeclaracaoRendimentos
                        ' When a student NIF was given to PopulateForm, the declaration dialog
                        ' opens with that single NIF preselected; otherwise it opens with no
                        ' preselection.
                        If Not String.IsNullOrEmpty(Me._NifAluno) Then
                            form.PopulateForm(True, (New List(Of String)({Me._NifAluno})))
                        Else
                            form.PopulateForm(True)
                        End If
                        form.ShowDialog()
                    Case MapasBase.TipoMapa.ExportAlunosComDesconto
                        ExportaExcelAlunosComDesconto()
                    Case MapasBase.TipoMapa.ExportLogProdutosApagadosAgenda
                        ' The handler is attached after PopulateForm but before ShowDialog, which
                        ' is the only point where the event can fire.
                        Dim fm As New JOpcoesData
                        fm.PopulateForm()
                        AddHandler fm.Imprimir, AddressOf ExportaExcelLogProdutosApagadosAgenda

                        fm.ShowDialog()

                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called from the date dialog; the service returns the workbook bytes directly, and they are
    ''' sent without any error or empty-result check.
    ''' </summary>
    Private Sub ExportaExcelLogProdutosApagadosAgenda(di As Date, df As Date)

        Dim outFile = ServMapas.GeraExcelProdutosApagadosAgenda(di, df)
        SendFile(outFile, "ProdutosApagadosAgenda.xlsx", DownloadContentType.Xlsx)

    End Sub

    ''' <summary>
    ''' Turns the school year's discount dictionary into a two-column sheet. Keys are integers but
    ''' go into a string column, so a pair (57, "Irmãos") becomes the row "57", "Irmãos". An empty
    ''' dictionary yields a sheet with headers only.
    ''' </summary>
    Private Sub ExportaExcelAlunosComDesconto()

        Dim dc As Dictionary(Of Integer, String) = ServMapas.GetDescontosAplicadosAgenda(Me._AnoLetivo, SessionHelper.NIFEscola)
        Dim dt As New DataTable()
        dt.Columns.Add("Processo", GetType(String))
        dt.Columns.Add("Desconto", GetType(String))
        ' The rows are committed so the table holds no pending changes when it is exported.
        dt.AcceptChanges()
        For Each kvp As KeyValuePair(Of Integer, String) In dc
            dt.Rows.Add({kvp.Key, kvp.Value})
        Next
        dt.AcceptChanges()

        Dim outFile As Byte() = Utils.ExportToNewByteArrayExcel2007(dt)
        SendFile(outFile, "AlunosComDesconto.xlsx", DownloadContentType.Xlsx)
    End Sub

    ''' <summary>
    ''' Stores the period and options in fields, with AnoImp taken from the start date's year. It
    ''' then runs the statistics worker and its completion under a progress bar. The school NIF is
    ''' read into a local first, so the worker receives the value as it was when the request was
    ''' made.
    ''' </summary>
    Private Sub ImprimirEstatisticas(dataIni As Date, dataFim As Date, mapa As String, incAnulados As Boolean, tiposDoc As List(Of String), formatoExcel As Boolean)
        AnoImp = dataIni.Year
        DataInicial = dataIni
        DataFinal = dataFim
        MapaEstatisticas = mapa
        IncluirAnulados = incAnulados
        Dim NIFEscola As String = SessionHelper.NIFEscola
        Dim pb = New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        ' The first delegate produces BytesGerados and _ErroBarraProgresso; the second reads them
        ' to show an error or send the file.
        pb.Run(
            Sub() Me.ImprimirMapaEstatisticas(dataIni, dataFim, mapa, incAnulados, tiposDoc, NIFEscola, formatoExcel, pb),
            Sub() Me.ConcluiMapaEstatisticas(dataIni, dataFim, formatoExcel)
       )
        pb.ShowDialog()

    End Sub

    ''' <summary>
    ''' A failure can show both the error dialog and the "not valid" warning, because the worker
    ''' leaves BytesGerados as Nothing after an exception. The file name joins the two dates'
    ''' default string forms with an underscore, and the extension follows formatoExcel.
    ''' </summary>
    Private Sub ConcluiMapaEstatisticas(dataIni As Date, dataFim As Date, formatoExcel As Boolean)

        If _ErroBarraProgresso <> "" Then
            Dim javiso = New JAvisos
            javiso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            javiso.ShowDialog()
        End If
        If BytesGerados Is Nothing Then
            MyMsg.W("O relatório não é válido")
        Else
            Dim periodo As String = dataIni & "_" & dataFim
            If formatoExcel Then
                SendFile(BytesGerados, "EstatVendas_" + periodo + ".xls", DownloadContentType.Xls)
            Else
                SendFile(BytesGerados, "EstatVendas_" + periodo + ".pdf", DownloadContentType.Pdf)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Inovar SIGE or SAGE schools use the local alternative generator, which also takes the Excel
    ''' flag; all other schools use the web service. DataInicial holds the same date as dataInicio
    ''' because ImprimirEstatisticas sets it before Run.
    ''' </summary>
    Private Sub ImprimirMapaEstatisticas(dataInicio As Date, dataFim As Date, mapa As String, incAnulados As Boolean, tiposDoc As List(Of String), nifEscola As String, formatoExcel As Boolean, pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        BytesGerados = Nothing
        ' The bar uses two steps. Step 1 is reported on entry, and the full value in Finally, so
        ' the bar completes even when generation throws.
        Const nrPassos = 2
        pbar.SetMinMaxProgressBar(0, nrPassos)
        pbar.ReportProgress(1)
        Try
            If Faturacao.Services.FaturacaoService.UsaInovarSIGE(nifEscola) OrElse Faturacao.Services.FaturacaoService.UsaInovar_SAGE(nifEscola) Then
                ' Se a tarefa for muito demorada, preferimos um mapa de estatisticas "menos bonito" que não demore 1 hora ou mais.
                BytesGerados = ServMapas.ImprimeMapaEstatisticaAlternativo(DataInicial, dataFim, mapa, tiposDoc, incAnulados, formatoExcel)
            Else
                BytesGerados = SMapas.ImprimirEstatisticas(dataInicio, dataFim, mapa, incAnulados, tiposDoc)
            End If
        Catch ex As Exception
            ' Here the full exception text is kept; several other workers keep only the message
            ' and the stack trace.
            _ErroBarraProgresso = ex.ToString()
        Finally
            pbar.ReportProgress(nrPassos)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the pending documents stored by ImprimirPendentes up to datafim. It uses the access
    ''' data's own email message when one is set and the service's default message otherwise. Only a
    ''' Nothing message falls back to the default; an empty string is kept as it is.
    ''' </summary>
    Private Sub ImprimirMapaPendentesCliente(datafim As Date, pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        BytesGerados = Nothing
        Const nrPassos = 2
        pbar.SetMinMaxProgressBar(0, nrPassos)
        pbar.ReportProgress(0)
        Try

            Dim MsgEMail As String = ServMapas.GetDefaultMessagePendentes
            If DadosAcesso.MsgEmaiDocsPend IsNot Nothing Then
                MsgEMail = DadosAcesso.MsgEmaiDocsPend
            End If
            pbar.ReportProgress(1)

            BytesGerados = ServMapas.ImprimePendentesCliente(DadosAcesso, Me.ListaPendentesImprimir, Me.AgruparPendentesImprimir, MsgEMail, datafim)

        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString()
        Finally
            pbar.ReportProgress(nrPassos)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a NIF-to-email map. Financial guardians come first, and for a duplicated NIF only the
    ''' first guardian is kept. Student emails then overwrite by key, so a NIF listed as a guardian
    ''' with email a and as a student with email b ends with b.
    ''' </summary>
    Private Function GetListaEmailClientes() As Dictionary(Of String, String)

        Dim DataCliEmail As New Dictionary(Of String, String)
        Dim ResService As New Faturacao.API.V1.ResponsaveisFinanceiros(CnnIdent)
        Dim ListaResp = ResService.GetDc
        For Each idResp In ListaResp.Keys
            Dim Resp As Responsavel = ListaResp.Item(idResp)
            If Not DataCliEmail.ContainsKey(Resp.Nif) Then
                DataCliEmail.Add(Resp.Nif, Resp.Email)
            End If
        Next
        Dim DcAlunos As Dictionary(Of String, String) = AlunosService.DicNifEmail()
        For Each kvp In DcAlunos
            DataCliEmail.Item(kvp.Key) = kvp.Value
        Next
        Return DataCliEmail

    End Function

    ''' <summary>
    ''' When the worker found nothing or failed, the warning says that no pending documents were
    ''' found.
    ''' </summary>
    Private Sub ConcluiMapaPendentes()

        If _ErroBarraProgresso <> "" Then
            Dim javiso = New JAvisos
            javiso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            javiso.ShowDialog()
        End If


        If BytesGerados Is Nothing Then
            MyMsg.W("Não foram encontrados documentos pendentes")
        Else
            SendFile(BytesGerados, "ListaPendentes.pdf", DownloadContentType.Pdf)
        End If

    End Sub

    ''' <summary>
    ''' The selection and the grouping flag are stored in fields because the worker receives only
    ''' the end date.
    ''' </summary>
    Private Sub ImprimirPendentes(ListaPendentes As List(Of DocumentosPendentes), Agrupar As Boolean, datafim As Date)
        ListaPendentesImprimir = ListaPendentes
        AgruparPendentesImprimir = Agrupar
        Dim pb As New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        pb.Run(Sub() Me.ImprimirMapaPendentesCliente(datafim, pb),
               Sub() Me.ConcluiMapaPendentes())

        pb.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stores year, NIF, period and the cancelled-documents flag in fields, then runs generation
    ''' under a progress bar. The worker reads these fields, not the parameters; CodEntidade is not
    ''' passed on.
    ''' </summary>
    Private Sub ImprimirDocsVendaEmitidos(Ano As Integer, Nif As String, DataInicio As Date, DataFim As Date, _incluirAnulados As Boolean, CodEntidade As String, formatoExcel As Boolean)
        AnoImp = Ano
        NifImp = Nif
        DataInicial = DataInicio
        DataFinal = DataFim
        IncluirAnulados = _incluirAnulados

        Dim pb = New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        pb.Run(
            Sub() Me.ImprimirDocEmitidos(formatoExcel, pb),
            Sub() Me.ConcluiMapaDocsEmitidos(formatoExcel)
       )
        pb.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads every filter from the fields that ImprimirDocsVendaEmitidos set just before. Errors
    ''' are reported as message plus stack trace.
    ''' </summary>
    Private Sub ImprimirDocEmitidos(formatoExcel As Boolean, pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        BytesGerados = Nothing
        Const nrPassos = 2
        pbar.SetMinMaxProgressBar(0, nrPassos)
        pbar.ReportProgress(1)
        Try
            Dim res As String = ""
            BytesGerados = SMapas.ImprimirDocumentosEmitidos(AnoImp, NifImp, DataInicial, DataFinal, IncluirAnulados, formatoExcel)
        Catch ex As Exception
            _ErroBarraProgresso = ex.Message.ToString() & vbCrLf & vbCrLf & ex.StackTrace.ToString()
        Finally
            pbar.ReportProgress(nrPassos)
        End Try
    End Sub

    ''' <summary>
    ''' The file extension follows formatoExcel, and the name carries AnoImp and NifImp, so the same
    ''' year and NIF always give the same file name.
    ''' </summary>
    Private Sub ConcluiMapaDocsEmitidos(formatoExcel As Boolean)

        If _ErroBarraProgresso <> "" Then
            Dim javiso = New JAvisos
            javiso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            javiso.ShowDialog()
        End If

        If BytesGerados Is Nothing Then
            MyMsg.W("Não foram encontrados dados.")
        Else
            If formatoExcel Then
                SendFile(BytesGerados, "DocsVendaEmitidos_" & AnoImp & "_" & NifImp & ".xls", DownloadContentType.Xls)
            Else
                SendFile(BytesGerados, "DocsVendaEmitidos_" & AnoImp & "_" & NifImp & ".pdf", DownloadContentType.Pdf)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Sales settlement analysis for a year and a NIF. The values go through AnoImp and NifImp for
    ''' the worker and for the file name.
    ''' </summary>
    Private Sub ImprimirAnaliseLiqVendas(Ano As Integer, Nif As String)
        AnoImp = Ano
        NifImp = Nif
        Dim pb = New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        pb.Run(
            Sub() Me.ImprimeAnaliseLiqVendas(pb),
            Sub() Me.ConcluiAnaliseLiquidacoesVendas()
       )
        pb.ShowDialog()
    End Sub

    Private Sub ImprimeAnaliseLiqVendas(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        BytesGerados = Nothing
        Const nrPassos = 2
        pbar.SetMinMaxProgressBar(0, nrPassos)
        pbar.ReportProgress(1)
        Try
            Dim res As String = ""
            ' The service receives only the year and the NIF; no period or Excel option exists for
            ' this report.
            BytesGerados = SMapas.ImprimirAnaliseLiquidacoesVendas(AnoImp, NifImp)
        Catch ex As Exception
            _ErroBarraProgresso = ex.Message.ToString() & vbCrLf & vbCrLf & ex.StackTrace.ToString()
        Finally
            pbar.ReportProgress(nrPassos)
        End Try
    End Sub

    Private Sub ConcluiAnaliseLiquidacoesVendas()

        ' This completion step always sends a PDF.
        If _ErroBarraProgresso <> "" Then
            Dim javiso = New JAvisos
            javiso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            javiso.ShowDialog()
        End If

        If BytesGerados Is Nothing Then
            MyMsg.W("Não foram encontrados dados.")
        Else
            SendFile(BytesGerados, "AnaliseLiquidacoesVendas_" & AnoImp & "_" & NifImp & ".pdf", DownloadContentType.Pdf)
        End If

    End Sub
    ''' <summary>
    ''' Uses the same dialog and fields as the sales documents report but runs the current-account
    ''' generator. The cancelled-documents flag is stored but is not passed by the worker below.
    ''' </summary>
    Private Sub ImprimirDocumentosEmitidosContaCorrente(Ano As Integer, Nif As String, DataInicio As Date, DataFim As Date, _incluirAnulados As Boolean, CodEntidade As String, formatoExcel As Boolean)
        AnoImp = Ano
        NifImp = Nif
        DataInicial = DataInicio
        DataFinal = DataFim
        IncluirAnulados = _incluirAnulados

        Dim pb As New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        pb.Run(Sub() Me.ImprimeDocumentosEmitidosCC(formatoExcel, pb),
               Sub() Me.ConcluiDocsContaCorrente(formatoExcel))
        pb.ShowDialog()

    End Sub

    Private Sub ImprimeDocumentosEmitidosCC(formatoExcel As Boolean, pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        BytesGerados = Nothing
        Const nrPassos = 2
        pbar.SetMinMaxProgressBar(0, nrPassos)
        pbar.ReportProgress(1)
        Try
            Dim res As String = ""
            ' The service call uses the period fields and the Excel flag; the completion step
            ' chooses the extension from the same flag.
            BytesGerados = SMapas.ImprimirDocumentosEmitidosContaCorrente(AnoImp, NifImp, DataInicial, DataFinal, formatoExcel)
        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString()
        Finally
            pbar.ReportProgress(nrPassos)
        End Try
    End Sub

    Private Sub ConcluiDocsContaCorrente(formatoExcel As Boolean)

        If _ErroBarraProgresso <> "" Then
            Dim javiso = New JAvisos
            javiso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            javiso.ShowDialog()
        End If

        If BytesGerados Is Nothing Then
            MyMsg.W("Não foram encontrados dados.")
        Else
            If formatoExcel Then
                SendFile(BytesGerados, "DocsEmContaCorrente_" & AnoImp & "_" & NifImp & ".xls", DownloadContentType.Xls)
            Else
                SendFile(BytesGerados, "DocsEmContaCorrente_" & AnoImp & "_" & NifImp & ".pdf", DownloadContentType.Pdf)
            End If
        End If

    End Sub


    ''' <summary>
    ''' The parameters shadow the period fields, so the Me. qualifier is needed. Without it the
    ''' assignments would change only the parameters, and the worker would read stale dates.
    ''' </summary>
    Private Sub ImprimirRecebimentosModoPag(DataInicial As Date, DataFinal As Date,
                                           userID As String, tiposDePagamento As List(Of String),
                                           ImprimirComNumProcesso As Boolean, MostraNumDocumentos As Boolean)


        IDUser = userID
        Me.DataInicial = DataInicial
        Me.DataFinal = DataFinal
        Me.TipoDePagamento = tiposDePagamento
        Me._NIFEscola = SessionHelper.NIFEscola
        Me._ImprimirComNumProcesso = ImprimirComNumProcesso
        Me._MostraColunaDocumentos = MostraNumDocumentos


        Dim pb = New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        pb.Run(
            Sub() Me.TaskImprimirRecebimentosModoPag(pb),
            Sub() Me.ConcluiTaskImprimirRecebimentosModoPag()
       )
        pb.ShowDialog()


    End Sub

    Private Sub TaskImprimirRecebimentosModoPag(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        BytesGerados = Nothing
        Const nrPassos = 2
        pbar.SetMinMaxProgressBar(0, nrPassos)
        pbar.ReportProgress(1)
        Try
            Dim res As String = ""
            ' The payment types are converted to an array inside the Try, so a Nothing list
            ' surfaces as a reported error, not an unhandled one.
            BytesGerados = ServMapas.ImprimeMapaRecebimentosModoPagamento(DataInicial, DataFinal, IDUser, TipoDePagamento.ToArray(),
                                                                          _NIFEscola, Me._ImprimirComNumProcesso, Me._MostraColunaDocumentos)
        Catch ex As Exception
            _ErroBarraProgresso = ex.Message.ToString() & vbCrLf & vbCrLf & ex.StackTrace.ToString()
        Finally
            pbar.ReportProgress(nrPassos)
        End Try
    End Sub

    Private Sub ConcluiTaskImprimirRecebimentosModoPag()
        If _ErroBarraProgresso <> "" Then
            Dim javiso = New JAvisos
            javiso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            javiso.ShowDialog()
        End If

        If BytesGerados Is Nothing Then
            MyMsg.W("Não foram encontrados dados.")
        Else
            SendFile(BytesGerados, "Recebimentos.pdf", DownloadContentType.Pdf)
        End If


    End Sub


    ''' <summary>
    ''' The student's payment plans for a year. The NIF chosen in the dialog goes through NifImp,
    ''' and the school NIF comes from _NIFEscola.
    ''' </summary>
    Private Sub ImprimirPlanosPorAluno(Ano As Integer, Nif As String)
        AnoImp = Ano
        NifImp = Nif
        Dim pb As New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        pb.Run(Sub() Me.TaskImprimirPlanosPorAluno(pb),
               Sub() Me.ConcluiTaskImprimirPlanosPorAluno())
        pb.ShowDialog()
    End Sub


    Private Sub TaskImprimirPlanosPorAluno(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        BytesGerados = Nothing
        Const nrPassos = 2
        pbar.SetMinMaxProgressBar(0, nrPassos)
        pbar.ReportProgress(1)
        Try
            Dim res As String = ""
            ' _NIFEscola was last set by PopulateForm or by a receipts request, and both read it
            ' from the session.
            BytesGerados = ServMapas.ImprimeMapaPlanosPorAluno(AnoImp, _NIFEscola, NifImp)
        Catch ex As Exception
            _ErroBarraProgresso = ex.Message.ToString() & vbCrLf & vbCrLf & ex.StackTrace.ToString()
        Finally
            pbar.ReportProgress(nrPassos)
        End Try
    End Sub


    Private Sub ConcluiTaskImprimirPlanosPorAluno()

        If _ErroBarraProgresso <> "" Then
            Dim javiso = New JAvisos
            javiso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            javiso.ShowDialog()
        End If

        If BytesGerados Is Nothing Then
            MyMsg.W("Não foram encontrados dados.")
        Else
            SendFile(BytesGerados, "PlanoPagamentos.pdf", DownloadContentType.Pdf)
        End If


    End Sub


    ''' <summary>
    ''' Me. is required again because the parameters have the same names as the period fields.
    ''' </summary>
    Private Sub ImprimirMapaIva(DataInicial As Date, DataFinal As Date)
        Me.DataInicial = DataInicial
        Me.DataFinal = DataFinal
        Dim pb As New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        pb.Run(Sub() Me.TaskImprimirImprimirMapaIva(pb),
               Sub() Me.ConcluiTaskImprimirMapaIva())
        pb.ShowDialog()

    End Sub


    Private Sub TaskImprimirImprimirMapaIva(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        BytesGerados = Nothing
        Const nrPassos = 2
        pbar.SetMinMaxProgressBar(0, nrPassos)
        pbar.ReportProgress(1)
        Try
            Dim res As String = ""
            ' Always produces a PDF for the stored period.
            BytesGerados = ServMapas.GeraPDFMapaIVA(DataInicial, DataFinal)
        Catch ex As Exception
            _ErroBarraProgresso = ex.Message.ToString() & vbCrLf & vbCrLf & ex.StackTrace.ToString()
        Finally
            pbar.ReportProgress(nrPassos)
        End Try
    End Sub


    Private Sub ConcluiTaskImprimirMapaIva()

        If _ErroBarraProgresso <> "" Then
            Dim javiso = New JAvisos
            javiso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            javiso.ShowDialog()
        End If

        If BytesGerados Is Nothing Then
            MyMsg.W("Não foram encontrados dados.")
        Else
            SendFile(BytesGerados, "MapaIVA.pdf", DownloadContentType.Pdf)
        End If

    End Sub

    ''' <summary>
    ''' Wired to the declaration dialog's Seleccionou event. The dates are stored in the period
    ''' fields, but the worker receives them, and the client list, as arguments.
    ''' </summary>
    Private Sub ImprimirDeclaracaoRendimentos(DataInicio As Date, DataFim As Date, lstClientes As List(Of DadosCliente))

        DataInicial = DataInicio
        DataFinal = DataFim
        Dim pb As New TaskBarEx.FrmProgressBar(Guid.NewGuid().ToString(), "A processar")
        pb.Run(Sub() Me.TaskImprimirDeclaracaoRendimentos(DataInicio, DataFim, lstClientes, pb),
               Sub() Me.TaskConcluiDeclaracaoRendimentos())
        pb.ShowDialog()

    End Sub

    Private Sub TaskImprimirDeclaracaoRendimentos(dataInicio As Date, dataFim As Date, lstClientes As List(Of DadosCliente), pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        BytesGerados = Nothing
        Const nrPassos = 2
        pbar.SetMinMaxProgressBar(0, nrPassos)
        pbar.ReportProgress(1)
        Try

            ' An empty selection is sent as Nothing, not as an empty list. A non-empty selection
            ' becomes the clients' CodEntidade values in the same order. A Nothing lstClientes
            ' throws here and is reported through the error field.
            Dim lstCodEntidade As List(Of String) = Nothing
            If lstClientes.Count > 0 Then
                lstCodEntidade = New List(Of String)
                For Each cliente As DadosCliente In lstClientes
                    lstCodEntidade.Add(cliente.CodEntidade)
                Next
            End If
            BytesGerados = ServMapas.GeraMapaDeclaracaoRendimentosAnual(dataInicio, dataFim, lstCodEntidade)
        Catch ex As Exception
            _ErroBarraProgresso = ex.ToString()
        Finally
            pbar.ReportProgress(nrPassos)
        End Try
    End Sub


    Private Sub TaskConcluiDeclaracaoRendimentos()

        If _ErroBarraProgresso <> "" Then
            Dim javiso = New JAvisos
            javiso.PopulateForm(New List(Of String)({_ErroBarraProgresso}))
            javiso.ShowDialog()
        End If

        ' Reached with Nothing both when the service returned no document and when generation
        ' threw.
        If BytesGerados Is Nothing Then
            MyMsg.W("Não foram encontrados dados para emitir documento")
        Else
            SendFile(BytesGerados, "DeclaracaoRendimentos.pdf", DownloadContentType.Pdf)
        End If


    End Sub


End Class
