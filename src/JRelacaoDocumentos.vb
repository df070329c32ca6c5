' Lists a school's current-account documents for a date range in a grid and lets the user filter,
' print, export, e-mail and cancel them. PopulateForm stores the access data, sets permissions and
' fills the combos. A refresh runs CarregaDados under a progress bar to rebuild listaDocumentos,
' and Filtra narrows that list into the grid through Preenche; each row's Tag carries its
' InfoDocumentoAgenda, which every later action reads back. Each long job writes its result and
' error into fields that a completion callback then shows. Cancellation branches by type into
' AnularRecibo, AnularDocumento or AnularDocumentoHistorico, each confirmed first and followed by
' a reload.
Imports Faturacao
Imports System.IO
Imports MilaLia.Core.Reports
Imports TaskBarEx
Imports Faturacao.Helpers
Imports MilaLia.Core
Imports Faturacao.Services
Imports Faturacao.Logs.Models
Imports Faturacao.ExternalServices
Imports Faturacao.Services.ExtratoContaCorrente
Imports MilaLia.Core.Extensions.Collections
Imports MilaLia.Core.Extensions.Data
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Services.Agendas
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Resources

Partial Public Class JRelacaoDocumentos
    Inherits MilaLia.Core.Web.FormBase
    Implements ISecure

    ''' <summary>
    ''' Pairs one current-account document with the student data found for its NIF and a flag for
    ''' whether it is a fine. Instances are built in CarregaDados, stored in each grid row's Tag and
    ''' passed as the state object to the cancellation confirmations.
    ''' </summary>
    Private Class InfoDocumentoAgenda
        Public Property Aluno As DadosAluno
        Public Property Documento As ExtratoDocumentosContaCorrente
        Public Property IsMulta As Boolean

        ''' <summary>
        ''' All three values are fixed at creation; CarregaDados always supplies a DadosAluno, using
        ''' a blank one when the NIF has no student.
        ''' </summary>
        Public Sub New(aluno As DadosAluno, documento As ExtratoDocumentosContaCorrente, isMulta As Boolean)
            Me.Aluno = aluno
            Me.Documento = documento
            Me.IsMulta = isMulta
        End Sub
    End Class

    ''' <summary>
    ''' Access data for the web service. Its TipoDocs and TipoDocsCC lists drive every type
    ''' classification here, so PopulateForm must set it before any combo, grid or cancellation code
    ''' runs.
    ''' </summary>
    Private dadosAcesso As AcessoServico
    ''' <summary>
    ''' Full result of the last load, unfiltered. Filtra derives the grid from it, and each reload
    ''' replaces it rather than merging into it.
    ''' </summary>
    Private listaDocumentos As New List(Of InfoDocumentoAgenda)
    ''' <summary>
    ''' Map from NIF to student built during the last load, used to attach a DadosAluno to each
    ''' document.
    ''' </summary>
    Private dcNifsAlunos As New Dictionary(Of String, DadosAluno)
    Private alunosServ As New Faturacao.Web.Services.AlunosService
    Private EmailDaEscola As String = ""
    Private ApiAgenda As AgendaService

    Private _NIFEscola As String = ""
    Private dadosEmail As DadosEmailAlunos
    ''' <summary>
    ''' Four cancel-permission flags set by ConfiguraPermissoes. They gate both enabling the cancel
    ''' button and the checks in btnAnularDocumento_Click, and they stay False when custom
    ''' permissions are not configured.
    ''' </summary>
    Private podeAnularFatura As Boolean
    Private podeAnularRecibo As Boolean
    Private podeAnularNC As Boolean
    Private podeAnularNL As Boolean
    ''' <summary>
    ''' Map from client code to display name supplied by the caller. With one entry the form is
    ''' locked to that client; with several, a combo replaces the text box.
    ''' </summary>
    Private _dcNifClientes As Dictionary(Of String, String)
    ''' <summary>
    ''' True when the school NIF passes IsNIFAngola. In Filtra it widens the type filter for receipt
    ''' codes.
    ''' </summary>
    Private _angola As Boolean

    Private cnnIdent As String
    Private IDUtilizador As String = ""
    Private _Utilizador As String = ""
    ''' <summary>
    ''' Error text fields, one per background job (load, e-mail, Excel, print all). Each job writes
    ''' only its own field, and the matching completion callback reads it.
    ''' </summary>
    Private _erroBarraProgresso As String = ""
    Private _erroEnvioEmail As String = ""
    ''' <summary>
    ''' Dates copied from the pickers before a load. CarregaDados and CriaExcel read these fields,
    ''' not the controls.
    ''' </summary>
    Private _dataInicio As Date
    Private _dataFim As Date
    ''' <summary>
    ''' Snapshot of the grid rows taken when an export starts, so CriaExcel works on a fixed list.
    ''' </summary>
    Private _listaDocsGrid As New List(Of InfoDocumentoAgenda)
    ''' <summary>
    ''' Destination groups built by PreencheDadosEnvio: each key maps to the documents to send to
    ''' it. The dictionary is passed to the e-mail popups and to the sending service.
    ''' </summary>
    Private dcDocsCliente As New Dictionary(Of String, List(Of Documento))
    ''' <summary>
    ''' Log entries returned by the last e-mail run. ConcluiuEnvioEmails shows them when the list is
    ''' not empty.
    ''' </summary>
    Private dadosLog As New List(Of GenericLog(Of EnvioDeEmail))
    Private taskEmail As TaskService
    Private popupMsgProgress As JMensagemProgess
    Private _erroBarraProgressoExcel As String = ""
    ''' <summary>
    ''' Merged PDF produced by ExecutarImprimirTodas and downloaded by ConcluiuImprimirTodas. It is
    ''' reset to Nothing at the start of each run, so a failed run never resends the previous file.
    ''' </summary>
    Private pdf As Byte()
    Private dtExcel As DataTable
    Private _erroBarraProgressoTodasDocs As String
    ''' <summary>
    ''' Exchange rate from TaxaEuroMeticais, assigned only in ImprimirDoc. ConfirmouImprimir and
    ''' ExecutarEnvioEmails pass whatever value it holds at that moment.
    ''' </summary>
    Private taxaCambio As Double
    ''' <summary>
    ''' Row that ConfirmouImprimirRecibo compares against before it prints and names the file.
    ''' </summary>
    Private _LinhaSelecionada As InfoDocumentoAgenda
    Private PBar As FrmProgressBar
    ''' <summary>
    ''' Receipt whose web cancellation failed in AnularRecibo. ConfirmouEstornar hands it to the
    ''' reversal form.
    ''' </summary>
    Private _ReciboSelecionado As DocumentoLiquidacao

    Public Sub New()
        InitializeComponent()
        ' Any cell click in the grid, not only a click on cell content, goes to
        ' DGDocumentos_CellContentClick.
        AddHandler DGDocumentos.CellClick, AddressOf DGDocumentos_CellContentClick
    End Sub

    ''' <summary>
    ''' Must be called before the form is used. It stores acesso, which PreencheComboTipoDocumentos,
    ''' Preenche and the permission code all read, so the order of the steps below matters. When
    ''' dcNifClientes is Nothing, the client search stays a free text box.
    ''' </summary>
    Public Sub PopulateForm(acesso As AcessoServico, emailEscola As String,
                            Optional dcNifClientes As Dictionary(Of String, String) = Nothing)
        dadosEmail = SessionHelper.DadosEmailAlunos
        _dcNifClientes = dcNifClientes

        ' The default range is the current month: any date in a month gives that month's first and
        ' last day.
        Dim data As Date = Now.Date
        DpDataInicio.Value = data.FirstOfMonth
        DpDataFim.Value = data.LastOfMonth

        cnnIdent = ApplicationHelper.CnnIdent

        BtRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        dadosAcesso = acesso
        EmailDaEscola = emailEscola
        _NIFEscola = SessionHelper.NIFEscola
        ApiAgenda = New AgendaService
        _angola = ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola)

        '' MULTAS
        Dim srvMultas As New MultasServices(cnnIdent)
        chkMostrarSoMultas.Visible = False
        ' The fines checkbox is shown only to Inovar users or when MultasServices reports an
        ' existing configuration.
        If SessionHelper.TipoUtilizadorInovar OrElse srvMultas.ExisteConfig Then
            chkMostrarSoMultas.Visible = True
        End If

        '' Permissões
        ConfiguraPermissoes()

        PreencheComboTipoDocumentos()
        ' Called while listaDocumentos is still empty, this clears the grid and shows a zero total
        ' before any data is loaded.
        Preenche(listaDocumentos)
        BtExportarDados.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        BtExportarDados.Text = ""

        AlteraNomesControlos()

        '' Limpa NIF em falta
        If _dcNifClientes IsNot Nothing Then
            ' An entry with an empty key is removed first, so it never counts toward the
            ' one-client or many-client decision below.
            If dcNifClientes.ContainsKey("") Then
                _dcNifClientes.Remove("")
            End If

            If _dcNifClientes.Count > 0 Then
                ' With exactly one client, the text box takes its code and is disabled, so the
                ' search cannot be widened. CarregaDados then takes the code from the dictionary.
                If _dcNifClientes.Count = 1 Then
                    Dim par As KeyValuePair(Of String, String) = _dcNifClientes.First()
                    txtCliente.Text = par.Key
                    txtCliente.Enabled = False
                    Filtra()
                Else
                    ' With several clients, the combo replaces the text box. Filtra runs here only
                    ' if the combo already has a selected value after binding.
                    MudaTextBoxToComboBox()
                    PreencheComboCliente()
                    Dim codEntidade As String = CmbCliente.SelectedValue
                    If Not String.IsNullOrEmpty(codEntidade) Then
                        Filtra()
                    End If
                End If
            End If
        End If

        '' Para pesquisa no log
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador

        BtImprimirTodas.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimirTodas.Text = ""
    End Sub

    ''' <summary>
    ''' Binds the client combo to a two-column table. ID holds the dictionary key and becomes the
    ''' SelectedValue that CarregaDados uses as the entity code; Valor holds the text shown.
    ''' </summary>
    Private Sub PreencheComboCliente()
        If _dcNifClientes Is Nothing Then Exit Sub
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Valor", GetType(String))
        dt.AcceptChanges()

        For Each key As String In _dcNifClientes.Keys
            dt.Rows.Add(key, _dcNifClientes(key))
        Next

        dt.AcceptChanges()

        CmbCliente.DataSource = dt
        CmbCliente.DisplayMember = "Valor"
        CmbCliente.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Hides and blanks the text box so that both Filtra and CarregaDados work from the combo.
    ''' Filtra skips the text search while the combo is visible, and CarregaDados reads the combo
    ''' first.
    ''' </summary>
    Private Sub MudaTextBoxToComboBox()
        CmbCliente.Visible = True

        txtCliente.Visible = False
        txtCliente.Text = ""
        txtCliente.Width = 0
        txtCliente.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Sets the four cancel flags and the cancel button's visibility. Full rights go to Inovar
    ''' users, to the user whose PKUtilizador is 5, and to program administrators; everyone else
    ''' gets per-function values from PermissoesService.
    ''' </summary>
    Public Sub ConfiguraPermissoes() Implements ISecure.ConfiguraPermissoes
        Dim idUtilizador As Int32 = SessionHelper.PKUtilizador
        If Not (Not SessionHelper.TipoUtilizadorInovar AndAlso idUtilizador <> 5) OrElse SessionHelper.TipoUtilizadorProgramaAdministrador Then
            Me.btnAnularDocumento.Visible = True
            podeAnularFatura = True
            podeAnularRecibo = True
            podeAnularNC = True
            podeAnularNL = True
        Else
            '' Carrega permissões personalizados
            If Not ApplicationHelper.TemPermissoesConfiguradas Then Exit Sub
            Dim srvPerm As New Faturacao.Services.PermissoesService(ApplicationHelper.GetCnnStrIdent, ApplicationHelper.CnnUtilizadores)
            ' First throws InvalidOperationException if any of the four functionalities below is
            ' absent from Permissoes, so each must be present for this user.
            Dim configuracoesDoFuncionario As FuncionarioPermissoes = srvPerm.GetFuncionarioConfiguracoes(idUtilizador)
            Me.podeAnularFatura = configuracoesDoFuncionario.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.FaturacaoVendas_AnularFatura).Permite
            Me.podeAnularRecibo = configuracoesDoFuncionario.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.FaturacaoVendas_AnularRecibo).Permite
            Me.podeAnularNC = configuracoesDoFuncionario.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.FaturacaoNotasDeCredito).Permite
            Me.podeAnularNL = configuracoesDoFuncionario.Permissoes.First(Function(x) x.Funcionalidade = TipoFuncionalidade.FaturacaoNotasEDeLancamento).Permite

            ' The button is shown when at least one flag is set, and also for administrators,
            ' Inovar and Servicos users even if all four flags are False.
            ' AlteraEstadoAcessoBotaoAnular and the click handler still check the flags per type.
            Dim temPermissoes As Boolean = podeAnularFatura Or podeAnularRecibo Or podeAnularNC Or podeAnularNL
            Me.btnAnularDocumento.Visible = SessionHelper.TipoUtilizadorProgramaAdministrador Or SessionHelper.TipoUtilizadorInovar Or SessionHelper.TipoUtilizadorServicos Or temPermissoes
        End If
    End Sub

    ''' <summary>
    ''' Uses the entity label that matches the school NIF as the header of the NIF column.
    ''' </summary>
    Private Sub AlteraNomesControlos()
        Dim entidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

        '' DATA GRID
        dgtContribuinte.HeaderText = entidade
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from Lista and totals it. Each row's Tag holds its InfoDocumentoAgenda;
    ''' printing, export, e-mail and cancellation read it back and skip rows whose Tag is not one.
    ''' </summary>
    Private Sub Preenche(Lista As List(Of InfoDocumentoAgenda))
        Dim imgImprimir As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.printer)

        DGDocumentos.Rows.Clear()
        Dim TotalADebitar As Decimal = 0
        ' Recibo and ReciboCVY codes are shown and summed as absolute values. For example, an
        ' invoice of 100 and a receipt of -40 show as 100.00 and 40.00 and give a total of 140.00.
        Dim lstDocs As List(Of ConfigTipoDoc) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Recibo OrElse x.TipoIdent = TipoDoc.ReciboCVY)
        Dim lstCodDocs As List(Of String) = lstDocs.Select(Function(x) x.CodTipoDoc).ToList
        For Each info As InfoDocumentoAgenda In Lista
            Dim doc As ExtratoDocumentosContaCorrente = info.Documento
            Dim numProc As String = ""
            ' A missing student or a NumProcesso of 0 leaves the process-number cell empty.
            If info.Aluno IsNot Nothing Then
                If info.Aluno.NumProcesso > 0 Then
                    numProc = info.Aluno.NumProcesso.ToString
                End If
            End If
            Dim iImprimir As AssemblyResourceHandle = imgImprimir
            Dim valor As Double = info.Documento.Total
            If lstCodDocs.Contains(info.Documento.TipoDoc) Then
                valor = Math.Abs(valor)
            End If
            TotalADebitar += CDec(valor)

            Dim dataVenc As String = doc.DataVenc.ToString("dd-MM-yyyy")
            ' The 1900 sentinel date and the default Date both mean no date and are shown blank;
            ' DataLiq below follows the same rule.
            If doc.DataVenc = New Date(1900, 1, 1) Or doc.DataVenc = Nothing Then dataVenc = ""

            Dim dataLiq As String = doc.DataLiq.ToString("dd-MM-yyyy")
            If doc.DataLiq = New Date(1900, 1, 1) Or doc.DataLiq = Nothing Then dataLiq = ""

            Dim strPendente As String = doc.Pendente.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
            ' A zero pending amount is shown blank rather than as 0.00.
            If doc.Pendente = 0 Then strPendente = ""

            ' Values are passed in grid column order. The leading False is the selection checkbox
            ' that the print-all and e-mail actions read.
            Dim row As Int32 = DGDocumentos.Rows.Add(False, numProc, doc.Documento, doc.DataDoc, doc.NomeCliente, doc.Nif,
                            dataVenc, dataLiq, strPendente, valor.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                            doc.ReferenciaMB, doc.Anulado, iImprimir)
            DGDocumentos.Rows(row).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            DGDocumentos.Rows(row).Tag = info

            '' Colorir doc
            If doc.Incobravel Then
                DGDocumentos.Rows(row).DefaultCellStyle.ForeColor = Drawing.Color.Red
                DGDocumentos.Rows(row).Cells(dgtDocumento.Index).ToolTipText = "Incobrável"
                DGDocumentos.Rows(row).Cells(dgtDataDoc.Index).ToolTipText = "Incobrável"
                DGDocumentos.Rows(row).Cells(dgtNome.Index).ToolTipText = "Incobrável"
                DGDocumentos.Rows(row).Cells(dgtNumProcesso.Index).ToolTipText = "Incobrável"
            End If
        Next
        ' The date format is applied to the column after filling, so it covers every row added
        ' above.
        DGDocumentos.Columns(dgtDataDoc.Index).DefaultCellStyle.Format = "dd-MM-yyyy"

        TxtTotal.Text = TotalADebitar.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    Private Sub PreencheComboTipoDocumentos()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        dt.Rows.Add("T", "Todos")

        For Each del As ConfigTipoDoc In dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent <> TipoDoc.PedidoOrcamento AndAlso
                                                                                  x.TipoIdent <> TipoDoc.PedidoOrcamentoCVY AndAlso
                                                                                  x.TipoIdent <> TipoDoc.ReciboCVY AndAlso
                                                                                  x.TipoIdent <> TipoDoc.Recibo AndAlso
                                                                                  x.TipoIdent <> TipoDoc.ReciboSimplificado)
            dt.Rows.Add(del.CodTipoDoc, del.Descr)
        Next

        If ApplicationHelper.TemAcessoAdiantamentos(SessionHelper.NIFEscola, dadosAcesso) Then
            For Each del As ConfigTipoDoc In dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent.IsIn(TipoDoc.Adiantamento_a_Fornecedor,
                                                                                                       TipoDoc.Adiantamento_de_Cliente))
                dt.Rows.Add(del.CodTipoDoc, del.Descr)
            Next
        End If

        For Each del As ConfigTipoDoc In dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.ReciboCVY)
            dt.Rows.Add(del.CodTipoDoc, del.Descr)
        Next

        dt.AcceptChanges()

        CmbTipoVenda.DataSource = dt
        CmbTipoVenda.DisplayMember = "Descricao"
        CmbTipoVenda.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Opens the print-options popup for one document; its Imprimiu event calls ConfirmouImprimir
    ''' with the chosen options. The document NIF is sent as both the entity NIF and the entity
    ''' code.
    ''' </summary>
    Private Sub ImprimirDoc(Info As InfoDocumentoAgenda)
        Dim popup As New JOcoesImpressao
        Dim lstDocs As New List(Of InfoDocGerado)

        Dim i As New InfoDocGerado
        i.IDdoc = Info.Documento.IdDoc
        i.TipoDoc = Info.Documento.TipoDoc
        i.Numero = Info.Documento.Numero
        i.Serie = Info.Documento.Serie
        i.NifEntidade = Info.Documento.Nif
        i.CodigoEntidade = Info.Documento.Nif
        lstDocs.Add(i)

        ' ConfirmouImprimir reads taxaCambio when the popup raises Imprimiu, so it is set before
        ' the dialog opens.
        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        popup.PopulateForm(i.IDdoc, lstDocs)
        AddHandler popup.Imprimiu, AddressOf ConfirmouImprimir
        popup.ShowDialog()
    End Sub


    ''' <summary>
    ''' Asks the web service for the PDF and sends it as Documento.pdf. When e-mail was chosen, the
    ''' same PDF goes to each address in turn; an exception stops the loop at the failing address
    ''' and the remaining addresses are not tried.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        Dim ws As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(dadosAcesso)
        Dim doc As New Documento With
        {
            .IDdoc = IdDoc,
            .TipoDocumento = TipoDoc
        }

        ' The NIF chosen in the popup is used as the client's billing NIF for this print.
        doc.Cliente.NIFFaturacao = NIF
        Dim textoIBAN As String = Utils.TextoParaIBAN(dadosAcesso)
        Dim MsgErro As String = ""
        ' On failure the service returns Nothing and leaves the reason in MsgErro, which is added
        ' to the warning.
        Dim pdf() As Byte = ws.ImprimirDocumentos(doc, PapelA5, ComLogotipo, textoIBAN, cnnIdent, IdVia, taxaCambio, MsgErro)

        If pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " & MsgErro)
        Else
            Dim nomeFile As String = "Documento.pdf"
            SendFile(pdf, nomeFile, MilaLia.Core.Shared.DownloadContentType.pdf)
        End If


        If Not pdf Is Nothing Then
            If EnviarEmail Then
                For Each emailPara As String In LstEmailPara
                    Try
                        EnviaEmail(pdf, EmailDe, emailPara, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & emailPara)
                        Exit For
                    End Try
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends one PDF to one address through Utils.EnviaEmail, which returns an empty string on
    ''' success and other text on failure. The wait cursor is restored in Finally even if sending
    ''' throws, and the exception then reaches the caller.
    ''' </summary>
    Private Sub EnviaEmail(Doc As Byte(), EmailDe As String, EmailPara As String,
                           Assunto As String, Mensagem As String)

        Me.Cursor = Cursors.WaitCursor
        Dim emailSrv As New Faturacao.Web.EmailService(dadosEmail)
        Dim Resultado As String
        Try
            Resultado = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", dadosAcesso, dadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        If Resultado = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara)
        End If
    End Sub

    ''' <summary>
    ''' Reloads from the service for the current dates and client; the grid is redrawn by
    ''' ConcluiuCarregarDados when the load ends.
    ''' </summary>
    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles BtRefrescar.Click
        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' Runs when the load finishes. Any load error is shown first, and Filtra then redraws the grid
    ''' from the new listaDocumentos even when there was an error.
    ''' </summary>
    Private Sub ConcluiuCarregarDados()
        If _erroBarraProgresso <> "" Then
            Dim msg As New List(Of String)
            msg.Add(_erroBarraProgresso)
            Dim janela As New JAvisos()
            janela.PopulateForm(msg)
            janela.ShowDialog()
        End If
        Filtra()
    End Sub

    ''' <summary>
    ''' Enables the cancel button only for an uncancelled document the user may cancel. Invoice,
    ''' receipt and credit-note types need their flag, while the remaining TipoDocsCC and
    ''' Nota_de_Lançamento types enable it without podeAnularNL; btnAnularDocumento_Click checks
    ''' that flag on click.
    ''' </summary>
    Private Sub AlteraEstadoAcessoBotaoAnular(Doc As InfoDocumentoAgenda)
        btnAnularDocumento.Enabled = False
        If Doc.Documento.Anulado Then
            btnAnularDocumento.Enabled = False
        Else
            ' In this method Adiantamento_a_Fornecedor counts as an invoice, and
            ' Adiantamento_de_Cliente and AvisoCobranca count as receipts.
            Dim lstDocsFaturacao As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.FA OrElse x.TipoIdent = TipoDoc.FaturaRecibo OrElse x.TipoIdent = TipoDoc.Adiantamento_a_Fornecedor).Select(Function(x) x.CodTipoDoc).ToList
            Dim lstDocsCreditos As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Nota_de_Credito).Select(Function(x) x.CodTipoDoc).ToList
            Dim lstDocsQuePodeAnularRecibos As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Recibo OrElse x.TipoIdent = TipoDoc.Adiantamento_de_Cliente OrElse x.TipoIdent = TipoDoc.AvisoCobranca).Select(Function(x) x.CodTipoDoc).ToList

            Dim lstDoc As New List(Of String)(lstDocsFaturacao)
            lstDoc.AddRange(lstDocsQuePodeAnularRecibos)
            lstDoc.AddRange(lstDocsCreditos)

            If lstDoc.Contains(Doc.Documento.TipoDoc) Then
                '' Se for uma fatura
                If lstDocsFaturacao.Contains(Doc.Documento.TipoDoc) AndAlso podeAnularFatura Then
                    btnAnularDocumento.Enabled = True
                End If

                '' Se for recibo
                If lstDocsQuePodeAnularRecibos.Contains(Doc.Documento.TipoDoc) AndAlso podeAnularRecibo Then
                    btnAnularDocumento.Enabled = True
                End If

                ''Se for uma nota de credito
                If lstDocsCreditos.Contains(Doc.Documento.TipoDoc) And podeAnularNC Then
                    btnAnularDocumento.Enabled = True
                End If
            Else
                '' Nota de lançamento
                Dim lstDocsNotaLancamento As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Nota_de_Lançamento).Select(Function(x) x.CodTipoDoc).ToList
                Dim lstDocsTipoDocsCC As List(Of String) = dadosAcesso.TipoDocsCC.Select(Function(x) x.Documento).Distinct.ToList
                lstDocsTipoDocsCC.AddRange(lstDocsNotaLancamento)
                If lstDocsTipoDocsCC.Contains(Doc.Documento.TipoDoc) Then
                    btnAnularDocumento.Enabled = True
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Uses the same popup as ImprimirDoc, but its event goes to ConfirmouImprimirRecibo.
    ''' </summary>
    Private Sub ImprimirRecibo(Info As InfoDocumentoAgenda)
        Dim popup As New JOcoesImpressao
        Dim lstDocs As New List(Of InfoDocGerado)

        Dim i As New InfoDocGerado
        i.IDdoc = Info.Documento.IdDoc
        i.TipoDoc = Info.Documento.TipoDoc
        i.Numero = Info.Documento.Numero
        i.Serie = Info.Documento.Serie
        i.NifEntidade = Info.Documento.Nif
        i.CodigoEntidade = Info.Documento.Nif
        lstDocs.Add(i)

        popup.PopulateForm(Info.Documento.IdDoc, lstDocs)
        AddHandler popup.Imprimiu, AddressOf ConfirmouImprimirRecibo
        popup.ShowDialog()
    End Sub

    Private Sub ConfirmouImprimirRecibo(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        ' Ignores the event unless _LinhaSelecionada still holds the printed document, because the
        ' file name below is built from that row.
        If _LinhaSelecionada Is Nothing OrElse _LinhaSelecionada.Documento.IdDoc <> IdDoc Then Exit Sub

        Dim doc As New Recibos
        doc.Id = IdDoc
        doc.TipoDoc = TipoDoc
        doc.NifEntidade = NIF

        Dim ws As New WsFaturacaoDocumentosV2(dadosAcesso)
        Dim pdf() As Byte = ws.ImprimirRecibo(doc, PapelA5, ComLogotipo, IdVia)
        If pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir recibo. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If

        Dim ecc As ExtratoDocumentosContaCorrente = _LinhaSelecionada.Documento
        ' The file name is the NIF, a hyphen, then type, series and number with no separators. For
        ' example, NIF 500, type RC, series A and number 12 give 500-RCA12.pdf.
        Dim nomeFile As String = ecc.Nif & "-" & ecc.TipoDoc & ecc.Serie & ecc.Numero & ".pdf"
        SendFile(pdf, nomeFile, MilaLia.Core.Shared.DownloadContentType.pdf)

        If Not pdf Is Nothing Then
            If EnviarEmail Then
                For Each emailPara As String In LstEmailPara
                    Try
                        EnviaEmail(pdf, EmailDe, emailPara, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail: " & emailPara)
                        Exit For
                    End Try
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Narrows listaDocumentos in three steps (text search, type, fines) and redraws the grid with
    ''' the result. No data is reloaded here, so a new date range needs a refresh.
    ''' </summary>
    Private Sub Filtra()
        Dim codTipoDoc As String = CmbTipoVenda.SelectedValue
        Dim SearchString As String = txtCliente.Text.ToUpper

        Dim lst As List(Of InfoDocumentoAgenda) = listaDocumentos
        ' The text search applies only while the text box is in use. It matches a NIF prefix as
        ' typed, a name prefix ignoring case, the exact process number, or the exact MB reference
        ' with or without spaces; an empty search keeps every row.
        If Not CmbCliente.Visible Then
            lst = listaDocumentos.FindAll(Function(x) x.Documento.Nif.StartsWith(SearchString) Or
                                               x.Documento.NomeCliente.ToUpper.StartsWith(SearchString) Or
                                               CStr(x.Aluno.NumProcesso) = SearchString Or
                                               x.Documento.ReferenciaMB = SearchString Or
                                               x.Documento.ReferenciaMB.Replace(" ", "") = SearchString)
        End If

        If codTipoDoc <> "T" Then
            Dim lstDocsUsamValorAbs As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Recibo).Select(Function(x) x.CodTipoDoc).ToList
            ' With _angola set and a Recibo code chosen, rows of every Recibo code are kept, not
            ' only the chosen one. Otherwise only exact type matches remain.
            If _angola AndAlso lstDocsUsamValorAbs.Contains(codTipoDoc) Then
                lst = lst.FindAll(Function(x) lstDocsUsamValorAbs.Contains(x.Documento.TipoDoc))
            Else
                lst = lst.FindAll(Function(x) x.Documento.TipoDoc = codTipoDoc)
            End If
        End If
        ' FILTRO MULTAS
        If chkMostrarSoMultas.Checked Then
            ' IsMulta comes from GetIdsDocumentosMultas during the load.
            lst = lst.FindAll(Function(x) x.IsMulta = True)
        End If

        Preenche(lst)
    End Sub

    Private Sub txtCliente_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtCliente.EnterKeyDown
        Filtra()
    End Sub

    Private Sub CmbTipoVenda_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbTipoVenda.SelectedValueChanged
        ' The Focused check lets only a user's choice refilter, so setting DataSource or values
        ' from code does nothing here. The CmbCliente, chkMostrarSoMultas and chkMarcarDocs
        ' handlers use the same guard.
        If Not Me.CmbTipoVenda.Focused Then Exit Sub
        Filtra()
    End Sub

    Private Sub txtCliente_LostFocus(sender As Object, e As EventArgs) Handles txtCliente.LostFocus
    End Sub

    ''' <summary>
    ''' Copies the school NIF and dates into fields, clears the previous error and runs CarregaDados
    ''' under a new, uniquely named progress window. Terminou registers ConcluiuCarregarDados to run
    ''' afterwards, and an exception thrown by RunTask is kept as the load error.
    ''' </summary>
    Private Sub CallProgressBarCarregarDados()
        _NIFEscola = SessionHelper.NIFEscola
        _dataInicio = DpDataInicio.Value
        _dataFim = DpDataFim.Value

        _erroBarraProgresso = ""
        PBar = New FrmProgressBar("JRelacaoDcoumentos" & Guid.NewGuid.ToString, True)
        PBar.SetTitle("Carregar dados")
        PBar.Terminou(AddressOf ConcluiuCarregarDados)
        Try
            PBar.RunTask(AddressOf CarregaDados)
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
        End Try

    End Sub

    ''' <summary>
    ''' Loads documents month by month from the web service, removes duplicates, sorts them by date
    ''' and number, attaches student data and fine flags, and replaces listaDocumentos.
    ''' </summary>
    Private Sub CarregaDados()
        Dim ws As New WsFaturacaoDocumentosV2(dadosAcesso)
        Dim ErrIntegr As String = ""
        '' Procura cod de cliente
        Dim codEntidade As String = ""
        If CmbCliente.Visible AndAlso CmbCliente.SelectedItem IsNot Nothing Then
            codEntidade = CmbCliente.SelectedValue
        ElseIf _dcNifClientes IsNot Nothing AndAlso _dcNifClientes.Count = 1 Then
            codEntidade = _dcNifClientes.First.Key
        ElseIf txtCliente.Visible AndAlso txtCliente.Text <> "" AndAlso IsNumeric(txtCliente.Text) AndAlso Not txtCliente.ReadOnly Then
            codEntidade = txtCliente.Text.Trim
        End If

        ' Each service call covers one month. With three months the bar runs from 1 to 4: it
        ' reports 1 at the start, then 1, 2 and 3 after each month, 3 again while finishing, and 4
        ' at the end.
        Dim periodos As List(Of PeriodoDatas) = Faturacao.Helpers.Utils.GetSplittedListDatasPorMes(_dataInicio, _dataFim)

        Dim totalProgress As Integer = periodos.Count + 1

        PBar.SetMinMaxProgressBar(1, totalProgress)
        PBar.ReportProgress(1, "", "Carregar dados...")

        Dim lstDocs As New List(Of ExtratoDocumentosContaCorrente)
        Dim dcDocs As New HashSet(Of String)
        Dim i As Integer = 0
        For Each periodo As PeriodoDatas In periodos
            Dim docs As List(Of ExtratoDocumentosContaCorrente) = ws.GetExtratoDocumentosContaCorrente(codEntidade, periodo.DataInicio, periodo.DataFim, ErrIntegr, False, True)
            ' A non-empty ErrIntegr from any period is copied into the load error, and a later
            ' period without an error does not clear it.
            If ErrIntegr <> "" Then
                _erroBarraProgresso = ErrIntegr
            End If
            For Each d As ExtratoDocumentosContaCorrente In docs
                ' The key joins IdDoc and Anulado, so a document returned by two periods is kept
                ' once, while a cancelled and an active record with the same IdDoc are both kept.
                ' For example, IdDoc 77 gives the keys 77_False and 77_True.
                Dim x As String = d.IdDoc & "_" & d.Anulado
                If Not dcDocs.Contains(x) Then
                    lstDocs.Add(d)
                    dcDocs.Add(x)
                End If
            Next

            i += 1
            PBar.ReportProgress(i, "", "Processados " & i & " de " & periodos.Count)
        Next

        PBar.ReportProgress(totalProgress - 1, "", "A finalizar carregamento")

        lstDocs = lstDocs.OrderBy(Function(x) x.DataDoc).ThenBy(Function(y) y.Numero).ToList
        '' Carrega dic de alunos
        Dim listaIdsAlunodesComAgenda As List(Of Integer) = ApiAgenda.GetIdsAlunosComAgenda
        ' Only students returned by GetIdsAlunosComAgenda are looked up by NIF.
        dcNifsAlunos = alunosServ.GetDcNifsAlunos(listaIdsAlunodesComAgenda, _NIFEscola)

        listaDocumentos = New List(Of InfoDocumentoAgenda)

        Dim codsDocs As List(Of String) = lstDocs.Select(Function(c) c.IdDoc).Distinct.ToList
        Dim dcIdDocsMultas As New HashSet(Of String)
        ' The fines service is called only when there is at least one document id; otherwise no
        ' row is marked as a fine.
        If codsDocs.Count > 0 Then
            Dim srv As New Faturacao.Services.FaturacaoService
            dcIdDocsMultas = srv.GetIdsDocumentosMultas(dadosAcesso, codsDocs)
        End If

        For Each r As ExtratoDocumentosContaCorrente In lstDocs
            ' A document whose NIF has no student gets a blank DadosAluno with NumProcesso 0, so
            ' Aluno is never Nothing for loaded rows and the grid shows no process number.
            Dim infoAluno As DadosAluno = dcNifsAlunos.Try(r.Nif, New DadosAluno(0, "", "", "", "", "", "", 0, "", "", ""))
            Dim isMulta As Boolean = dcIdDocsMultas.Contains(r.IdDoc)
            listaDocumentos.Add(New InfoDocumentoAgenda(infoAluno, r, isMulta))
        Next

        PBar.ReportProgress(totalProgress, "", "Concluido")
    End Sub

    ''' <summary>
    ''' Runs the Excel build inside the progress window. Any exception becomes the Excel error text
    ''' that ConcluiuExportarExcel shows.
    ''' </summary>
    Private Sub ExecutarExportaExcel(pbar As FrmProgressBar)
        _erroBarraProgressoExcel = ""
        Try
            CriaExcel(pbar)
        Catch ex As Exception
            _erroBarraProgressoExcel = ex.ToString
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Builds dtExcel from _listaDocsGrid: one main row per document in grid order, then its line
    ''' details, then a blank separator. Values are text without currency, and the last, untitled
    ''' column holds Incobrável for unrecoverable documents. Progress runs from 0 to the document
    ''' count plus one.
    ''' </summary>
    Private Sub CriaExcel(pbar As FrmProgressBar)
        Dim total As Integer = _listaDocsGrid.Count + 1
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(0)

        Dim NIF As String = "NIF"
        ' The NIF column header becomes Cod. Ent. for schools where IsNIF_NumProcessoCodigoCliente
        ' holds.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then
            NIF = "Cod. Ent."
        End If

        dtExcel = New DataTable
        dtExcel.Columns.Add("Nº Proc", GetType(String))
        dtExcel.Columns.Add("Documento", GetType(String))
        dtExcel.Columns.Add("Descrição (Notas de lançamento)", GetType(String))
        dtExcel.Columns.Add("Data", GetType(String))
        dtExcel.Columns.Add("Nome", GetType(String))
        dtExcel.Columns.Add(NIF, GetType(String))
        dtExcel.Columns.Add("Data Venc.", GetType(String))
        dtExcel.Columns.Add("Data Liq.", GetType(String))
        dtExcel.Columns.Add("Pendente", GetType(String))
        dtExcel.Columns.Add("Total", GetType(String))
        dtExcel.Columns.Add("Referência MB", GetType(String))
        dtExcel.Columns.Add("Anulado", GetType(String))
        dtExcel.Columns.Add(" ", GetType(String))
        dtExcel.AcceptChanges()

        Dim srvFat As New FaturacaoService
        ' Both maps are loaded once before the loop and keyed by IdDoc. The document lines are
        ' limited to the loaded date range; the pending lines are not.
        Dim dcIdDocLinhasPendentes As Dictionary(Of String, List(Of LinhaPendentes)) = srvFat.GetDcIdDocLinhasPendendentes(ApplicationHelper.GetCnnStrIdent)
        Dim dcIdDocLinhasDocumento As Dictionary(Of String, List(Of LinhaPendentes)) = srvFat.GetDcIdDocLinhasDocumento(_dataInicio, _dataFim, ApplicationHelper.GetCnnStrIdent)

        Dim lstDocs As List(Of ConfigTipoDoc) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Recibo OrElse x.TipoIdent = TipoDoc.ReciboCVY)
        Dim lstCodDocs As List(Of String) = lstDocs.Select(Function(x) x.CodTipoDoc).ToList
        Dim count As Integer = 0
        For Each Row As InfoDocumentoAgenda In _listaDocsGrid
            Dim numProc As String = ""
            If Row.Aluno IsNot Nothing Then
                If Row.Aluno.NumProcesso > 0 Then
                    numProc = Row.Aluno.NumProcesso.ToString
                End If
            End If
            Dim valor As Double = Row.Documento.Total
            If lstCodDocs.Contains(Row.Documento.TipoDoc) Then
                valor = Math.Abs(valor)
            End If

            Dim dataVenc As String = Row.Documento.DataVenc.ToString("dd-MM-yyyy")
            If Row.Documento.DataVenc = New Date(1900, 1, 1) Or Row.Documento.DataVenc = Nothing Then dataVenc = ""

            Dim dataLiq As String = Row.Documento.DataLiq.ToString("dd-MM-yyyy")
            If Row.Documento.DataLiq = New Date(1900, 1, 1) Or Row.Documento.DataLiq = Nothing Then dataLiq = ""

            Dim strPendente As String = Row.Documento.Pendente.ToString("0.00")
            If Row.Documento.Pendente = 0 Then strPendente = ""

            Dim strDescr As String = ""
            Dim actualRow As InfoDocumentoAgenda = Row

            Dim strAnulado As String = If(Row.Documento.Anulado, "Sim", "Não")
            Dim strIncobravel As String = If(Row.Documento.Incobravel, "Incobrável", "")
            dtExcel.Rows.Add(numProc, Row.Documento.Documento, strDescr, Row.Documento.DataDoc, Row.Documento.NomeCliente, Row.Documento.Nif,
                            dataVenc, dataLiq, strPendente, valor.ToString("0.00"), Row.Documento.ReferenciaMB, strAnulado, strIncobravel)

            Dim criouLinhas As Boolean = False
            ' A document may get lines from both maps. Each line row repeats the document name and
            ' puts the line total in the Total column.
            If dcIdDocLinhasDocumento.ContainsKey(Row.Documento.IdDoc) Then
                Dim lst As List(Of LinhaPendentes) = dcIdDocLinhasDocumento.Item(Row.Documento.IdDoc)
                For Each pend As LinhaPendentes In lst
                    dtExcel.Rows.Add("", Row.Documento.Documento, pend.Descricao, "", "", "", "", "", "", pend.TotalLinha.ToString("0.00"), "", "", "")
                Next
                criouLinhas = True
            End If

            If dcIdDocLinhasPendentes.ContainsKey(Row.Documento.IdDoc) Then
                Dim lst As List(Of LinhaPendentes) = dcIdDocLinhasPendentes.Item(Row.Documento.IdDoc)
                For Each pend As LinhaPendentes In lst
                    dtExcel.Rows.Add("", Row.Documento.Documento, pend.Descricao, "", "", "", "", "", "", pend.TotalLinha.ToString("0.00"), "", "", "")
                Next
                criouLinhas = True
            End If

            ' The blank row is added only after a document that received detail lines.
            If criouLinhas Then
                ' linha em branco
                dtExcel.Rows.Add("", "", "", "", "", "", "", "", "", "", "", "", "")
            End If


            count += 1
            pbar.ReportProgress(count)
        Next

        dtExcel.AcceptChanges()
        pbar.ReportProgress(total)
    End Sub

    ''' <summary>
    ''' Shows the Excel error if there is one. Otherwise writes dtExcel to a memory stream and sends
    ''' it as Documentos.xls.
    ''' </summary>
    Private Sub ConcluiuExportarExcel()
        If _erroBarraProgressoExcel <> "" Then
            Dim msg As New List(Of String)
            msg.Add(_erroBarraProgressoExcel)
            Dim janela As New JAvisos()
            janela.PopulateForm(msg)
            janela.ShowDialog()
            Exit Sub
        End If

        If dtExcel Is Nothing Then
            MyMsg.W("Não foi possivel exportar para excel")
            Exit Sub
        End If

        Dim memstream As New MemoryStream
        dtExcel.ToExcelStream(memstream)
        Dim pdf() As Byte = memstream.ToArray
        SendFile(pdf, "Documentos.xls", MilaLia.Core.Shared.DownloadContentType.xls)
    End Sub

    ''' <summary>
    ''' Classifies the selected row's type and routes it. Receipts go straight to a confirmation and
    ''' AnularRecibo; invoices and credit notes pass the month rule and the SAF-T check before
    ''' AnularDocumento; other current-account and Nota_de_Lançamento types go to
    ''' AnularDocumentoHistorico. Types in no list get a warning.
    ''' </summary>
    Private Sub btnAnularDocumento_Click(sender As Object, e As EventArgs) Handles btnAnularDocumento.Click
        Dim CurrentRow As DataGridViewRow = DGDocumentos.CurrentRow
        If CurrentRow Is Nothing Then
            MyMsg.W("Indique o Documento que pretende Anular")
            Exit Sub
        End If

        Dim InfoDoc As InfoDocumentoAgenda = TryCast(CurrentRow.Tag, InfoDocumentoAgenda)
        If InfoDoc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If


        '' Nota Lançamento
        Dim lstDocsTipoDocsCC As List(Of String) = dadosAcesso.TipoDocsCC.Select(Function(x) x.Documento).Distinct.ToList
        lstDocsTipoDocsCC.AddRange(dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Nota_de_Lançamento OrElse x.TipoIdent = TipoDoc.Adiantamento_a_Fornecedor).Select(Function(x) x.CodTipoDoc))

        '' Recibo
        Dim lstDocsRecibo As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Recibo OrElse
                                                                                       x.TipoIdent = TipoDoc.Adiantamento_de_Cliente OrElse
                                                                                       x.TipoIdent = TipoDoc.ReciboSimplificado OrElse
                                                                                       x.TipoIdent = TipoDoc.AvisoCobranca).Select(Function(x) x.CodTipoDoc).ToList
        '' Fatura
        Dim lstDocsFaturacao As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.FA OrElse
                                                                                       x.TipoIdent = TipoDoc.FaturaRecibo OrElse
                                                                                       x.TipoIdent = TipoDoc.FaturaSimplificada).Select(Function(x) x.CodTipoDoc).ToList

        '' Nota de credito
        Dim lstDocsNotaCredito As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Nota_de_Credito).Select(Function(x) x.CodTipoDoc).ToList

        Dim doc As ExtratoDocumentosContaCorrente = InfoDoc.Documento

        '' Cria lista que pode anular
        Dim lstValidaAnularDoc As New List(Of String)(lstDocsFaturacao)
        lstValidaAnularDoc.AddRange(lstDocsRecibo)
        lstValidaAnularDoc.AddRange(lstDocsNotaCredito)

        If lstValidaAnularDoc.Contains(doc.TipoDoc) Then
            Dim msgSemPermissoes As String = "Não tem permissões para anular este tipo de documento"
            If Not podeAnularFatura AndAlso lstDocsFaturacao.Contains(doc.TipoDoc) Then
                MyMsg.W(msgSemPermissoes)
            ElseIf Not podeAnularNC AndAlso lstDocsNotaCredito.Contains(doc.TipoDoc) Then
                MyMsg.W(msgSemPermissoes)
            ElseIf Not podeAnularRecibo AndAlso lstDocsRecibo.Contains(doc.TipoDoc) Then
                MyMsg.W(msgSemPermissoes)
            ElseIf lstDocsRecibo.Contains(doc.TipoDoc) Then
                MyMsg.YN("Deseja Anular o Documento " & doc.Documento & " ?", AddressOf AnularRecibo, InfoDoc)
            Else
                ''Caso não seja o recibo é Verificado o periodo de anulação
                Dim srvCfgGerais As New ConfiguracoesGeraisService(ApplicationHelper.CnnIdent)
                ' The configuration is read again on each click. Example for the rule below: with
                ' PermitirAnularFASoNoMes set, a document from the previous month, or from the
                ' same month of an earlier year, is refused.
                Dim cfgGerais As ExternalServices.Domain.ConfiguracoesGerais = srvCfgGerais.GetConfiguracoesGerais

                ' Inovar users skip this rule. For everyone else, when PermitirAnularFASoNoMes is
                ' set, the month and year of DataDoc must equal the current month and year.
                If Not SessionHelper.TipoUtilizadorInovar AndAlso
                   (cfgGerais.PermitirAnularFASoNoMes And Not (doc.DataDoc.Month = Now.Month AndAlso doc.DataDoc.Year = Now.Year)) Then
                    MyMsg.W("Não é possivel Anular o Documento. Está fora do mês em que foi faturado")
                Else
                    VerificaMensagemConfirmacaoAnular(InfoDoc)
                End If
            End If
        ElseIf lstDocsTipoDocsCC.Contains(doc.TipoDoc) Then
            ' podeAnularNL is checked only for codes that are Nota_de_Lançamento types; other
            ' current-account codes need no permission here.
            If Not podeAnularNL AndAlso dadosAcesso.TipoDocs.Exists(Function(x) x.TipoIdent = TipoDoc.Nota_de_Lançamento AndAlso x.CodTipoDoc = doc.TipoDoc) Then
                MyMsg.W("Não tem permissões para anular este tipo de documento")
            Else
                MyMsg.YN("Deseja Anular o Documento " & doc.Documento & " ?", AddressOf AnularDocumentoHistorico, InfoDoc)
            End If
        Else
            MyMsg.W("Neste momento não é possivel anular este tipo de documento (" & doc.TipoDoc & ")")
        End If
    End Sub

    ''' <summary>
    ''' Asks the service whether the document was included in a SAF-T export and requests
    ''' confirmation either way. The exported version of the message names the month of DataDoc
    ''' whose file must be exported again. Yes calls AnularDocumento with the same InfoDoc.
    ''' </summary>
    Private Sub VerificaMensagemConfirmacaoAnular(InfoDoc As InfoDocumentoAgenda)
        Dim doc As ExtratoDocumentosContaCorrente = InfoDoc.Documento
        Dim ws As New WsFaturacaoDocumentosV2(dadosAcesso)
        Dim respService As APIResponse(Of Boolean) = ws.DocumentoExportadoSAFT(doc.IdDoc)
        ' Any failure other than NotFound shows a warning and ends with nothing cancelled. A
        ' NotFound response goes on and uses Dados as the exported flag.
        If respService.Success = False Then
            If respService.StatusCode <> Net.HttpStatusCode.NotFound Then
                MyMsg.W("Não foi possivel verificar se o documento foi exportado para SAF-T. Por favor aguarde uns segundos e tente novamente.")
                Return
            End If
        End If

        Dim documentoExportadoParaSAFT As Boolean = respService.Dados

        If documentoExportadoParaSAFT = True Then
            Dim msg As String = "O documento " & doc.Documento & " já foi exportado para SAF-T pelo que deverá ser novamente " &
                    "comunicado à AT através da exportação do ficheiro SAF-T do mês de {0}. Pretende continuar com a anulação?"
            msg = String.Format(msg, Utils.NomeDoMes(doc.DataDoc.Month))
            MyMsg.YN(msg, AddressOf AnularDocumento, InfoDoc)
        Else
            MyMsg.YN("Deseja Anular o Documento " & doc.Documento & " ?", AddressOf AnularDocumento, InfoDoc)
        End If
    End Sub

    ''' <summary>
    ''' Cancels a receipt through the web service, then the local record. On failure, simplified
    ''' receipts just show the error, while other receipts offer a reversal through
    ''' ConfirmouEstornar. The log and the reload happen only after a successful web cancellation.
    ''' </summary>
    Private Sub AnularRecibo(R As Object)
        Dim srv As New DocumentosLiquidacaoService
        Dim InfoDoc As InfoDocumentoAgenda = TryCast(R, InfoDocumentoAgenda)
        If InfoDoc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Recibo.")
            Exit Sub
        Else
            Dim ReciboAnular As New DocumentoLiquidacao With
            {
                .DataDoc = InfoDoc.Documento.DataDoc,
                .DescricaoDoc = InfoDoc.Documento.Documento,
                .IDdoc = InfoDoc.Documento.IdDoc,
                .Numero = InfoDoc.Documento.Numero,
                .Serie = InfoDoc.Documento.Serie,
                .TipoDocumento = InfoDoc.Documento.TipoDoc,
                .TotalDocumento = InfoDoc.Documento.Total
            }
            Dim ws As New WsFaturacaoDocumentosV2(dadosAcesso)

            Dim lstDocsSemAnularFaturacao As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.ReciboSimplificado).Select(Function(x) x.CodTipoDoc).ToList

            Dim MsgErro As String = ""
            Dim MsgAviso As String = ""
            ''Se estiver a emitir a agenda não pode anular documentos para essa pessoa
            Dim msgAguardeRegisto As String = "Não pode continuar porque outro utilizador já está a gerar documentos."
            ' While agenda documents are being generated, cancellation is refused before the web
            ' service is called.
            If ApplicationHelper.EstaAGerarDocumentoAgenda Then
                MyMsg.W(msgAguardeRegisto)
                Exit Sub
            End If
            Dim AccaoConcluida As Boolean = ws.AnularRecibo(ReciboAnular, MsgErro)
            ' GrDocIntegracao is False for schools using UsaInovarSIGE or UsaInovar_SAGE and True
            ' otherwise; it is passed to the local cancellation.
            Dim GrDocIntegracao As Boolean = Not Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
            If Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
                GrDocIntegracao = False
            End If
            If AccaoConcluida Then
                ' MsgErro is reused to carry the success text into the log.
                MsgErro = "Doc. Anulado"
                Dim App As Boolean = srv.AnulaDocumento(InfoDoc.Documento.IdDoc, GrDocIntegracao, _Utilizador)
                If Not App Then
                    MsgAviso = "O Recibo foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                    MyMsg.W(MsgAviso)
                End If
            Else
                ' Kept for ConfirmouEstornar, which runs only if the user answers yes.
                _ReciboSelecionado = ReciboAnular
                If lstDocsSemAnularFaturacao.Contains(_ReciboSelecionado.TipoDocumento) Then
                    MyMsg.W(MsgErro)
                    Exit Sub
                Else
                    ' The service's wording about reversing is changed to refer to cancelling, and
                    ' a question offering a reversal is then appended.
                    If MsgErro.Trim = "Não é permitido estornar um documento que não seja o último da série correspondente." Then
                        MsgErro = "Não é permitido anular um documento que não seja o último da série correspondente."
                    End If
                    MsgErro = MsgErro & vbCrLf & "Se a mensagem acima refere que não é possível a anulação do documento por não ser o último da série, " &
                                "a solução passa por estornar o documento. Pretende estornar o documento?"
                    MyMsg.YN(MsgErro, AddressOf ConfirmouEstornar)
                    Exit Sub
                End If
            End If
            Dim doc As New Documento
            doc.IDdoc = InfoDoc.Documento.IdDoc
            doc.TipoDocumento = InfoDoc.Documento.TipoDoc
            doc.Serie = InfoDoc.Documento.Serie
            doc.Numero = InfoDoc.Documento.Numero
            Dim lSrv As New Logs.LogsService
            lSrv.GravaLogAnularDocumento(doc, IDUtilizador, "JRelacaoDocumentos ()=> AnularRecibo", MsgErro & ":" & MsgAviso, _Utilizador)
            CallProgressBarCarregarDados()
        End If
    End Sub

    ''' <summary>
    ''' Reversal is not offered to schools using UsaInovarSIGE or UsaInovar_SAGE. Otherwise the
    ''' stored receipt is passed as a one-element list to JEstornoRecibos, and saving there reloads
    ''' the data.
    ''' </summary>
    Private Sub ConfirmouEstornar()
        If Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) OrElse
            Faturacao.Services.FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            MyMsg.W("Esta funcionalidade não está disponível")
            Exit Sub
        End If
        Dim f As New JEstornoRecibos
        f.PopulateForm(New List(Of Faturacao.ExternalServices.Domain.DocumentoLiquidacao)(New Faturacao.ExternalServices.Domain.DocumentoLiquidacao() {_ReciboSelecionado}))
        AddHandler f.GravouDados, AddressOf EstornouRecibo
        f.ShowDialog()
    End Sub

    Private Sub EstornouRecibo()
        CallProgressBarCarregarDados()
    End Sub

    ''' <summary>
    ''' Cancels an invoice or credit note: the web service first, then the local sale record.
    ''' Current-account and Nota_de_Lançamento types are passed to AnularDocumentoHistorico instead.
    ''' After the agenda guard, every outcome is logged, but the data is reloaded only when the web
    ''' cancellation succeeded.
    ''' </summary>
    Private Sub AnularDocumento(obj As Object)
        Dim InfoDoc As InfoDocumentoAgenda = TryCast(obj, InfoDocumentoAgenda)
        Dim MsgErro As String = ""
        If InfoDoc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        Else
            Dim lstDocsNotaLancamento As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Nota_de_Lançamento).Select(Function(x) x.CodTipoDoc).ToList
            Dim lstDocsTipoDocsCC As New List(Of String)
            lstDocsTipoDocsCC.AddRange(lstDocsNotaLancamento)
            lstDocsTipoDocsCC.AddRange(dadosAcesso.TipoDocsCC.Select(Function(x) x.Documento).ToList)
            If lstDocsTipoDocsCC.Contains(InfoDoc.Documento.TipoDoc) Then
                AnularDocumentoHistorico(obj)
                Exit Sub
            End If

            Dim logSrv As New Logs.LogsService
            Dim InfoDocExtrato As ExtratoDocumentosContaCorrente = InfoDoc.Documento
            Dim doc As New Documento
            doc.IDdoc = InfoDocExtrato.IdDoc
            doc.TipoDocumento = InfoDocExtrato.TipoDoc
            doc.Serie = InfoDocExtrato.Serie
            doc.Numero = InfoDocExtrato.Numero

            Dim DocPendenteSrv As New DocumentosVendaService

            ''Se estiver a emitir a agenda não pode anular documentos para essa pessoa
            Dim msgAguardeRegisto As String = "Não pode continuar porque outro utilizador já está a gerar documentos."
            If ApplicationHelper.EstaAGerarDocumentoAgenda Then
                MyMsg.W(msgAguardeRegisto)
                Exit Sub
            End If
            Dim ws As New WsFaturacaoDocumentosV2(dadosAcesso)
            ' The user name is read again so the local record and the log carry the current one.
            _Utilizador = Utils.DaNomeUtilizador
            Dim ret As Boolean = ws.AnulaDoc(InfoDocExtrato.IdDoc, MsgErro)
            If ret Then
                Dim ok As Boolean = DocPendenteSrv.AnulaDocumento(InfoDocExtrato.IdDoc, _Utilizador)
                ' When the web side succeeded but the local update failed, the warning is logged
                ' and the method returns here, so the log entry at the end is not written as well.
                If Not ok Then
                    Dim MsgAviso As String = "O Documento foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                    MyMsg.W(MsgAviso)
                    logSrv.GravaLogAnularDocumento(doc, IDUtilizador, "JRelacaoDocumentos ()=> AnularDocumento", MsgErro & ":" & MsgAviso, _Utilizador)
                    CallProgressBarCarregarDados()
                    Exit Sub
                Else
                    MsgErro = "Doc. Anulado"
                    MyMsg.W("Concluido")
                    CallProgressBarCarregarDados()
                End If
            Else
                MyMsg.W(MsgErro)
            End If
            ' Logs "Doc. Anulado" after success, or the service's error text after failure.
            logSrv.GravaLogAnularDocumento(doc, IDUtilizador, "JRelacaoDocumentos ()=> AnularDocumento", MsgErro & ":", _Utilizador)
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow as AnularDocumento for Nota_de_Lançamento and current-account types,
    ''' using AnulaNotaLancamento and DocumentosPendentesCCService. Nota_de_Debito types are refused
    ''' before any service is called.
    ''' </summary>
    Private Sub AnularDocumentoHistorico(obj As Object)
        Dim InfoDoc As InfoDocumentoAgenda = TryCast(obj, InfoDocumentoAgenda)
        Dim MsgErro As String = ""
        If InfoDoc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        Else
            Dim lstDocsNotaDebito As List(Of String) = dadosAcesso.TipoDocs.FindAll(Function(x) x.TipoIdent = TipoDoc.Nota_de_Debito).Select(Function(x) x.CodTipoDoc).ToList
            If lstDocsNotaDebito.Contains(InfoDoc.Documento.TipoDoc) Then
                MyMsg.W("O documento do tipo " & InfoDoc.Documento.TipoDoc & " é um documento gerado automáticamente pelo sistema e não pode ser anulado")
                Exit Sub
            End If

            Dim logSrv As New Logs.LogsService
            Dim InfoDocExtrato As ExtratoDocumentosContaCorrente = InfoDoc.Documento
            Dim doc As New Documento
            doc.IDdoc = InfoDocExtrato.IdDoc
            doc.TipoDocumento = InfoDocExtrato.TipoDoc
            doc.Serie = InfoDocExtrato.Serie
            doc.Numero = InfoDocExtrato.Numero

            Dim DocPendenteSrv As New DocumentosPendentesCCService

            ''Se estiver a emitir a agenda não pode anular documentos para essa pessoa
            Dim msgAguardeRegisto As String = "Não pode continuar porque outro utilizador já está a gerar documentos."
            If ApplicationHelper.EstaAGerarDocumentoAgenda Then
                MyMsg.W(msgAguardeRegisto)
                Exit Sub
            End If
            Dim ws As New WsFaturacaoDocumentosV2(dadosAcesso)
            _Utilizador = Utils.DaNomeUtilizador
            Dim ret As Boolean = ws.AnulaNotaLancamento(InfoDocExtrato.IdDoc, MsgErro)
            ' UsaInovar is True unless the school uses UsaInovarSIGE; it is passed to the local
            ' cancellation.
            Dim UsaInovar As Boolean = Not Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
            If ret Then
                Dim ok As Boolean = DocPendenteSrv.AnulaDocumento(InfoDocExtrato.IdDoc, UsaInovar, _Utilizador)
                If Not ok Then
                    Dim MsgAviso As String = "O Documento foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                    MyMsg.W(MsgAviso)
                    logSrv.GravaLogAnularDocumento(doc, IDUtilizador, "JRelacaoDocumentos ()=> AnularDocumento", MsgErro & ":" & MsgAviso, _Utilizador)
                    CallProgressBarCarregarDados()
                    Exit Sub
                Else
                    MsgErro = "Doc. Anulado"
                    MyMsg.W("Concluido")
                    CallProgressBarCarregarDados()
                End If
            Else
                MyMsg.W(MsgErro)
            End If
            logSrv.GravaLogAnularDocumento(doc, IDUtilizador, "JRelacaoDocumentos ()=> AnularDocumento", MsgErro & ":", _Utilizador)
        End If
    End Sub

    ''' <summary>
    ''' Collects the InfoDocumentoAgenda of every grid row in display order, so export works on the
    ''' filtered view rather than on listaDocumentos.
    ''' </summary>
    Private Function GetDocsGrid() As List(Of InfoDocumentoAgenda)
        Dim lst As New List(Of InfoDocumentoAgenda)
        For Each Row As DataGridViewRow In DGDocumentos.Rows
            Dim InfoDoc As InfoDocumentoAgenda = TryCast(Row.Tag, InfoDocumentoAgenda)
            If InfoDoc Is Nothing Then Continue For
            lst.Add(InfoDoc)
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Snapshots the grid for CriaExcel, then runs the export with ConcluiuExportarExcel as the
    ''' completion step.
    ''' </summary>
    Private Sub BtExportarDados_Click(sender As Object, e As EventArgs) Handles BtExportarDados.Click
        _listaDocsGrid = GetDocsGrid()
        If _listaDocsGrid.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        ' _NIFEscola is refreshed because CriaExcel reads it for the column header.
        _NIFEscola = SessionHelper.NIFEscola
        Dim tb As New FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        tb.Run(Sub() ExecutarExportaExcel(tb), Sub() ConcluiuExportarExcel())
        tb.ShowDialog()
    End Sub

    Private Sub CmbCliente_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbCliente.SelectedValueChanged
        ' Choosing another client reloads from the service, because the client code is part of the
        ' request in CarregaDados.
        If Not CmbCliente.Focused Then Exit Sub
        CallProgressBarCarregarDados()
    End Sub

    Private Sub chkMostrarSoMultas_CheckedChanged(sender As Object, e As EventArgs) Handles chkMostrarSoMultas.CheckedChanged
        If Not Me.chkMostrarSoMultas.Focused Then Exit Sub
        Filtra()
    End Sub
    ''' <summary>
    ''' Counts the selected rows that have a document id before opening the print popup. The popup
    ''' receives dcDocsCliente as the last PreencheDadosEnvio call left it.
    ''' </summary>
    Private Sub BtImprimirTodas_Click(sender As Object, e As EventArgs) Handles BtImprimirTodas.Click
        If DGDocumentos.Rows.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim docsSelecionados As Integer = 0
        For Each row As DataGridViewRow In DGDocumentos.Rows
            If Not CType(row.Cells(dgChkSelDoc.Index).Value, Boolean) Then Continue For
            Dim linhaDocs As InfoDocumentoAgenda = TryCast(row.Tag, InfoDocumentoAgenda)
            If linhaDocs Is Nothing Then Continue For
            If String.IsNullOrEmpty(linhaDocs.Documento.IdDoc) Then Continue For
            docsSelecionados += 1
        Next
        If docsSelecionados = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim popup As New JConfirmaEnvioEmail
        popup.PopulateForm(AddressOf ConfirmouImprimirTodos, dcDocsCliente)
        popup.ShowDialog()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the selected rows when the popup confirms, so selection changes made
    ''' in the meantime count. Each Documento carries its id, type and billing NIF.
    ''' </summary>
    Private Sub ConfirmouImprimirTodos(IdVia As Integer, folhaA5 As Boolean, comLogotipo As Boolean)
        Dim lstDocs As New List(Of Documento)
        For Each row As DataGridViewRow In DGDocumentos.Rows
            If Not CType(row.Cells(dgChkSelDoc.Index).Value, Boolean) Then Continue For
            Dim linhaDocs As InfoDocumentoAgenda = TryCast(row.Tag, InfoDocumentoAgenda)
            If linhaDocs Is Nothing Then Continue For
            If String.IsNullOrEmpty(linhaDocs.Documento.IdDoc) Then Continue For
            Dim doc As New Documento With
            {
                .IDdoc = linhaDocs.Documento.IdDoc,
                .TipoDocumento = linhaDocs.Documento.TipoDoc
            }
            doc.Cliente.NIFFaturacao = linhaDocs.Documento.NIFFaturacao
            lstDocs.Add(doc)
        Next

        If lstDocs.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        _NIFEscola = SessionHelper.NIFEscola
        Dim cnnIdent As String = ApplicationHelper.GetCnnStrIdent
        Dim tb As New FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        tb.Run(Sub() ExecutarImprimirTodas(lstDocs, IdVia, folhaA5, comLogotipo, cnnIdent, tb), Sub() ConcluiuImprimirTodas())
        tb.ShowDialog()
    End Sub

    ''' <summary>
    ''' Prints each document through the web service and merges the PDFs into pdf. A document that
    ''' returns Nothing throws, which aborts the whole batch; the message goes to the error field
    ''' and pdf stays Nothing. Finally always reports the maximum: for three documents the bar shows
    ''' 0, 1, 2, 3, then 4.
    ''' </summary>
    Private Sub ExecutarImprimirTodas(todosDocumentos As List(Of Documento), idVia As Integer, folhaA5 As Boolean,
                                      comLogotipo As Boolean, cnnIdent As String, pbar As FrmProgressBar)
        _erroBarraProgressoTodasDocs = ""
        pdf = Nothing
        Dim total As Integer = 2
        pbar.SetMinMaxProgressBar(0, total)
        pbar.ReportProgress(0)
        Try
            Dim ws As New WsFaturacaoDocumentosV2(dadosAcesso)
            Dim totalDocs As Integer = todosDocumentos.Count
            If totalDocs > 0 Then
                total = totalDocs + 1
                pbar.SetMinMaxProgressBar(0, total)
                pbar.ReportProgress(0)
                Dim count As Integer = 0

                Dim textoIBAN As String = Utils.TextoParaIBAN(dadosAcesso)

                Dim lstPdfs As New List(Of Stream)
                For Each doc As Documento In todosDocumentos
                    Dim MsgErro As String = ""
                    Dim pdfDoc() As Byte = ws.ImprimirDocumentos(doc, folhaA5, comLogotipo, textoIBAN, cnnIdent, idVia, ApplicationHelper.TaxaEuroMeticais, MsgErro)
                    If pdfDoc Is Nothing Then
                        Throw New Exception("O ocorreu um erro ao imprimir. A impressão será cancelada, por favor tente novamente.")
                    End If

                    Dim mem As Stream = New MemoryStream(pdfDoc)
                    lstPdfs.Add(mem)
                    count += 1
                    pbar.ReportProgress(count)
                Next

                If lstPdfs.Count > 0 Then
                    pdf = Utils.JuntarVariosPDFsNumSo(lstPdfs)
                End If
            End If
        Catch ex As Exception
            _erroBarraProgressoTodasDocs = ex.Message
        Finally
            pbar.ReportProgress(total)
        End Try
    End Sub

    ''' <summary>
    ''' An error is shown instead of the file. A run with no error but no pdf, as with an empty
    ''' list, gets the generic warning.
    ''' </summary>
    Private Sub ConcluiuImprimirTodas()
        If _erroBarraProgressoTodasDocs <> "" Then
            Dim msg As New List(Of String)
            msg.Add(_erroBarraProgressoTodasDocs)
            Dim janela As New JAvisos()
            janela.PopulateForm(msg)
            janela.ShowDialog()
            Exit Sub
        End If

        If pdf Is Nothing Then
            MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If

        SendFile(pdf, "Documentos.pdf", MilaLia.Core.Shared.DownloadContentType.pdf)
    End Sub

    ''' <summary>
    ''' Verifica se há emails válidos e selecionado(s) documento(s)
    ''' </summary>
    Private Sub btEnviarEmail_Click(sender As Object, e As EventArgs) Handles btEnviarEmail.Click
        ' Validates only the selected rows. dcDocsCliente is rebuilt as a side effect, and the
        ' error list may repeat entries, hence Distinct.
        Dim erros As List(Of String) = PreencheDadosEnvio(False, True)
        erros = erros.Distinct.ToList
        '' Há erros...
        If erros.Count > 0 Then
            Dim strErros As String = String.Join(vbCrLf, erros)
            Dim msgEmails As String = "Existe(m) e-mail(s) inválido(s) ou em falta. Verifique o(s) e-mail(s) do(s) destinatário(s)" &
                                        " do(s) documento(s) selecionado(s)."
            ''  Se não houver docs com emails válidos não dá para enviar
            If dcDocsCliente.Count = 0 Then
                MyMsg.W(strErros, "Erros")
                Exit Sub
            Else
                MyMsg.YN(msgEmails & vbCrLf & "Pretende enviar para os restantes?", "Erros de Email", Sub() EnviarEmailComOuSemErros(True))
            End If
        Else
            EnviarEmailComOuSemErros(False)
        End If
    End Sub

    ''' <summary>
    ''' Builds dcDocsCliente from the selected rows, or from all rows when veTodos is set, and
    ''' returns errors. With validaEmail False it never returns errors. When no destination is
    ''' found, the result is a single message that depends on whether any documents were selected;
    ''' otherwise it holds the EmailsValidos messages for every document in dcDocsCliente.
    ''' </summary>
    Public Function PreencheDadosEnvio(veTodos As Boolean, validaEmail As Boolean) As List(Of String)
        Dim erros As New List(Of String)
        Dim emailsDocs As New List(Of DocumentoGeral)
        For i As Integer = 0 To DGDocumentos.Rows.Count - 1
            Dim Row As DataGridViewRow = DGDocumentos.Rows(i)
            Dim deSelecao As Boolean = CBool(Row.Cells(dgChkSelDoc.Index).Value)
            If deSelecao OrElse veTodos Then
                Dim InfoDoc As InfoDocumentoAgenda = TryCast(Row.Tag, InfoDocumentoAgenda)
                Dim d As ExtratoDocumentosContaCorrente = InfoDoc.Documento
                emailsDocs.Add(New DocumentoGeral(d.IdDoc, d.CodEntidade, d.NomeCliente, d.Nif, d.TipoDoc, d.TipoDoc, d.Serie, d.Numero, False))
            End If
        Next

        ' Replaces dcDocsCliente on every call, so the later print and send steps use this result.
        dcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(emailsDocs, dadosAcesso)

        ''Se não houver emails e houver docs
        If dcDocsCliente.Count = 0 AndAlso validaEmail Then
            If emailsDocs.Count > 0 Then
                erros.Add("Não foi possivel determinar os destinatários de email dos documentos selecionados")
            Else
                erros.Add("Não existem documentos selecionados para enviar")
            End If
            Return erros
        End If

        ''So verifica erros se quiser validar
        If validaEmail Then
            Dim docs As List(Of Documento) = dcDocsCliente.SelectMany(Function(x) x.Value).ToList()
            erros = EmailsValidos(docs)
            If erros.Count > 0 Then
                Return erros
            End If
        End If

        Return erros
    End Function

    ''' <summary>
    ''' With comErros set, clears empty address entries, drops documents whose client Email is
    ''' empty, and removes keys left with no documents before opening the send popup. Keys are
    ''' gathered first because removing dictionary entries while enumerating Keys would throw.
    ''' </summary>
    Private Sub EnviarEmailComOuSemErros(comErros As Boolean)
        If comErros Then
            Dim lstApaga As New List(Of String)
            ''Retira os e-mails em falta de cada documento
            For Each k As String In dcDocsCliente.Keys
                Dim lstDocsAlterar As List(Of Documento) = dcDocsCliente(k)
                For Each d As Documento In lstDocsAlterar
                    d.Cliente.ListaEmails.RemoveAll(Function(x) String.IsNullOrEmpty(x))
                Next
                lstDocsAlterar.RemoveAll(Function(x) String.IsNullOrEmpty(x.Cliente.Email))
                ''Se não restarem docs para enviar com esse e-mail retira clientes
                If lstDocsAlterar.Count = 0 Then lstApaga.Add(k)
            Next
            ''Se não houver docs para enviar retira chave
            For Each k As String In lstApaga
                If dcDocsCliente.ContainsKey(k) Then dcDocsCliente.Remove(k)
            Next
            If dcDocsCliente.Count = 0 Then
                MyMsg.W("Não existem emails válidos para enviar documentos")
                Exit Sub
            End If
        End If

        '' Perguntar se quer mudar email 
        Dim cnnIdent As String = AcessoServico.GetMail(ApplicationHelper.GetCnnStrIdent())
        Dim MsgEmail As String = dadosAcesso.MsgEmaiDocsVenda
        Dim Assunto As String = dadosAcesso.AssuntoDocsVenda
        Dim popup As New JConfirmaEnvioEmail
        popup.PopulateForm(cnnIdent, Assunto, MsgEmail, AddressOf SetDataAndCallProgressBar, dcDocsCliente)
        popup.ShowDialog()
    End Sub

    ''' <summary>
    ''' Starts the background send under the task name EnviarDocumentosEmail, and refuses a second
    ''' send while a task with that name is running. The progress window opens after the task starts
    ''' and is closed by ConcluiuEnvioEmails.
    ''' </summary>
    Private Sub SetDataAndCallProgressBar(emailDe As String, assunto As String, message As String,
                                   idVia As Integer, folhaA5 As Boolean, comLogotipo As Boolean)
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _NIFEscola = SessionHelper.NIFEscola
        Dim nomeTarefa As String = "EnviarDocumentosEmail"
        If TaskService.IsRunning(nomeTarefa) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
            Exit Sub
        Else
            taskEmail = New TaskService
        End If

        Dim cnnIdent As String = ApplicationHelper.GetCnnStrIdent
        taskEmail.RunTask(nomeTarefa, Sub() ExecutarEnvioEmails(idVia, folhaA5, comLogotipo, cnnIdent, emailDe, assunto, message), AddressOf ConcluiuEnvioEmails, Nothing)
        AbreJanelaProgress(nomeTarefa)

    End Sub
    ''' <summary>
    ''' Opens a non-modal window tied to the task name, so the form stays usable while sending.
    ''' </summary>
    Private Sub AbreJanelaProgress(NomeTarefa As String)
        popupMsgProgress = New JMensagemProgess
        popupMsgProgress.Text = "Envio de Emails"
        popupMsgProgress.PopulateForm("A processar o envio de E-mails", NomeTarefa)
        popupMsgProgress.Show()
    End Sub

    ''' <summary>
    ''' Delegates the whole send to DocumentosService with the current dcDocsCliente and the shared
    ''' taskEmail. Errors are joined into one text for ConcluiuEnvioEmails, and
    ''' SetAsyncTaskAsFinished runs in Finally on every outcome.
    ''' </summary>
    Private Sub ExecutarEnvioEmails(idVia As Integer, formatoA5 As Boolean, comLogotipo As Boolean,
                                    cnnIdent As String, emailDe As String, assuntoEnvio As String, mensagemEnvio As String)
        ' This error field is used only by e-mail sending; it and the log are reset at the start
        ' of every send.
        _erroEnvioEmail = ""
        dadosLog = New List(Of GenericLog(Of EnvioDeEmail))
        Dim erros As New List(Of String)
        Try
            Dim srvDoc As New DocumentosService
            Dim resExec As DocumentosService.ResultEnvioEmail =
                srvDoc.ExecutarEnvioEmails(dadosAcesso, formatoA5, comLogotipo, cnnIdent, idVia, emailDe,
                                       assuntoEnvio, mensagemEnvio, dadosEmail, dcDocsCliente, IDUtilizador,
                                       _Utilizador, "JRelacaoDocumentos ()=> ExecutarEnvioEmails", taxaCambio,
                                       taskEmail)
            erros = resExec.Erros
            dadosLog = resExec.LogEmail
            If erros.Count > 0 Then
                _erroEnvioEmail = String.Join(vbCrLf, erros)
            End If
        Catch ex As Exception
            _erroEnvioEmail = ex.ToString
        Finally
            SetAsyncTaskAsFinished()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the progress window if there is one, shows the error text if any, and shows the
    ''' per-e-mail log when it has entries; both can appear after the same run.
    ''' </summary>
    Private Sub ConcluiuEnvioEmails()
        If popupMsgProgress IsNot Nothing Then
            popupMsgProgress.Close()
            popupMsgProgress.Dispose()
        End If

        If _erroEnvioEmail <> "" Then
            Dim janela As New JAvisos()
            janela.PopulateForm(New List(Of String)(New String() {_erroEnvioEmail}))
            janela.ShowDialog()
        End If

        If dadosLog.Any Then
            Dim w As New JMostraLogsEmails
            w.PopulateForm(dadosLog)
            w.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Passes the documents and the school NIF in _NIFEscola to Utils.EmailsValidos and returns its
    ''' messages.
    ''' </summary>
    Private Function EmailsValidos(LstDocs As List(Of Documento)) As List(Of String)
        Return Utils.EmailsValidos(LstDocs, _NIFEscola)
    End Function

    ''' <summary>
    ''' Sets or clears every grid row's selection box to match the checkbox; the grid is hidden
    ''' while the loop runs and shown again afterwards.
    ''' </summary>
    Private Sub chkMarcarDocs_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarcarDocs.CheckedChanged
        If Not Me.chkMarcarDocs.Focused Then Exit Sub
        Me.DGDocumentos.Visible = False
        For Each row As DataGridViewRow In Me.DGDocumentos.Rows
            row.Cells(Me.dgChkSelDoc.Index).Value = Me.chkMarcarDocs.Checked
        Next
        Me.DGDocumentos.Visible = True
    End Sub

End Class
