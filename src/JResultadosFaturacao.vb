' Shows the results of a billing run in a grid and lets the user print or email the documents it
' produced. MostraResultados builds one row per entry of ListaResultados, finds each document's
' email addresses in one lookup, and stores the ResultadosFaturacao in the row's Tag, which every
' later action reads back. Printing a single row goes through an options dialog whose Imprimiu
' event calls ConfirmouImprimir or ConfirmouImprimirNotaPagamento. Printing the selection runs
' ExecutarImprimir under a progress bar and merges everything into one PDF. Emailing runs
' ExecutarEnvioEmails as a keyed background task over DcDocsCliente, which
' PreencheDadosEnvioVendas must rebuild first. UI values are copied into fields before background
' work starts, and results come back through Pdf, DadosLog and the two error strings.
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core
Imports MilaLia.Core.Web
Imports MilaLia.Core.[Shared]
Imports RelatoriosFaturacao
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Logs.Models
Imports Faturacao.Web.Services
Imports MilaLia.Core.Helpers
Imports MilaLia.Core.Web.Helpers
Imports System.Linq
Imports Faturacao.Web.Mensagens
Imports Faturacao.Web.DocumentosGeradosPendentes
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.Web.Settings

Public Class JResultadosFaturacao
    Inherits MilaLia.Core.Web.FormBase

    ''' <summary>
    ''' Results to display; MostraResultados reads it, so it must hold the list before that call.
    ''' </summary>
    Dim ListaResultados As List(Of ResultadosFaturacao)
    ''' <summary>
    ''' Access data handed to every service call here: email lookup, printing, IBAN text and
    ''' document-type lookup.
    ''' </summary>
    Dim DadosAcesso As AcessoServico
    ''' <summary>
    ''' Error text of the batch print. Each run clears it at the start, and the completion handler
    ''' shows it.
    ''' </summary>
    Dim _ErroBarraProgresso As String = ""
    ''' <summary>
    ''' Error text of the email task; ExecutarEnvioEmails clears it at the start and
    ''' ConcluiuEnvioEmails shows it when it is not empty.
    ''' </summary>
    Dim _ErroEnvioEmails As String = ""
    ''' <summary>
    ''' Documents for the batch print; ConfirmouImprimirTodos rebuilds it and ExecutarImprimir reads
    ''' it.
    ''' </summary>
    Dim TodosDocumentos As List(Of Documento) = New List(Of Documento)()
    ''' <summary>
    ''' Copy option picked in JOcoesVia, used for each regular document in the batch print.
    ''' </summary>
    Dim IdViaSel As Integer = 0
    ''' <summary>
    ''' Merged batch PDF; ExecutarImprimir sets it to Nothing first, so Concluiu reads Nothing as
    ''' "nothing was printed".
    ''' </summary>
    Dim Pdf() As Byte
    ''' <summary>
    ''' Paper and logo options are copied here from the checkboxes before background work, because
    ''' the background methods read the fields and not the controls.
    ''' </summary>
    Dim FormatoA5 As Boolean = False
    Dim ComLogotipo As Boolean = False
    Dim dadosEmail As DadosEmailAlunos
    ''' <summary>
    ''' Connection identifier passed unchanged to the print and email services.
    ''' </summary>
    Dim cnnIdent As String
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Sets the NIF column header to the text ApplicationHelper.GetTxtEntidade returns for the
    ''' session's school NIF.
    ''' </summary>
    Private Sub AlteraNomesControlos()
        dgtNif.HeaderText = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola())
    End Sub
    ''' <summary>
    ''' Clears and rebuilds the grid, one row per result, after a single email lookup for all
    ''' documents whose result is keyed by document id.
    ''' </summary>
    Public Sub MostraResultados()
        Dim imgOk = StylerInit.ImgOkVerdeCellDG
        Dim imgErro = StylerInit.ImgErrorCellDG
        Dim ImgImprimir = StylerInit.ImgPrintCellDG
        DGResultados.Rows.Clear()
        Dim n As Integer = 0

        Dim LstDocs As List(Of DocumentoGeral) = New List(Of DocumentoGeral)
        For Each item As ResultadosFaturacao In ListaResultados
            LstDocs.Add(New DocumentoGeral(item.IdDoc, item.CodEntidade, item.NomeEntidade, item.Nif, item.TipoDoc, item.TipoDocExtenal, item.Serie, item.Numero, False))
        Next
        ' A result whose IdDoc is not a key here keeps an empty Email and shows no address.
        Dim dicDocsEmail As Dictionary(Of String, List(Of String)) = Utils.GetEmailsDocumentosPorNifEnt(LstDocs, DadosAcesso)
        For Each Res As ResultadosFaturacao In ListaResultados
            Dim ListEmails As List(Of String) = New List(Of String)
            Dim EmailPri As String = ""
            Dim tenEmail As Boolean = False
            If dicDocsEmail.ContainsKey(Res.IdDoc) Then
                Dim lista = dicDocsEmail(Res.IdDoc)
                If lista.Count > 0 Then
                    ' Empty entries are dropped, and the first address left becomes the primary
                    ' one stored in Res.Email.
                    ListEmails = lista.FindAll(Function(x) Not String.IsNullOrEmpty(x))
                    If (ListEmails.Count > 0) Then
                        EmailPri = ListEmails.First
                        tenEmail = True
                    End If

                End If
            End If
            Res.Email = EmailPri
            If tenEmail Then
                Res.ListaEmails = ListEmails
                ' The cell shows every address joined by ", ", e.g. {"a@x","b@x"} gives "a@x,
                ' b@x", while Res.Email keeps only "a@x".
                Dim Lista = ListEmails.FindAll(Function(x) Not String.IsNullOrEmpty(x))
                If Lista.Count > 0 Then
                    If Not Lista.Contains(EmailPri) Then
                        Lista.Add(EmailPri)
                    End If
                    EmailPri = String.Join(", ", Lista)
                End If
            End If
            Res.Documento = Res.GetDescricaoDoc()
            ' The entity column shows the client code when IsNIF_NumProcessoCodigoCliente is true
            ' for the school, otherwise the NIF.
            Dim entidade = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola), Res.CodEntidade, Res.Nif)
            If (Res.Sucesso) Then
                ' Value order must match the grid's column order; failed results get the error
                ' image and Nothing in the print column.
                n = DGResultados.Rows.Add({Res.NomeEntidade, entidade, Res.Mensagem, Res.Documento, EmailPri, imgOk, ImgImprimir, True})
            Else
                n = DGResultados.Rows.Add({Res.NomeEntidade, entidade, Res.Mensagem, Res.Documento, EmailPri, imgErro, Nothing, True})
            End If
            ' The Tag carries the result object; the click, edit, selection and email code all
            ' read the data from here and not from cell text.
            DGResultados.Rows(n).Tag = Res
            DGResultados.Rows(n).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir " & Res.Documento
            DGResultados.Rows(n).Cells(dgtMensagem.Index).ToolTipText = Res.Mensagem
            DGResultados.Rows(n).Cells(dgtEntidade.Index).ToolTipText = Res.NomeEntidade
        Next
    End Sub
    ''' <summary>
    ''' Exchange rate captured when a single-print dialog opens and used later by ConfirmouImprimir.
    ''' </summary>
    Dim taxaCambio As Double
    ''' <summary>
    ''' Wraps one document in a one-item list for JOcoesImpressao; the user's confirmation comes
    ''' back through Imprimiu into ConfirmouImprimir.
    ''' </summary>
    Private Sub ImprimirDoc(Id As String, Nif As String, Documento As String, TipoDoc As String, Numero As Integer, Serie As String, CodEntidade As String)
        Dim fImp As JOcoesImpressao = New JOcoesImpressao
        Dim Lista As List(Of InfoDocGerado) = New List(Of InfoDocGerado)
        Dim el As InfoDocGerado = New InfoDocGerado
        el.IDdoc = Id
        el.TipoDoc = TipoDoc
        el.Numero = Numero
        el.Serie = Serie
        el.NifEntidade = Nif
        el.CodigoEntidade = CodEntidade
        Lista.Add(el)
        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        fImp.PopulateForm(Id, Lista)
        AddHandler fImp.Imprimiu, AddressOf ConfirmouImprimir
        fImp.ShowDialog()
    End Sub
    ''' <summary>
    ''' Builds a payment note holding only the identifying fields and an empty list of associated
    ''' documents, then opens the note print dialog, whose confirmation goes to
    ''' ConfirmouImprimirNotaPagamento.
    ''' </summary>
    Private Sub ImprimirNotaPagamento(Res As ResultadosFaturacao)
        Dim fImp As JOcoesImpressaoNotasPag = New JOcoesImpressaoNotasPag
        Dim Lista As List(Of ExternalServices.Domain.NotaPagamento) = New List(Of ExternalServices.Domain.NotaPagamento)
        Dim not1 As ExternalServices.Domain.NotaPagamento = New ExternalServices.Domain.NotaPagamento(Res.IdDoc, Nothing, Nothing, Res.NomeEntidade, Res.DescricaoNotaPagto, Res.CodEntidade, Res.TipoDocExtenal, Res.Serie, Res.Numero, Res.Nif, Nothing, "", "", New List(Of ExternalServices.Domain.NotaPagamento.DocumentoAssociado))
        Lista.Add(not1)
        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        fImp.PopulateForm(Lista)
        AddHandler fImp.Imprimiu, AddressOf ConfirmouImprimirNotaPagamento
        fImp.ShowDialog()
    End Sub
    ''' <summary>
    ''' Acts only on image columns and data rows; a header click has RowIndex -1 and is ignored.
    ''' </summary>
    Private Sub DGResultados_CellContentClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGResultados.CellContentClick
        Dim dg As DataGridView = CType(sender, DataGridView)
        Dim autocol = TryCast(dg.Columns(e.ColumnIndex), DataGridViewImageColumn)
        If (Not autocol Is Nothing AndAlso Not e.RowIndex < 0) Then
            Dim Linha As DataGridViewRow = DGResultados.CurrentRow
            Dim Res As ResultadosFaturacao = TryCast(Linha.Tag, ResultadosFaturacao)
            ' Only the print column acts; clicks on the success or error image column do nothing.
            If e.ColumnIndex = dgImgImprimir.Index Then
                If (Res.NotaPagamento) Then
                    ImprimirNotaPagamento(Res)
                Else
                    ImprimirDoc(Res.IdDoc, Res.Nif, Res.Documento, Res.TipoDoc, Res.Numero, Res.Serie, Res.CodEntidade)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prints the note by its RefIDdoc through MapasService, sends the PDF as a download, then
    ''' emails the same PDF to each recipient; the first exception stops the remaining sends.
    ''' </summary>
    Private Sub ConfirmouImprimirNotaPagamento(Documento As ExternalServices.Domain.NotaPagamento, EnviarEmail As Boolean, EmailDe As String, ListEmailPara As List(Of String), Assunto As String, Mensagem As String)
        Dim SrvMapas As MapasService = New MapasService()
        Dim Doc As Documento = New Documento
        Doc.IDdoc = Documento.RefIDdoc
        Doc.NotaPagamento = True
        Dim textoIban As String = Utils.TextoParaIBAN(DadosAcesso)
        Dim xmlPag As String = ""
        Dim DocPdf() As Byte = SrvMapas.ImprimirNotaPagamento(Doc.IDdoc)
        If DocPdf Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente.")
        Else
            Dim NomeFicheiroDownload As String = "Documento.pdf"
            MyBase.SendFile(DocPdf, NomeFicheiroDownload, DownloadContentType.Pdf)
            If Not DocPdf Is Nothing Then
                If EnviarEmail Then
                    For Each item In ListEmailPara
                        Try
                            ' EnviaEmail shows its own result message for each recipient; only an
                            ' exception it lets through ends the loop.
                            EnviaEmail(DocPdf, EmailDe, item, Assunto, Mensagem)
                        Catch ex As Exception
                            MyMsg.W("Erro ao enviar E-Mail")
                            Exit For
                        End Try
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prints through the web service with the chosen copy, paper, logo and the rate captured in
    ''' taxaCambio; xmlPag receives the error detail that is appended to the warning when no PDF
    ''' comes back.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        Dim wsDoc As WsFaturacaoDocumentosV2 = New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim Doc As Documento = New Documento
        Doc.IDdoc = IdDoc
        Doc.TipoDocumento = TipoDoc
        Doc.Cliente.NIFFaturacao = NIF
        Dim textoIban As String = Utils.TextoParaIBAN(DadosAcesso)
        Dim xmlPag As String = ""
        Dim DocPdf() As Byte = wsDoc.ImprimirDocumentos(Doc, PapelA5, ComLogotipo, textoIban, cnnIdent, IdVia, taxaCambio, xmlPag)
        If DocPdf Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " + xmlPag)
        Else
            Dim NomeFicheiroDownload As String = "Documento.pdf"
            MyBase.SendFile(DocPdf, NomeFicheiroDownload, DownloadContentType.Pdf)
            If Not DocPdf Is Nothing Then
                If EnviarEmail Then
                    For Each item In LstEmailPara
                        Try
                            EnviaEmail(DocPdf, EmailDe, item, Assunto, Mensagem)
                        Catch ex As Exception
                            MyMsg.W("Erro ao enviar E-Mail")
                            Exit For
                        End Try
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Utils.EnviaEmail returns "" on success and error text otherwise; the Finally restores the
    ''' cursor even when it throws, and that exception then reaches the caller's Catch.
    ''' </summary>
    Private Sub EnviaEmail(Doc() As Byte, EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String)
        Me.Cursor = Cursors.WaitCursor
        Dim srvEmail As EmailService = New EmailService(dadosEmail)
        Dim Res As String
        Try
            Res = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        If Res = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail " & Environment.NewLine + Res)
        End If
    End Sub
    ''' <summary>
    ''' Returns the checked rows whose Tag holds a result with a non-empty IdDoc, in grid order.
    ''' </summary>
    Private Function GetDocumentosSelecionados() As List(Of ResultadosFaturacao)
        Dim LstRes As List(Of ResultadosFaturacao) = New List(Of ResultadosFaturacao)
        For Each row As DataGridViewRow In DGResultados.Rows
            ' CBool turns an unset cell value into False, so unchecked or never-touched rows are
            ' skipped.
            If CBool(row.Cells(dgChkSelDoc.Index).Value) Then
                Dim Dado As ResultadosFaturacao = TryCast(row.Tag, ResultadosFaturacao)
                If Dado Is Nothing Then
                    Continue For
                End If
                If String.IsNullOrEmpty(Dado.IdDoc) Then
                    Continue For
                End If
                LstRes.Add(Dado)
            End If
        Next
        Return LstRes
    End Function
    ''' <summary>
    ''' Checks the selection before opening the copy dialog; ConfirmouImprimirTodos reads the
    ''' selection again after the user confirms.
    ''' </summary>
    Private Sub BtImprimirTodos_Click(sender As Object, e As EventArgs) Handles BtImprimirTodos.Click

        Dim Documentos As List(Of ResultadosFaturacao) = GetDocumentosSelecionados()
        If (Documentos.Count = 0) Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If
        Dim ofrm As JOcoesVia = New JOcoesVia
        AddHandler ofrm.Confirmou, AddressOf ConfirmouImprimirTodos
        ofrm.PopulateForm()
        ofrm.ShowDialog()

    End Sub
    ''' <summary>
    ''' Stores the copy choice and checkbox states in fields, then builds the Documento list that
    ''' ExecutarImprimir works from.
    ''' </summary>
    Private Sub ConfirmouImprimirTodos(IdVia As Integer)
        IdViaSel = IdVia
        TodosDocumentos = New List(Of Documento)
        FormatoA5 = chkA5.Checked
        ComLogotipo = chkComLogotipo.Checked
        Dim Documentos As List(Of ResultadosFaturacao) = GetDocumentosSelecionados()
        For Each Res As ResultadosFaturacao In Documentos
            If String.IsNullOrEmpty(Res.IdDoc) Then
                Continue For
            End If
            Dim Doc As New Documento
            Doc.IDdoc = Res.IdDoc
            Doc.TipoDocumento = Res.TipoDoc
            Doc.NotaPagamento = Res.NotaPagamento
            ' Note id and description are only copied for payment notes, which ExecutarImprimir
            ' prints through a separate service.
            If Doc.NotaPagamento Then
                Doc.IdNotaPagto = Res.IdNotaPagto
                Doc.DescricaoNotaPagto = Res.DescricaoNotaPagto
            End If
            TodosDocumentos.Add(Doc)
        Next
        If (TodosDocumentos.Count = 0) Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If
        callprogressbar()
    End Sub
    ''' <summary>
    ''' Entity label; callprogressbarEnvioEmails sets it to "Nif", or to "Entidade" when the school
    ''' identifies clients by code.
    ''' </summary>
    Dim Ent As String = "NIF"
    ''' <summary>
    ''' Hands ExecutarImprimir to the progress bar as its work and Concluiu as its completion
    ''' callback, then shows the bar as a dialog.
    ''' </summary>
    Private Sub callprogressbar()
        _NIFEscola = SessionHelper.NIFEscola()
        Dim _ProgressBar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString(), "A processar")
        _ProgressBar.Run(Sub()
                             ExecutarImprimir(_ProgressBar)
                         End Sub, Sub() Concluiu())
        _ProgressBar.ShowDialog()
    End Sub
    ''' <summary>
    ''' Range starts at 0..2 and becomes count+1 once documents exist; with 3 documents it is 0..4,
    ''' each regular document adds one, and the Finally jumps to 4. A regular document returning
    ''' Nothing throws, which cancels the whole batch and leaves Pdf as Nothing. Payment notes are
    ''' printed in one call and appended after the regular documents, so the merged file is not in
    ''' grid order.
    ''' </summary>
    Private Sub ExecutarImprimir(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgresso = ""
        Pdf = Nothing
        Dim Total As Integer = 2
        pbar.SetMinMaxProgressBar(0, Total)
        pbar.ReportProgress(0)
        Try

            Dim SrvDoc As New WsFaturacaoDocumentosV2(DadosAcesso)
            If TodosDocumentos.Count > 0 Then
                Dim ListaNotPag As List(Of Documento) = TodosDocumentos.FindAll(Function(x) x.NotaPagamento)
                Dim ListaNotNotPag As List(Of Documento) = TodosDocumentos.FindAll(Function(x) Not x.NotaPagamento)
                Dim textoIban As String = Utils.TextoParaIBAN(DadosAcesso)
                Total = TodosDocumentos.Count + 1
                pbar.SetMinMaxProgressBar(0, Total)
                pbar.ReportProgress(0)
                Dim cont As Integer = 0
                Dim LstStreams As List(Of IO.Stream) = New List(Of IO.Stream)

                For Each Doc As Documento In ListaNotNotPag
                    Dim xmlPag As String = ""
                    ' Uses the current rate from ApplicationHelper, not the taxaCambio field set
                    ' by single prints.
                    Dim Doc1() As Byte = SrvDoc.ImprimirDocumentos(Doc, FormatoA5, ComLogotipo, textoIban, cnnIdent, IdViaSel, ApplicationHelper.TaxaEuroMeticais, xmlPag)
                    If Doc1 Is Nothing Then
                        Throw New Exception("O ocorreu um erro ao imprimir. A impressão será cancelada, por favor tente novamente.")
                    End If
                    Dim stream As System.IO.Stream = New System.IO.MemoryStream(Doc1)
                    LstStreams.Add(stream)
                    cont = cont + 1
                    pbar.ReportProgress(cont)
                Next
                If ListaNotPag.Count > 0 Then
                    Dim SrvMap As MapasService = New MapasService()
                    LstStreams.AddRange(SrvMap.ImprimirNotaPagamentoS(ListaNotPag.Select(Function(x) x.IDdoc).ToList()))
                End If
                If LstStreams.Count > 0 Then
                    Pdf = Utils.JuntarVariosPDFsNumSo(LstStreams)
                End If
            End If
        Catch ex As Exception
            _ErroBarraProgresso = ex.Message
        Finally
            ' Reporting Total in the Finally fills the bar on both success and failure.
            pbar.ReportProgress(Total)
        End Try

    End Sub
    ''' <summary>
    ''' An error message takes priority; otherwise a missing Pdf gives a warning and a present one
    ''' is downloaded as "Documentos.pdf".
    ''' </summary>
    Private Sub Concluiu()

        If _ErroBarraProgresso <> "" Then
            Dim oFrm As JAvisos = New JAvisos()
            oFrm.PopulateForm(New List(Of String) From {
                   _ErroBarraProgresso
                    })
            oFrm.ShowDialog()
            Exit Sub
        End If
        If Pdf Is Nothing Then
            MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
        Else
            Dim NomeFicheiroDownload As String = "Documentos.pdf"
            MyBase.SendFile(Pdf, NomeFicheiroDownload, DownloadContentType.Pdf)
        End If
    End Sub
    Dim PopupMsgProgress As JMensagemProgess
    ''' <summary>
    ''' PreencheDadosEnvioVendas rebuilds DcDocsCliente and returns error messages, and Distinct
    ''' removes repeated ones. With errors and an empty dictionary (invalid sender or nothing
    ''' selected) only the errors are shown. Otherwise the user is asked to send to the rest; the
    ''' count given is the number of distinct messages, and only the first one is shown when there
    ''' are several.
    ''' </summary>
    Private Sub BtEnviarEmail_Click(sender As Object, e As EventArgs) Handles BtEnviarEmail.Click
        Dim lista As List(Of String) = PreencheDadosEnvioVendas()
        lista = lista.Distinct.ToList
        If (lista.Count > 0) Then
            If DcDocsCliente.Count = 0 Then
                MyMsg.W(String.Join(vbNewLine, lista), "Erros")
            Else
                Dim StrMsg As String = ""
                If lista.Count > 1 Then
                    StrMsg = lista.First & vbNewLine
                Else
                    StrMsg = String.Join(vbNewLine, lista) & vbNewLine
                End If
                MyMsg.YN(StrMsg & "Existem " & lista.Count & " clientes sem e-mail. Pretende enviar para os restantes?", "Erros de Email", Sub() EnviarEmailComOuSemErros(True))
            End If
        Else
            EnviarEmailComOuSemErros(False)
        End If
    End Sub
    ''' <summary>
    ''' When errors were accepted, removes empty entries from each document's ListaEmails and drops
    ''' documents whose Cliente.Email is empty; a non-empty address that failed IsValidEmail is
    ''' kept. Clients left with no documents are removed. The task starts only if some clients
    ''' remain.
    ''' </summary>
    Private Sub EnviarEmailComOuSemErros(comErros As Boolean)
        If comErros Then
            Dim lista = New List(Of String)
            For Each Nif As String In DcDocsCliente.Keys
                Dim ListaDoc As List(Of Documento) = DcDocsCliente(Nif)
                For Each Doc As Documento In ListaDoc
                    Doc.Cliente.ListaEmails.RemoveAll(Function(x) String.IsNullOrEmpty(x))
                Next
                ListaDoc.RemoveAll(Function(x) String.IsNullOrEmpty(x.Cliente.Email))
                If ListaDoc.Count = 0 Then lista.Add(Nif)
            Next

            ' Keys are removed in a second loop because a dictionary cannot change while its Keys
            ' are being enumerated.
            For Each nif As String In lista
                If DcDocsCliente.ContainsKey(nif) Then
                    DcDocsCliente.Remove(nif)
                End If
            Next
            If DcDocsCliente.Count = 0 Then
                MyMsg.W("Não existem emails válidos para enviar documentos")
                Exit Sub
            End If
        End If

        callprogressbarEnvioEmails()
    End Sub
    ''' <summary>
    ''' Adds one message per document whose Cliente.Email fails IsValidEmail; e.g. key "123" with an
    ''' empty email gives "O documento do cliente Nif 123 não tem um email válido. E-mail: ". The
    ''' label is empty when the school identifies clients by code.
    ''' </summary>
    Private Function EmailsValidos(Dc As Dictionary(Of String, List(Of Documento))) As List(Of String)
        Dim LabelNifEnt = "Nif"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola()) Then
            LabelNifEnt = ""
        End If
        Dim LstErros As List(Of String) = New List(Of String)
        For Each nif As String In Dc.Keys
            Dim ListaDoc As List(Of Documento) = Dc(nif)
            For Each Doc As Documento In ListaDoc
                If Not Utils.IsValidEmail(Doc.Cliente.Email) Then
                    LstErros.Add("O documento do cliente " + LabelNifEnt + " " & nif & " não tem um email válido. E-mail: " & Doc.Cliente.Email)
                End If

            Next
        Next
        Return LstErros
    End Function
    ''' <summary>
    ''' Documents to email, grouped by the result's Nif; rebuilt by PreencheDadosEnvioVendas, pruned
    ''' by EnviarEmailComOuSemErros and sent by ExecutarEnvioEmails.
    ''' </summary>
    Dim DcDocsCliente As Dictionary(Of String, List(Of Documento)) = New Dictionary(Of String, List(Of Documento))
    ''' <summary>
    ''' An invalid sender address returns before the grid is scanned and leaves the dictionary
    ''' empty, so the click handler only shows the error. Each Email comes from Dado.Email, which
    ''' CellEndEdit keeps in step with edits to the grid.
    ''' </summary>
    Private Function PreencheDadosEnvioVendas() As List(Of String)
        Dim LstErros As List(Of String) = New List(Of String)
        If Not Utils.IsValidEmail(txtDe.Text) Then
            LstErros.Add("O E-Mail do emissor não é válido. Email: " + txtDe.Text)
            DcDocsCliente = New Dictionary(Of String, List(Of Documento))
            Return LstErros
        End If
        DcDocsCliente = New Dictionary(Of String, List(Of Documento))
        Dim srvAgenda = New AgendaService()
        For Each row As DataGridViewRow In DGResultados.Rows
            If CBool(row.Cells(dgChkSelDoc.Index).Value) Then
                Dim Dado As ResultadosFaturacao = TryCast(row.Tag, ResultadosFaturacao)
                If String.IsNullOrEmpty(Dado.IdDoc) Then
                    Continue For
                End If

                Dim Email = Dado.Email
                Dim Doc As Documento = New Documento
                Doc.Cliente.Nif = Dado.Nif
                Doc.Cliente.Nome = Dado.NomeEntidade
                Doc.Cliente.Email = Email
                Doc.Cliente.ListaEmails = Dado.ListaEmails
                Doc.Cliente.CodEntidade = Dado.CodEntidade
                Doc.TotalDocumento = Dado.Valor
                Doc.IDdoc = Dado.IdDoc
                Doc.TipoDocumento = Dado.TipoDoc
                Doc.Serie = Dado.Serie
                Doc.Numero = Dado.Numero
                Doc.NotaPagamento = Dado.NotaPagamento
                If Doc.NotaPagamento Then
                    Doc.IdNotaPagto = Dado.IdNotaPagto
                    Doc.DescricaoNotaPagto = Dado.DescricaoNotaPagto
                End If
                ' Doc.Cliente.Nif was set from Dado.Nif, so the Add below reaches the list created
                ' here; results that share a NIF share one list.
                If Not DcDocsCliente.ContainsKey(Dado.Nif) Then
                    DcDocsCliente.Add(Dado.Nif, New List(Of Documento))
                End If
                DcDocsCliente(Doc.Cliente.Nif).Add(Doc)
            End If
        Next
        If (DcDocsCliente.Count = 0) Then
            LstErros.Add("Não existem documentos selecionados para enviar")
            Return LstErros
        Else
            LstErros = EmailsValidos(DcDocsCliente)
            Return LstErros
        End If
    End Function
    Dim IDUtilizador As String
    Dim TaskEmail As TaskService
    ''' <summary>
    ''' Copies the text boxes and checkboxes into fields, because ExecutarEnvioEmails reads those
    ''' fields. At most one "EnviarDocumentosEmail" task runs at a time, and the non-modal popup
    ''' follows the task by the same key.
    ''' </summary>
    Private Sub callprogressbarEnvioEmails()
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        FormatoA5 = chkA5.Checked
        EmailDe = txtDe.Text
        Mensagem = txtMensagem.Text
        Assunto = txtAssunto.Text
        ComLogotipo = chkComLogotipo.Checked

        _NIFEscola = SessionHelper.NIFEscola()
        Ent = "Nif"
        If (ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola)) Then
            Ent = "Entidade"
        End If
        Dim KeyTask As String = "EnviarDocumentosEmail"
        If TaskService.IsRunning(KeyTask) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
            Exit Sub
        End If

        TaskEmail = New TaskService()
        TaskEmail.RunTask(KeyTask, AddressOf ExecutarEnvioEmails, AddressOf ConcluiuEnvioEmails, Nothing)
        PopupMsgProgress = New JMensagemProgess()
        PopupMsgProgress.Text = "Envio de Emails"
        PopupMsgProgress.PopulateForm("A processar o envio de E-mails", KeyTask)
        PopupMsgProgress.Show()

    End Sub
    Dim DadosLogExcel As DataTable = New DataTable
    ''' <summary>
    ''' Email log entries returned by the service; ConcluiuEnvioEmails opens the log window when
    ''' there are any.
    ''' </summary>
    Dim DadosLog As List(Of GenericLog(Of EnvioDeEmail)) = New List(Of GenericLog(Of EnvioDeEmail))
    Dim _NIFEscola As String = ""
    Dim EmailDe As String = ""
    Dim Assunto As String = "Envio de Documentos"
    Dim Mensagem As String = ""
    ''' <summary>
    ''' Copy option for email sending, 1 here and separate from IdViaSel chosen for the batch print.
    ''' </summary>
    Dim IdVia As Integer = 1
    ''' <summary>
    ''' Falls back to "Envio de Documentos" when the subject is blank, then hands everything to
    ''' DocumentosService. Returned errors are joined one per line, and an exception stores its full
    ''' ToString. SetAsyncTaskAsFinished sits in the Finally so it runs whether the call succeeds or
    ''' fails.
    ''' </summary>
    Private Sub ExecutarEnvioEmails()
        _ErroEnvioEmails = ""
        DadosLog = New List(Of GenericLog(Of EnvioDeEmail))
        Dim Erros As List(Of String) = New List(Of String)
        Try
            Dim Srv = New DocumentosService()

            Dim Ass As String = "Envio de Documentos"
            If Assunto <> "" Then
                Ass = Assunto
            End If
            Dim Men As String = ""
            If (Mensagem <> "") Then
                Men = Mensagem
            End If
            Dim resp As DocumentosService.ResultEnvioEmail = Srv.ExecutarEnvioEmails(DadosAcesso, FormatoA5, ComLogotipo, cnnIdent, IdVia, EmailDe, Ass, Men,
                                                                                     dadosEmail, DcDocsCliente, IDUtilizador, _Utilizador, "JResultadosFaturacao ()=> ExecutarEnvioEmails", 0, TaskEmail)
            Erros = resp.Erros
            DadosLog = resp.LogEmail
            If Erros.Count > 0 Then
                _ErroEnvioEmails = String.Join(vbNewLine, Erros)
            End If
        Catch ex As Exception
            _ErroEnvioEmails = ex.ToString
        Finally
            SetAsyncTaskAsFinished()
        End Try

    End Sub
    ''' <summary>
    ''' User name passed to the email service for its log; it starts as "".
    ''' </summary>
    Private _Utilizador As String = ""
    ''' <summary>
    ''' Closes the progress popup, then shows any errors and, separately, the log, so both can
    ''' appear after one run.
    ''' </summary>
    Private Sub ConcluiuEnvioEmails()
        If PopupMsgProgress IsNot Nothing Then
            PopupMsgProgress.Close()
            PopupMsgProgress.Dispose()
        End If
        If _ErroEnvioEmails <> "" Then
            Dim oFrm As JAvisos = New JAvisos()
            oFrm.PopulateForm(New List(Of String) From {
                   _ErroEnvioEmails
                    })
            oFrm.ShowDialog()
        End If
        If (DadosLog.Any) Then
            Dim JF As JMostraLogsEmails = New JMostraLogsEmails
            JF.PopulateForm(DadosLog)
            JF.ShowDialog()
        End If
    End Sub

    Private Sub DGResultados_CellBeginEdit(ByVal sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellCancelEventArgs) Handles DGResultados.CellBeginEdit
    End Sub
    ''' <summary>
    ''' Copies a typed address into the result's Email so the next email send uses it; ListaEmails
    ''' is left as it was.
    ''' </summary>
    Private Sub DGResultados_CellEndEdit(ByVal sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGResultados.CellEndEdit
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        If e.ColumnIndex = dgtEmail.Index Then
            Dim dataGridViewRow As DataGridViewRow = DGResultados.Rows(e.RowIndex)
            Dim Dado As ResultadosFaturacao = TryCast(dataGridViewRow.Tag, ResultadosFaturacao)
            If Dado Is Nothing Then
                Exit Sub
            End If
            Dim EmailNovo As String = CStr(dataGridViewRow.Cells(e.ColumnIndex).Value)
            If Dado.Email <> EmailNovo Then
                Dado.Email = EmailNovo
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Focused check lets only user clicks spread to the rows, not changes made by code; hiding
    ''' the grid avoids redrawing it once per row.
    ''' </summary>
    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged
        If Not ChkSelTodos.Focused Then
            Exit Sub
        End If
        DGResultados.Visible = False
        For Each dg As DataGridViewRow In DGResultados.Rows
            dg.Cells(dgChkSelDoc.Index).Value = ChkSelTodos.Checked
        Next
        DGResultados.Visible = True
    End Sub

    ''' <summary>
    ''' Keeps selected results whose TipoDoc is one of the payment-note types DadosAcesso returns,
    ''' fetches their history by distinct id, and opens the reference window; ErroWS carries any
    ''' service error.
    ''' </summary>
    Private Sub btGerarRefe_Click(sender As Object, e As EventArgs) Handles btGerarRefe.Click
        Dim LstTiposDoc As List(Of TipoDoc) = New List(Of TipoDoc) From {TipoDoc.NotaPagamento}
        Dim HsTpDL1 As HashSet(Of String) = DadosAcesso.GetTiposDocs(LstTiposDoc)
        Dim ListDocs As List(Of ResultadosFaturacao) = GetDocumentosSelecionados().FindAll(Function(x) HsTpDL1.Contains(x.TipoDoc) AndAlso Not String.IsNullOrEmpty(x.IdDoc))
        If ListDocs.Count = 0 Then
            MyMsg.W("Selecione os documentos que pretende gerar referências")
            Exit Sub
        End If
        Dim LsIdsDocumentos As List(Of String) = ListDocs.Select(Function(x) x.IdDoc).Distinct.ToList
        Dim DadosFiltro As Domain.DadosFiltro = New Domain.DadosFiltro(New List(Of String), True, HsTpDL1.ToList, LsIdsDocumentos)

        Dim SrvDocs = New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim ErroWS = ""
        Dim ListHist = SrvDocs.GetDocumentosHistorico(ErroWS, DadosFiltro)
        If ErroWS <> "" Then
            MyMsg.W("Erro ao obter o histórico dos documentos. Erro: " & ErroWS)
            Exit Sub
        End If
        Dim DocReferencias As JDocumentosReferMultibanco = New JDocumentosReferMultibanco()
        DocReferencias.PopulateForm(DadosAcesso, ListHist)
        DocReferencias.ShowDialog()
    End Sub
End Class
