' Lists the payment notes tied to the agenda entries it is given and lets the user print them or
' email them to clients. PopulateForm stores the agenda, date range and client filter,
' CarregaDados loads notes and email-send history, and FiltraPreenche narrows them and hands the
' result to PreencheDG. Each grid row keeps its NotaPagamento in Tag, and the selection, print and
' email handlers all read it back from there. Emailing crosses several steps that pass data
' through fields: PreencheDadosEnvio fills DcDocsCliente, a confirm dialog calls
' SetDataAndCallProgressBar, and a background task then runs ExecutarEnvioEmails and finishes with
' ConcluiuEnvioEmails.
Imports SD = System.Drawing
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Resources
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Web
Imports ServiceStack

Public Class ConsultaNotasPagamento
    Implements ISecure

#Region "Variaveis"
    ''' <summary>
    ''' Full result of the last CarregaDados, ordered by CreatedOn; FiltraPreenche filters this
    ''' cached list and never fetches data itself.
    ''' </summary>
    Private _ListaDocs As New List(Of NotaPagamento)
    Private DadosAcesso As AcessoServico
    Private _LstAgenda As List(Of DBASE.Models.Agenda.Agenda)
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel)

    ''' <summary>
    ''' Documents to email, grouped by a string key; PreencheDadosEnvio rebuilds it,
    ''' EnviarEmailComOuSemErros may prune it, and the background send reads it.
    ''' </summary>
    Private DcDocsCliente As New Dictionary(Of String, List(Of Documento))
    ''' <summary>
    ''' Error text written by the background send and read by ConcluiuEnvioEmails; an empty string
    ''' means no error to show.
    ''' </summary>
    Private ErroBarraProgresso As String = ""
    Private ListaAlunos As New List(Of DadosAluno)
    Private AlunosServ As New Services.AlunosService
    Private ApiAgenda As DBASE.Services.Agendas.AgendaService
    Private _NIFEscola As String = ""
    Private dadosEmail As DadosEmailAlunos
    Private _FiltroCliente As String = ""
    Private taxaCambio As Double
    ''' <summary>
    ''' Same role as ErroBarraProgresso, but for the print-all run.
    ''' </summary>
    Private _ErroBarraProgressoTodos As String = ""
    ''' <summary>
    ''' Snapshot of the selected notes, taken before the print-all run starts so the worker does not
    ''' read the grid.
    ''' </summary>
    Private TodosDocumentos As New List(Of NotaPagamento)
    ''' <summary>
    ''' Combined PDF from the print-all run; Nothing tells ConcluiuImprimirTodos that generation
    ''' failed.
    ''' </summary>
    Private Pdf As Byte()

    Private IDUtilizador As String
    Private DadosLog As New List(Of Faturacao.Logs.Models.GenericLog(Of Faturacao.Logs.Models.EnvioDeEmail))
    Private ConnIdent As String

    ''' <summary>
    ''' Send history keyed by the note's IDReferencia; it drives the "Sim" column in the grid and
    ''' the not-emailed filter.
    ''' </summary>
    Private DicIdDocDetalheEnvio As New Dictionary(Of String, DetalhesEnvioDocEmail)
    ''' <summary>
    ''' Together with _DataFimDoc, an inclusive date range used both to load documents and to filter
    ''' them.
    ''' </summary>
    Private _DataInicioDoc As Date
    Private _DataFimDoc As Date
    Private _Utilizador As String = ""

#Region "Envio Emails"
    ''' <summary>
    ''' Default subject, kept when the confirm dialog returns an empty subject.
    ''' </summary>
    Private AssuntoEnvio As String = "Envio de Documentos"
    Private MensagemEnvio As String = ""
    Private EmailDe As String = ""
    Private IdVia As Integer
    Private FormatoA5 As Boolean
    Private ComLogotipo As Boolean
    Private TaskEmail As TaskService
    Private PopupMsgProgress As JMensagemProgess
#End Region

#End Region

    ''' <summary>
    ''' Assignment order matters: the agenda, dates and client filter must be set before
    ''' CarregaDados and FiltraPreenche, which read them. The user id and name are set last here and
    ''' set again before each send.
    ''' </summary>
    Public Sub PopulateForm(ByVal Acesso As AcessoServico,
                            LstAgenda As List(Of DBASE.Models.Agenda.Agenda),
                            DcResponsaveis As Dictionary(Of Integer, Responsavel),
                            ByVal FiltroCliente As String,
                            ByVal DataInicioFiltro As Date,
                            ByVal DataFimFiltro As Date)

        Me._NIFEscola = SessionHelper.NIFEscola
        Me._LstAgenda = LstAgenda
        Me._DataInicioDoc = DataInicioFiltro
        Me._DataFimDoc = DataFimFiltro
        Me._FiltroCliente = FiltroCliente

        SetDadosEmail()

        Me.DcResponsaveis = DcResponsaveis
        DadosAcesso = Acesso
        ApiAgenda = New DBASE.Services.Agendas.AgendaService
        ConnIdent = ApplicationHelper.CnnIdent


        ConfiguraPermissoes()
        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        AlteraNomesControlos()
        CarregaDados()
        FiltraPreenche()
        Me.BtImprimirTodos.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        Me.BtImprimirTodos.Text = ""
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador()
    End Sub

    Public Sub SetDadosEmail()
        dadosEmail = SessionHelper.DadosEmailAlunos
    End Sub

    ''' <summary>
    ''' Changes only the in-memory filter. CarregaDados is not rerun, so a wider date range shows
    ''' only notes that were already loaded, until a later reload (after emailing) fetches with the
    ''' new dates.
    ''' </summary>
    Public Sub RefrescaDadosRelatorioFiltros(ByVal FiltroCliente As String,
                                            ByVal DataInicioFiltro As Date,
                                            ByVal DataFimFiltro As Date)
        _FiltroCliente = FiltroCliente
        Me._DataInicioDoc = DataInicioFiltro
        Me._DataFimDoc = DataFimFiltro
        FiltraPreenche()
    End Sub

    Private Sub AlteraNomesControlos()
        Dim Entidade As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        Me.dgtNIF.HeaderText = Entidade
    End Sub

    ''' <summary>
    ''' Rows are added positionally, so the values must follow the grid's column order: document,
    ''' date, client, NIF/code, emailed, amount, checkbox and print icon.
    ''' </summary>
    Private Sub PreencheDG(Lista As List(Of NotaPagamento))
        Dim MyImageEM As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.printer)
        colObs.Image = MyResources.GetIcon(MyResourcesIcons.Importar)

        DGDocumentos.Rows.Clear()
        For Each d As NotaPagamento In Lista

            ' For schools that identify clients by code, the entity column shows CodigoCli instead
            ' of the billing NIF.
            Dim NIfCliente As String = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola), d.CodigoCli, d.NifFaturacao)
            Dim enviadoEmail As String = ""
            Dim detalheEnvioEmail As String = ""
            Dim CorLabelEmail As Color = Color.Green
            ' A note with history shows "Sim" in green, or in red if any send had errors. For
            ' example, 3 sends with 1 error give red and the tooltip "Nº de envios: 3, Nº de Erros
            ' 1".
            If DicIdDocDetalheEnvio.ContainsKey(d.IDReferencia) Then
                Dim detalhe = DicIdDocDetalheEnvio(d.IDReferencia)
                enviadoEmail = "Sim"
                If detalhe.TemErros Then CorLabelEmail = Color.Red
                detalheEnvioEmail = "Nº de envios: {0}, Nº de Erros {1}".FormatWith(detalhe.NumEnvios, detalhe.Erros.Count)
            End If

            Dim I As Integer = DGDocumentos.Rows.Add(d.NomeDoc,
                               d.DataNota.ToString("dd-MM-yyyy"),
                               d.NomeCliente,
                               NIfCliente,
                               enviadoEmail,
                               d.ValorPagar.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                               False,
                             MyImageEM)

            Dim r = DGDocumentos.Rows(I)
            r.Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"

            r.Tag = d
            r.Cells(dgtEnviadoEmail.Index).Style.ForeColor = CorLabelEmail
            r.Cells(dgtEnviadoEmail.Index).ToolTipText = detalheEnvioEmail

            DGDocumentos.Rows(I).Tag = d
        Next

        ' The total covers every filtered row, whether or not it is checked.
        Me.txtTotal.Text = Lista.Sum(Function(x) Convert.ToDouble(x.ValorPagar)).ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

#Region "Envio Emails"
    ''' <summary>
    ''' An empty string from Utils.EnviaEmail means success. A message box is shown on every call,
    ''' the attempt is logged for the note when one is given, and the Boolean result lets
    ''' ConfirmouImprimir stop its loop.
    ''' </summary>
    Private Function EnviaEmailIndividual(ByVal DadosDoc As ExternalServices.Domain.NotaPagamento,
                                         ByVal Doc As Byte(),
                                         ByVal EmailDe As String,
                                         ByVal EmailPara As String,
                                         ByVal Assunto As String,
                                         ByVal Mensagem As String) As Boolean

        Dim emailServ As New EmailService(dadosEmail)
        Dim result As String = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Dim resultEnvio As Boolean = False

        If result = "" Then
            MyMsg.W("Email Enviado")
            resultEnvio = True
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara & Environment.NewLine & result)
            resultEnvio = False
        End If

        If DadosDoc IsNot Nothing Then
            Dim estado As String = If(result = "", "Enviado", "Não Enviado")
            Dim DocEmail As New Faturacao.Logs.Models.EnvioDeEmail.DocsEmail With {
                .IDDoc = DadosDoc.IDReferencia,
                .NumDoc = DadosDoc.NomeDoc
            }

            Dim ListaDocsEmail As New List(Of Faturacao.Logs.Models.EnvioDeEmail.DocsEmail)
            ListaDocsEmail.Add(DocEmail)
            Dim LogsServ As New Faturacao.Logs.LogsService
            Dim DadosLog As Faturacao.Logs.Models.GenericLog(Of Faturacao.Logs.Models.EnvioDeEmail) = LogsServ.GravaLogEnvioDocumentoEmail(ListaDocsEmail, EmailPara, estado, DadosDoc.CodigoCli, "", result, IDUtilizador, "ConsultaNotasPagamento ()=> EnviaEmailIndividual", _Utilizador)
        End If

        Return resultEnvio
    End Function

    ''' <summary>
    ''' Opened right after the task starts; ConcluiuEnvioEmails closes and disposes it.
    ''' </summary>
    Private Sub AbreJanelaProgress(NomeTarefa As String)
        PopupMsgProgress = New JMensagemProgess
        PopupMsgProgress.Text = "Envio de Emails"
        PopupMsgProgress.PopulateForm("A processar o envio de E-mails", NomeTarefa)
        PopupMsgProgress.Show()
    End Sub

    ''' <summary>
    ''' Runs as the background task body. It takes no arguments, so it reads the options that
    ''' SetDataAndCallProgressBar stored in fields, plus DcDocsCliente.
    ''' </summary>
    Private Sub ExecutarEnvioEmails()
        Me.ErroBarraProgresso = ""
        Me.DadosLog = New List(Of Faturacao.Logs.Models.GenericLog(Of Faturacao.Logs.Models.EnvioDeEmail))
        Dim lstErros As New List(Of String)
        Try
            Dim docServ As New DocumentosService
            Dim result As DocumentosService.ResultEnvioEmail =
                docServ.ExecutarEnvioEmails(DadosAcesso, FormatoA5, ComLogotipo, ConnIdent, IdVia, EmailDe, AssuntoEnvio, MensagemEnvio, dadosEmail, DcDocsCliente, IDUtilizador, _Utilizador, "ConsultaNotasPagamento ()=> ExecutarEnvioEmails", taxaCambio, TaskEmail)

            lstErros = result.Erros
            Me.DadosLog = result.LogEmail

            ' Service-reported errors are joined one per line; an exception replaces them with its
            ' full text.
            If lstErros.Count > 0 Then Me.ErroBarraProgresso = String.Join(vbCrLf, lstErros)

        Catch ex As Exception
            Me.ErroBarraProgresso = ex.ToString
        Finally
            ' Placed in Finally so it runs whether the send succeeds, reports errors or throws.
            SetAsyncTaskAsFinished()
        End Try
    End Sub

    ''' <summary>
    ''' Completion callback of the email task. It closes the progress popup, shows any error text,
    ''' and shows the send log and reloads the data only when log entries exist, so the email status
    ''' column reflects the new sends.
    ''' </summary>
    Private Sub ConcluiuEnvioEmails()
        If PopupMsgProgress IsNot Nothing Then
            PopupMsgProgress.Close()
            PopupMsgProgress.Dispose()
        End If

        If Not ErroBarraProgresso = "" Then
            Dim MsgAviso As New JAvisos
            MsgAviso.PopulateForm(New List(Of String) From {Me.ErroBarraProgresso})
            MsgAviso.ShowDialog()
        End If

        If DadosLog.Any Then
            Dim Msg As New JMostraLogsEmails
            Msg.PopulateForm(DadosLog)
            Msg.ShowDialog()
            CarregaDados()
            FiltraPreenche()
        End If
    End Sub

    Private Function EmailsValidos(LstDocs As List(Of Documento)) As List(Of String)
        Return Utils.EmailsValidos(LstDocs, _NIFEscola)
    End Function


    ''' <summary>
    ''' Callback given to JConfirmaEnvioEmail. The user's choices are saved in fields because
    ''' ExecutarEnvioEmails, started through TaskService, receives no parameters.
    ''' </summary>
    Private Sub SetDataAndCallProgressBar(emailDe As String, assunto As String, message As String, idVia As Integer, folhaA5 As Boolean, comLogotipo As Boolean)
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        Me.IdVia = idVia
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = comLogotipo
        Me.EmailDe = emailDe

        ' An empty subject or message keeps the previous value, at first "Envio de Documentos" and
        ' an empty message.
        If Not assunto = "" Then Me.AssuntoEnvio = assunto
        If Not message = "" Then Me.MensagemEnvio = message

        _NIFEscola = SessionHelper.NIFEscola
        _Utilizador = Utils.DaNomeUtilizador()

        Const NomeTarefa As String = "EnviarDocumentosEmailNotasPagamento"
        ' Only one task with this name may run at a time; a second request is refused with a
        ' warning and no task is started.
        If TaskService.IsRunning(NomeTarefa) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
        Else
            Me.TaskEmail = New TaskService
            Me.TaskEmail.RunTask(NomeTarefa, AddressOf ExecutarEnvioEmails, AddressOf ConcluiuEnvioEmails, Nothing)
            Me.AbreJanelaProgress(NomeTarefa)
        End If
    End Sub

    ''' <summary>
    ''' If nothing could be grouped for sending, the errors are shown and the click ends there.
    ''' Otherwise, for example with 3 notes selected and one client lacking an email, the user is
    ''' asked whether to send to the rest, and "yes" runs EnviarEmailComOuSemErros(True).
    ''' </summary>
    Private Sub btEnviarEmail_Click(sender As Object, e As EventArgs) Handles btEnviarEmail.Click
        Dim erros As List(Of String) = PreencheDadosEnvio()
        erros = erros.Distinct.ToList

        If erros.Count > 0 Then
            If DcDocsCliente.Count = 0 Then
                MyMsg.W(String.Join(vbNewLine, erros), "Erros")
                Exit Sub
            End If

            Const Msg As String = "Existe(m) e-mail(s) inválido(s) ou em falta. Verifique o(s) e-mail(s) do(s) destinatário(s) do(s) documento(s) selecionado(s)."
            MyMsg.YN(Msg & vbNewLine & "Pretende enviar para os restantes?", "Erros de Email", Sub() EnviarEmailComOuSemErros(True))
            Exit Sub
        End If

        EnviarEmailComOuSemErros(False)
    End Sub

    ''' <summary>
    ''' With comErros, blank addresses are dropped from each client's list, documents whose client
    ''' Email is empty are removed, and groups left empty are deleted. The keys are collected first
    ''' because the dictionary cannot change while its Keys are enumerated.
    ''' </summary>
    Public Sub EnviarEmailComOuSemErros(comErros As Boolean)

        If comErros Then
            Dim lstKeysRemove As New List(Of String)

            For Each Key In Me.DcDocsCliente.Keys
                Dim lstDocs = Me.DcDocsCliente(Key)
                For Each doc In lstDocs
                    doc.Cliente.ListaEmails.RemoveAll(Function(x As String) String.IsNullOrEmpty(x))
                Next
                lstDocs.RemoveAll(Function(x As Documento) String.IsNullOrEmpty(x.Cliente.Email))
                If lstDocs.Count = 0 Then lstKeysRemove.Add(Key)
            Next

            For Each key In lstKeysRemove
                If Me.DcDocsCliente.ContainsKey(key) Then Me.DcDocsCliente.Remove(key)
            Next

            ' If pruning empties every group, no dialog is opened.
            If DcDocsCliente.Count = 0 Then
                MyMsg.W("Não existem emails válidos para enviar documentos")
                Exit Sub
            End If
        End If

        ' Loads access record 1 to get the sender address and the default subject and message
        ' shown in the confirm dialog.
        Dim cnnStr = ApplicationHelper.GetCnnStrIdent
        Dim acesso As New Faturacao.API.V1.AcessoAoServico(cnnStr)
        Dim serv As AcessoServico = acesso.Get(1) 'Acesso ao webService
        Dim emailTo As String = AcessoServico.GetMail(ConnIdent)
        Dim MsgEmaiDocsVenda = serv.MsgEmaiDocsVenda
        Dim AssuntoDocsVenda = serv.AssuntoDocsVenda

        If Not serv.AssuntoDocsVenda Is Nothing Then AssuntoDocsVenda = serv.AssuntoDocsVenda
        If Not serv.MsgEmaiDocsVenda Is Nothing Then MsgEmaiDocsVenda = serv.MsgEmaiDocsVenda

        Dim MailAviso As New JConfirmaEnvioEmail
        ' Confirming the dialog calls SetDataAndCallProgressBar, which starts the background send.
        MailAviso.PopulateForm(emailTo, AssuntoDocsVenda, MsgEmaiDocsVenda, AddressOf SetDataAndCallProgressBar, DcDocsCliente)
        MailAviso.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds DocumentoGeral entries from the checked rows and replaces DcDocsCliente with their
    ''' grouping. It returns either one "no documents" message or the email-validation errors for
    ''' all grouped documents.
    ''' </summary>
    Public Function PreencheDadosEnvio() As List(Of String)
        Dim erros As New List(Of String)
        Dim dgDocs As New List(Of DocumentoGeral)

        For index = 0 To DGDocumentos.Rows.Count - 1
            Dim dr = DGDocumentos.Rows(index)

            Dim selecionado As Boolean = CBool(dr.Cells(dgChkDoc.Index).Value)
            If Not selecionado Then Continue For

            Dim nota = TryCast(dr.Tag, NotaPagamento)
            dgDocs.Add(New DocumentoGeral(nota.RefIDdoc, nota.CodigoCli, nota.NomeCliente, nota.NifFaturacao, nota.RefTipoDoc, nota.RefTipoDoc, nota.RefSerieDoc, nota.RefNumDoc, True))
        Next

        DcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(dgDocs, DadosAcesso)

        If DcDocsCliente.Count = 0 Then
            erros.Add("Não existem documentos selecionados para enviar")
            Return erros
        End If

        Dim lst As List(Of Documento) = Me.DcDocsCliente.SelectMany(Function(x) x.Value).ToList
        REM -------------- Envio de Emails --------------------

        erros = EmailsValidos(lst)
        Return erros
    End Function
#End Region

#Region "Filtrar,Carrega,Pesquisa etc"

    ''' <summary>
    ''' Only image-column clicks on data rows count; header clicks have RowIndex -1. Notes with an
    ''' empty IDReferencia are not printed.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellContentClick
        Dim D As DataGridView = DirectCast(sender, DataGridView)
        If TypeOf D.Columns(e.ColumnIndex) Is DataGridViewImageColumn = False Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub

        Dim Row As DataGridViewRow = Me.DGDocumentos.CurrentRow
        Dim Doc As ExternalServices.Domain.NotaPagamento = TryCast(Row.Tag, ExternalServices.Domain.NotaPagamento)

        If e.ColumnIndex = dgImgImprimir.Index Then

            If Doc.IDReferencia = "" Then Exit Sub
            Imprimir(Doc)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The options dialog raises Imprimiu, handled by ConfirmouImprimir, which does the actual PDF
    ''' and email work.
    ''' </summary>
    Private Sub Imprimir(ByVal Documento As ExternalServices.Domain.NotaPagamento)
        Dim Msg As New JOcoesImpressaoNotasPag

        Msg.PopulateForm(New List(Of NotaPagamento) From {Documento})
        AddHandler Msg.Imprimiu, AddressOf ConfirmouImprimir
        Msg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds the note's PDF by RefIDdoc and sends it as a download, then emails each address in
    ''' order, stopping at the first failure. With addresses A, B and C, if B fails then A has
    ''' already been sent and C is never tried. Afterwards the data is reloaded to update the status
    ''' column.
    ''' </summary>
    Private Sub ConfirmouImprimir(Doc As ExternalServices.Domain.NotaPagamento, EnviarEmail As Boolean, EmailDe As String, ListEmailPara As List(Of String), Assunto As String, Mensagem As String)
        If Doc Is Nothing Then
            MyMsg.W("Documento inválido.")
            Exit Sub
        End If

        Dim Msg As New Services.MapasService
        Dim PDF As Byte() = Nothing
        Dim NumFat As String = ""

        Dim D As New ExternalServices.Domain.Documento
        D.IDdoc = Doc.RefIDdoc
        D.NotaPagamento = True

        PDF = Msg.ImprimirNotaPagamento(D.IDdoc)

        ' A null PDF means generation failed; nothing is downloaded or emailed.
        If PDF Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If

        Dim nomeDoc As String = Doc.NomeDoc & ".pdf"
        SendFile(PDF, nomeDoc, MilaLia.Core.Shared.DownloadContentType.Pdf)

        If PDF Is Nothing Then Exit Sub

        If EnviarEmail Then
            For Each emailPara In ListEmailPara
                Dim result As Boolean = EnviaEmailIndividual(Doc, PDF, EmailDe, emailPara, Assunto, Mensagem)
                If result = False Then Exit For
            Next

            CarregaDados()
            FiltraPreenche()
        End If
    End Sub

    ''' <summary>
    ''' Filters the cached notes by inclusive date, then by client code prefix against the
    ''' upper-cased filter; an empty filter keeps every note, since any string starts with "".
    ''' </summary>
    Public Sub FiltraPreenche()
        'Var Tmp
        Dim codCliente As String = Me._FiltroCliente.ToUpper
        Dim Lista As List(Of ExternalServices.Domain.NotaPagamento) = Me._ListaDocs.FindAll(Function(x) x.DataNota.Date >= _DataInicioDoc AndAlso x.DataNota.Date <= _DataFimDoc)
        Lista = Lista.FindAll(Function(x) x.CodigoCli.StartsWith(codCliente))

        ' Not-emailed means: no history entry, zero sends, or at least as many errors as sends.
        If Me.chkNaoEnviadosPorEmail.Checked Then
            Dim idsDocNaoEnviados As New HashSet(Of String)

            For Each d In Lista
                If Not DicIdDocDetalheEnvio.ContainsKey(d.IDReferencia) Then idsDocNaoEnviados.Add(d.IDReferencia)
            Next

            ' Ids taken from the history may not be in Lista; that is harmless because the final
            ' FindAll only keeps notes that are in Lista.
            For Each x In DicIdDocDetalheEnvio
                Dim detalhes As DetalhesEnvioDocEmail = x.Value
                Dim idDoc = x.Key

                If detalhes.NumEnvios = 0 Then
                    idsDocNaoEnviados.Add(idDoc)
                    Continue For
                End If

                ' For example, 2 sends with 2 errors count as not sent, while 2 sends with 1 error
                ' mean the note is hidden.
                If detalhes.Erros.Count >= detalhes.NumEnvios Then
                    idsDocNaoEnviados.Add(idDoc)
                    Continue For
                End If
            Next

            Lista = Lista.FindAll(Function(x) idsDocNaoEnviados.Contains(x.IDReferencia))
        End If

        PreencheDG(Lista)

    End Sub

    ''' <summary>
    ''' Agenda ids give the sales documents in the date range, their external ids give the payment
    ''' notes, and the notes are ordered by CreatedOn. The students and the full email-send history
    ''' are also reloaded, so a reload refreshes everything FiltraPreenche and PreencheDG depend on.
    ''' </summary>
    Private Sub CarregaDados()
        'Lista de Notas de Apgamento
        Dim servDoc As New DBASE.Services.Documentos.DocumentosVendaService
        Dim idsAgen As List(Of Integer) = _LstAgenda.Select(Function(x) x.ID).Distinct.ToList

        Dim lstDocsVendaIdAgenda As List(Of DBASE.Models.Documentos.DocumentoDeVenda) = servDoc.GetDocumentosAgendaIdsAgenda(_DataInicioDoc, _DataFimDoc, idsAgen)
        Dim idsDocsVenda As List(Of String) = lstDocsVendaIdAgenda.Select(Function(x) x.ExternalIDdoc).Distinct.ToList

        Dim notaServ As New Faturacao.Services.NotasPagamentoService
        Me._ListaDocs = notaServ.GetDocumentosIds(idsDocsVenda)
        Me._ListaDocs = Me._ListaDocs.OrderBy(Function(x) x.CreatedOn).ToList


        'Lista de Alunos pertencentes à agenda
        Dim idAlunos As List(Of Integer) = Me._LstAgenda.Select(Function(x) x.IdAluno).Distinct.ToList
        ListaAlunos = AlunosServ.GetAlunos(idAlunos, SessionHelper.NIFEscola)

        'Carrega detalhes de Envios de E-Mail
        Dim serv As New Faturacao.Services.FaturacaoService
        Me.DicIdDocDetalheEnvio = serv.GetDicIdDocDetalhesEnvioEmail()

    End Sub
#End Region

#Region "Imprimir Todos"

    ''' <summary>
    ''' Sets every selectable row's checkbox to match chkTodos. Rows without a note or with an empty
    ''' IDReferencia are left as they are, and the grid is hidden during the loop and shown again
    ''' after it.
    ''' </summary>
    Private Sub chkTodos_Click(sender As Object, e As EventArgs) Handles chkTodos.Click
        Me.DGDocumentos.Visible = False

        For index = 0 To DGDocumentos.Rows.Count - 1
            Dim dr = DGDocumentos.Rows(index)
            Dim Doc As NotaPagamento = TryCast(dr.Tag, NotaPagamento)

            If Doc Is Nothing Then Continue For
            If Doc.IDReferencia = "" Then Continue For

            dr.Cells(dgChkDoc.Index).Value = chkTodos.Checked
        Next

        Me.DGDocumentos.Visible = True
    End Sub
    ''' <summary>
    ''' Returns checked rows whose Tag is a note with a non-empty IDReferencia, the same rule the
    ''' single-print click applies.
    ''' </summary>
    Private Function GetDocumentosSelecionados() As List(Of NotaPagamento)
        Dim selecao As New List(Of NotaPagamento)

        For Each row As DataGridViewRow In Me.DGDocumentos.Rows
            Dim selecionado As Boolean = CBool(row.Cells(Me.dgChkDoc.Index).Value)
            If Not selecionado Then Continue For

            Dim doc = TryCast(row.Tag, ExternalServices.Domain.NotaPagamento)
            If doc Is Nothing Then Continue For
            If String.IsNullOrEmpty(doc.IDReferencia) Then Continue For

            selecao.Add(doc)
        Next

        Return selecao
    End Function

    ''' <summary>
    ''' The selection is checked before opening the dialog, and checked again in
    ''' ConfirmouImprimirTodos, because the dialog callback reads the grid afresh.
    ''' </summary>
    Private Sub BtImprimirTodos_Click(sender As Object, e As EventArgs) Handles BtImprimirTodos.Click
        Dim SELECAO As List(Of NotaPagamento) = GetDocumentosSelecionados()

        If SELECAO.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim MailAviso As New JConfirmaEnvioEmail
        MailAviso.PopulateForm(AddressOf ConfirmouImprimirTodos, DcDocsCliente)
        MailAviso.ShowDialog()
    End Sub

    Private Sub ConfirmouImprimirTodos(IdVia As Integer, folhaA5 As Boolean, comLogotipo As Boolean)
        Me.IdVia = IdVia
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = comLogotipo
        TodosDocumentos = GetDocumentosSelecionados()

        If TodosDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        _Utilizador = Utils.DaNomeUtilizador()
        Me._NIFEscola = SessionHelper.NIFEscola
        Dim pbar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        pbar.Run(Sub() ExecutarImprimirTodos(pbar), Sub() ConcluiuImprimirTodos())
        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' Progress runs from 0 to 2: 0 at the start, 1 before generating one combined PDF for every
    ''' selected RefIDdoc, and 2 in Finally, so the bar completes even on error.
    ''' </summary>
    Private Sub ExecutarImprimirTodos(pbar As TaskBarEx.FrmProgressBar)
        Me._ErroBarraProgressoTodos = ""
        Pdf = Nothing

        Const Num As Integer = 2
        pbar.SetMinMaxProgressBar(0, Num)
        pbar.ReportProgress(0)

        Try

            Dim wsFaturacao As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
            If TodosDocumentos.Count > 0 Then

                Dim lstFicheiros As New List(Of IO.Stream)
                Dim MapasServ As New Services.MapasService
                pbar.ReportProgress(1)
                Me.Pdf = MapasServ.ImprimirNotaPagamento(TodosDocumentos.Select(Function(x) x.RefIDdoc).ToList)
            End If
        Catch ex As Exception
            _ErroBarraProgressoTodos = ex.ToString
        Finally
            pbar.ReportProgress(Num)
        End Try
    End Sub

    ''' <summary>
    ''' Shows any error first. A Nothing Pdf, from an exception or an empty result, gives a warning
    ''' instead of a download.
    ''' </summary>
    Private Sub ConcluiuImprimirTodos()

        If Not _ErroBarraProgressoTodos = "" Then
            Dim MsgAviso As New JAvisos
            MsgAviso.PopulateForm(New List(Of String) From {_ErroBarraProgressoTodos})
            MsgAviso.ShowDialog()
        End If

        If Pdf Is Nothing Then
            MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If

        SendFile(Pdf, "Documentos.pdf", MilaLia.Core.Shared.DownloadContentType.Pdf)

    End Sub

#End Region

    Public Sub ConfiguraPermissoes() Implements ISecure.ConfiguraPermissoes

    End Sub

    Private Sub chkNaoEnviadosPorEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkNaoEnviadosPorEmail.CheckedChanged
        ' Refilters only when the user changed the box, which has focus then; changes made in code
        ' do not trigger a refill.
        If Not chkNaoEnviadosPorEmail.Focused Then Exit Sub
        FiltraPreenche()
    End Sub
End Class
