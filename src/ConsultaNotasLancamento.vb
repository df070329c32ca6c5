' Lists pending current-account documents for the given agendas, filtered by date range, client
' text and email-send state, and lets the user print, email, annotate and cancel them.
' PopulateForm must run first: it stores the access data, agendas, dates and email settings that
' CarregaDados and FiltraPreenche read. CarregaDados reloads the cached lists (documents, note
' IDs, send details), and FiltraPreenche rebuilds the grid from those cached lists. Every action
' that changes data calls the two in that order. Each grid row's Tag holds its
' DocumentoPendenteCC. Background work (email task, progress bars) hands results to its completion
' handler through fields such as ErroBarraProgresso, DadosLog, Pdf and _LstResultados.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Services
Imports Faturacao.Web.Services
Imports MilaLia.Core.Web
Imports MilaLia.Reporting
Imports MilaLia.Core
Imports MilaLia.Core.Extensions
Imports Faturacao.Logs
Imports Faturacao.Logs.Models
Imports ServiceStack.Text
Imports TaskBarEx
Imports Faturacao.API.V1

''' <summary>
''' Implements ISecure through ConfiguraPermissoes, which decides whether the single-cancel button
''' is shown.
''' </summary>
Public Class ConsultaNotasLancamento
    Inherits UserControlBase
    Implements ISecure

    ''' <summary>
    ''' Access data set in PopulateForm; used to build WsFaturacaoDocumentosV2 clients, the IBAN
    ''' text, document-type lookups and email sending.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    ''' <summary>
    ''' Agendas whose distinct IDs and student IDs drive the queries in CarregaDados.
    ''' </summary>
    Private _LstAgenda As List(Of Agenda)
    Private DcResponsaveis As Dictionary(Of Int32, Responsavel)
    ''' <summary>
    ''' Documents grouped per client key, replaced by PreencheDadosEnvio, pruned by
    ''' EnviarEmailComOuSemErros and handed to the email task.
    ''' </summary>
    Private DcDocsCliente As New Dictionary(Of String, List(Of Documento))
    ''' <summary>
    ''' Written by the email task and read by ConcluiuEnvioEmails; an empty string means no error to
    ''' show.
    ''' </summary>
    Private ErroBarraProgresso As String = ""
    ''' <summary>
    ''' Full list loaded by CarregaDados, ordered by ModifiedOnExternal; FiltraPreenche filters
    ''' copies of it, and EnviaEmailIndividual looks documents up here.
    ''' </summary>
    Private _ListaDocs As New List(Of DocumentoPendenteCC)
    Private ListaAlunos As New List(Of DadosAluno)
    Private AlunosServ As New AlunosService
    Private ApiAgenda As AgendaService
    Private _NIFEscola As String = ""
    Private dadosEmail As DadosEmailAlunos
    Private _FiltroCliente As String = ""
    Private taxaCambio As Double
    ''' <summary>
    ''' Shared by the print-all and cancel-selected background runs; a non-empty value makes their
    ''' completion handler show a warning dialog.
    ''' </summary>
    Private _ErroBarraProgressoTodos As String = ""
    ''' <summary>
    ''' Snapshot of the selected documents taken when print-all is confirmed; ExecutarImprimirTodos
    ''' reads it.
    ''' </summary>
    Private TodosDocumentos As New List(Of DocumentoPendenteCC)
    ''' <summary>
    ''' Merged PDF built by ExecutarImprimirTodos; Nothing after the run makes ConcluiuImprimirTodos
    ''' report failure.
    ''' </summary>
    Private Pdf As Byte()
    Private Ent As String = "NIF"
    Private IDUtilizador As String
    ''' <summary>
    ''' Send logs returned by the email task; when any exist, the log window is shown and the data
    ''' reloaded.
    ''' </summary>
    Private DadosLog As New List(Of GenericLog(Of EnvioDeEmail))
    Private ConnIdent As String
    ''' <summary>
    ''' Send details keyed by external document ID. A missing key means no send is recorded. The
    ''' details drive the "Sim" column, its colour and the not-sent filter.
    ''' </summary>
    Private DicIdDocDetalheEnvio As New Dictionary(Of String, DetalhesEnvioDocEmail)
    ''' <summary>
    ''' Together with _DataFimDoc, bounds both the query in CarregaDados and the inclusive date
    ''' filter in FiltraPreenche.
    ''' </summary>
    Private _DataInicioDoc As Date
    Private _DataFimDoc As Date
    Private _Utilizador As String = ""

    ''' <summary>
    ''' External IDs of documents that have internal observations; picks the icon shown in the
    ''' observations column.
    ''' </summary>
    Private _hashDocsComNotas As New HashSet(Of String)
    ''' <summary>
    ''' Default subject, replaced only by a non-empty subject in SetDataAndCallProgressBar.
    ''' </summary>
    Private AssuntoEnvio As String = "Envio de Documentos"
    Private MensagemEnvio As String = ""
    Private EmailDe As String = ""
    ''' <summary>
    ''' Print options stored on the UI side before a background job starts, because that job reads
    ''' them from these fields.
    ''' </summary>
    Private IdVia As Integer
    Private FormatoA5 As Boolean
    Private ComLogotipo As Boolean
    Private TaskEmail As TaskService
    Private PopupMsgProgress As JMensagemProgess

    ''' <summary>
    ''' Order matters: dates, agendas and email data are stored before CarregaDados and
    ''' FiltraPreenche read them. The user ID and name are assigned after the first load because
    ''' only later actions use them.
    ''' </summary>
    Public Sub PopulateForm(ByVal Acesso As AcessoServico, ByVal LstAgenda As List(Of Agenda), ByVal DcResponsaveis As Dictionary(Of Int32, Responsavel), ByVal FiltroCliente As String, ByVal DataInicioFiltro As Date, ByVal DataFimFiltro As Date)

        Me._NIFEscola = SessionHelper.NIFEscola
        Me._LstAgenda = LstAgenda
        Me._DataInicioDoc = DataInicioFiltro
        Me._DataFimDoc = DataFimFiltro
        SetDadosEmail()

        Me._FiltroCliente = FiltroCliente
        Me.DcResponsaveis = DcResponsaveis
        Me.DadosAcesso = Acesso
        Me.ApiAgenda = New AgendaService()
        Me.ConnIdent = ApplicationHelper.CnnIdent
        ConfiguraPermissoes()
        AlteraNomesControlos()
        ' Queries with the agendas and date range assigned above; the grid is filled only by the
        ' following FiltraPreenche.
        CarregaDados()
        FiltraPreenche()
        BtImprimirTodos.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimirTodos.Text = ""
        IDUtilizador = SessionHelper.PKUtilizador.ToString()
        _Utilizador = Utils.DaNomeUtilizador

        ' Bulk cancel is shown only for the Inovar user type; single cancel visibility comes from
        ' ConfiguraPermissoes.
        btAnularSelecionados.Visible = SessionHelper.TipoUtilizadorInovar
    End Sub

    Public Sub SetDadosEmail()
        Me.dadosEmail = SessionHelper.DadosEmailAlunos
    End Sub
    ''' <summary>
    ''' Re-filters the cached list only. Documents outside the date range used by the last
    ''' CarregaDados are not fetched, so widening the range here shows no extra documents.
    ''' </summary>
    Public Sub RefrescaDadosRelatorioFiltros(ByVal FiltroCliente As String, ByVal DataInicioFiltro As Date, ByVal DataFimFiltro As Date)
        Me._FiltroCliente = FiltroCliente
        Me._DataInicioDoc = DataInicioFiltro
        Me._DataFimDoc = DataFimFiltro
        SetDadosEmail()
        FiltraPreenche()
    End Sub

    ''' <summary>
    ''' The identifier column header follows the school's entity type, matching the value PreencheDG
    ''' puts in that column.
    ''' </summary>
    Private Sub AlteraNomesControlos()
        Dim TipoEntidade = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtNIF.HeaderText = TipoEntidade
    End Sub

    ''' <summary>
    ''' Cancelled rows get a strikeout font, a grey background and a tooltip on the document cell.
    ''' </summary>
    Private Sub MarcarLinhaComoAnulada(ByVal dr As DataGridViewRow)
        dr.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Strikeout, GraphicsUnit.Point, CType(0, Byte))
        dr.Cells(dgtDoc.Index).ToolTipText = "Documento anulado"
        dr.DefaultCellStyle.BackColor = Color.FromArgb(204, 204, 204)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. The identifier column shows CodEntidade or NIFEntidade,
    ''' depending on the school configuration. The send column shows "Sim" whenever any send detail
    ''' exists, in red if that detail has errors, with send and error counts in its tooltip.
    ''' </summary>
    Private Sub PreencheDG(ByVal Lista As List(Of DocumentoPendenteCC))

        DGDocumentos.Rows.Clear()
        dgImgImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        Dim iconImportar = MyResources.GetIcon(MyResourcesIcons.Importar)
        Dim iconEditar = MyResources.GetIcon(MyResourcesIcons.Notas)
        For Each d In Lista

            Dim num = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola), d.CodEntidade, d.NIFEntidade)
            Dim Index As Integer = 0

            Dim textNumEnvios = ""
            Dim toolTipNumEnviosErros = ""
            Dim foreColorEnvio = Color.Green
            If DicIdDocDetalheEnvio.ContainsKey(d.ExternalIDdoc) Then
                Dim detalhes = DicIdDocDetalheEnvio(d.ExternalIDdoc)
                textNumEnvios = "Sim"
                If detalhes.TemErros = True Then
                    foreColorEnvio = Color.Red
                End If
                toolTipNumEnviosErros = "Nº de envios: {0}, Nº de Erros {1}".FormatWith(detalhes.NumEnvios, detalhes.Erros.Count)

            End If
            ' The array order must match the grid's column order. The value is formatted with two
            ' decimals plus the school currency.
            Index = DGDocumentos.Rows.Add(New Object() {
                                          d.GetDescricaoDoc, d.DataDocumento.Value.ToString("dd-MM-yyyy"), d.NomeEntidade, num,
                                          d.Anulado, textNumEnvios, d.ValorTotal.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)})
            Dim dr = DGDocumentos.Rows(Index)

            dr.Cells(colObs.Index).ToolTipText = "Adicionar / ver observações internas"

            ' The Tag is what click, selection, print and cancel handlers read back, so every row
            ' must carry its document.
            dr.Tag = d
            dr.Cells(dgtEmailEnviado.Index).Style.ForeColor = foreColorEnvio
            dr.Cells(dgtEmailEnviado.Index).ToolTipText = toolTipNumEnviosErros

            If d.Anulado = True Then MarcarLinhaComoAnulada(DGDocumentos.Rows(Index))

            ' With no observations the add icon is shown; otherwise the notes icon is shown.
            If _hashDocsComNotas.Contains(d.ExternalIDdoc) = False Then
                dr.Cells(colObs.Index).Value = iconImportar
            Else : dr.Cells(colObs.Index).Value = iconEditar

            End If

        Next

        ' Sums every listed document, cancelled ones included. For example, 10.5 and 4.25 give
        ' "14.75" followed by the currency.
        txtTotal.Text = Lista.Sum(Function(x) x.ValorTotal).ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub


    ''' <summary>
    ''' Builds the single-document info for the print dialog. The exchange rate is stored in
    ''' taxaCambio before the dialog opens, because ConfirmouImprimir reads that field when the
    ''' dialog raises Imprimiu.
    ''' </summary>
    Private Sub ImprimirDoc(ByVal Documento As DocumentoPendenteCC)
        Dim FormImpressao As New JOcoesImpressao
        Dim LstInfoDocs As New List(Of InfoDocGerado)
        Dim infoDoc As New InfoDocGerado
        infoDoc.IDdoc = Documento.ExternalIDdoc
        infoDoc.TipoDoc = Documento.TipoDoc
        infoDoc.Numero = Documento.Numero
        infoDoc.Serie = Documento.Serie
        infoDoc.NifEntidade = Documento.NIFEntidade
        infoDoc.CodigoEntidade = Documento.CodEntidade
        LstInfoDocs.Add(infoDoc)
        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        FormImpressao.PopulateForm(infoDoc.IDdoc, LstInfoDocs)
        AddHandler FormImpressao.Imprimiu, AddressOf ConfirmouImprimir
        FormImpressao.ShowDialog()
    End Sub

    ''' <summary>
    ''' Handler for the print dialog's Imprimiu event. It generates the PDF through the web service
    ''' and sends it as a download. When email was requested, it sends the PDF to each address and
    ''' then reloads, so the send column reflects the new sends.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        Dim serv As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim doc As New Documento
        doc.IDdoc = IdDoc
        doc.TipoDocumento = TipoDoc
        doc.Cliente.NIFFaturacao = NIF

        Dim iban = Utils.TextoParaIBAN(DadosAcesso)
        Dim errMsg = ""
        Dim pdfFile = serv.ImprimirDocumentos(doc, PapelA5, ComLogotipo, iban, ConnIdent, IdVia, taxaCambio, errMsg)
        ' With no PDF, the user sees the service error and neither the download nor any email
        ' happens.
        If pdfFile Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " + errMsg)
            Exit Sub
        End If

        Dim nomeFicheiro = "Documento.pdf"
        Me.SendFile(pdfFile, nomeFicheiro, MilaLia.Core.Shared.DownloadContentType.Pdf)

        If pdfFile IsNot Nothing Then
            If EnviarEmail Then
                ' Enviar Email

                For Each EmailPara In LstEmailPara
                    Dim sucesso = EnviaEmailIndividual(IdDoc, pdfFile, EmailDe, EmailPara, Assunto, Mensagem)
                    ' Stops at the first failed address; the remaining addresses are not
                    ' attempted.
                    If sucesso = False Then Exit For
                Next

                CarregaDados()
                FiltraPreenche()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Success means Utils.EnviaEmail returned an empty string, and the user is told the outcome
    ''' either way. A send log is written only when the ID exists in the full loaded list, with
    ''' "Enviado" or "Não Enviado" and the error text.
    ''' </summary>
    Private Function EnviaEmailIndividual(ByVal IdDoc As String, ByVal Doc As Byte(), ByVal EmailDe As String, ByVal EmailPara As String, ByVal Assunto As String, ByVal Mensagem As String) As Boolean
        Dim res = ""
        Dim serv As New EmailService(dadosEmail)
        res = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", Me.DadosAcesso, Me.dadosEmail)
        Dim ok As Boolean = False
        If res = "" Then
            MyMsg.W("Email Enviado")
            ok = True
        Else
            MyMsg.W("Erro ao enviar E-Mail: " + EmailPara + Environment.NewLine + res)
            ok = False
        End If

        ' Searches _ListaDocs, the unfiltered list, so documents hidden by the current filter are
        ' still logged.
        Dim docPendente = Me._ListaDocs.Find(Function(x) x.ExternalIDdoc = IdDoc)
        If docPendente IsNot Nothing Then
            Dim EnvioEmail = If(res = "", "Enviado", "Não Enviado")
            Dim docLog As New EnvioDeEmail.DocsEmail With {.IDDoc = IdDoc, .NumDoc = docPendente.Numero}
            Dim LstDocsLogs As New List(Of EnvioDeEmail.DocsEmail)
            LstDocsLogs.Add(docLog)
            Dim LogsSrc As New LogsService
            Dim ResLog = LogsSrc.GravaLogEnvioDocumentoEmail(LstDocsLogs, EmailPara, EnvioEmail, docPendente.NIFEntidade, docPendente.NomeEntidade, res,
                                                             IDUtilizador, "ConsultaNotasLancamento ()=> EnviaEmailIndividual", Me._Utilizador)
        End If

        Return ok
    End Function

    ''' <summary>
    ''' Wired to CellClick. Header clicks arrive with row index -1 and are ignored. The cancel
    ''' button is enabled only for rows not yet cancelled.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellClick
        If e.RowIndex < 0 Then Exit Sub

        Dim dr = DGDocumentos.Rows(e.RowIndex)
        Dim d As DocumentoPendenteCC = TryCast(dr.Tag, DocumentoPendenteCC)
        If d Is Nothing Then Exit Sub

        btnAnular.Enabled = Not d.Anulado
        If e.ColumnIndex = dgImgImprimir.Index Then
            ' Rows with an empty external ID cannot be printed, so the click does nothing.
            If d.ExternalIDdoc = "" Then Exit Sub
            ImprimirDoc(d)
        ElseIf e.ColumnIndex = colObs.Index Then

            AbreObservacao(d.ExternalIDdoc, d.GetDescricaoDoc, dr)
        End If

    End Sub

    ''' <summary>
    ''' Callback given to JConfirmaEnvioEmail. The chosen options are stored in fields before
    ''' RunTask, because ExecutarEnvioEmails reads them from there. Only one task named
    ''' EnviarDocumentosEmailNL may run at a time.
    ''' </summary>
    Private Sub SetDataAndCallProgressBar(ByVal emailRemetente As String, ByVal assunto As String, ByVal message As String,
                                          ByVal idViaImpressao As Integer, ByVal folhaA5 As Boolean, ByVal usaLogotipo As Boolean)
        IDUtilizador = SessionHelper.PKUtilizador.ToString()

        Me.IdVia = idViaImpressao
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = usaLogotipo
        Me.EmailDe = emailRemetente

        ' An empty subject or message keeps the previous value, which is either the field default
        ' or the last one used.
        If assunto <> "" Then Me.AssuntoEnvio = assunto
        If message <> "" Then Me.MensagemEnvio = message

        _NIFEscola = SessionHelper.NIFEscola
        Ent = "Nif"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then Ent = "Entidade"
        Dim NomeTarefa As String = "EnviarDocumentosEmailNL"
        If TaskService.IsRunning(NomeTarefa) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
            Exit Sub
        End If

        TaskEmail = New TaskService()

        ' ExecutarEnvioEmails runs as the task, and ConcluiuEnvioEmails runs when it completes;
        ' the progress popup is opened after the task starts.
        TaskEmail.RunTask(NomeTarefa, AddressOf ExecutarEnvioEmails, AddressOf ConcluiuEnvioEmails, Nothing)
        AbreJanelaProgress(NomeTarefa)

    End Sub

    ''' <summary>
    ''' The popup receives the task name so it can follow that task's progress.
    ''' </summary>
    Private Sub AbreJanelaProgress(ByVal NomeTarefa As String)
        PopupMsgProgress = New JMensagemProgess()
        PopupMsgProgress.Text = "Envio de Emails"
        PopupMsgProgress.PopulateForm("A processar o envio de E-mails", NomeTarefa)
        Me.PopupMsgProgress.Show()
    End Sub

    ''' <summary>
    ''' Resets the error and log fields and delegates the whole send to DocumentosService with the
    ''' grouped documents in DcDocsCliente. Service errors are joined one per line, and an exception
    ''' replaces them with its full text.
    ''' </summary>
    Private Sub ExecutarEnvioEmails()
        ErroBarraProgresso = ""
        DadosLog = New List(Of GenericLog(Of EnvioDeEmail))
        Dim erros As New List(Of String)

        Try
            Dim docService = New DocumentosService

            Dim result = docService.ExecutarEnvioEmails(DadosAcesso, FormatoA5, ComLogotipo, ConnIdent, IdVia, EmailDe, AssuntoEnvio,
                                                        MensagemEnvio, dadosEmail, DcDocsCliente, IDUtilizador, _Utilizador,
                                                        "JGestaoDocumentos ()=> ExecutarEnvioEmails", 0, TaskEmail)
            erros = result.Erros
            DadosLog = result.LogEmail
            If erros.Count > 0 Then ErroBarraProgresso = String.Join(vbNewLine, erros)

        Catch ex As Exception
            ErroBarraProgresso = ex.ToString
        Finally
            ' Runs in Finally, so the task is marked finished even after an exception.
            MyBase.SetAsyncTaskAsFinished()
        End Try

    End Sub

    ''' <summary>
    ''' Closes the progress popup and shows any collected error. The log window and the reload
    ''' happen only when send logs exist.
    ''' </summary>
    Private Sub ConcluiuEnvioEmails()
        If PopupMsgProgress IsNot Nothing Then
            PopupMsgProgress.Close()
            PopupMsgProgress.Dispose()
        End If

        If ErroBarraProgresso <> "" Then
            Dim FrmAvisos As New JAvisos
            FrmAvisos.PopulateForm(New List(Of String) From {ErroBarraProgresso})
            FrmAvisos.ShowDialog()
        Else
        End If


        'Logs de email
        If DadosLog.Any Then
            Dim formLog As New JMostraLogsEmails
            formLog.PopulateForm(DadosLog)
            formLog.ShowDialog()

            CarregaDados()
            FiltraPreenche()
        End If


    End Sub

    Private Function EmailsValidos(ByVal LstDocs As List(Of Documento)) As List(Of String)
        Dim LstErros As List(Of String)
        LstErros = Utils.EmailsValidos(LstDocs, _NIFEscola)

        Return LstErros
    End Function

    ''' <summary>
    ''' Duplicate messages are removed first. With errors and no resolvable recipients, only the
    ''' errors are shown. With errors but some recipients, the user may choose to send to the rest.
    ''' With no errors, sending proceeds directly.
    ''' </summary>
    Private Sub BtEnviarEmail_Click(sender As Object, e As System.EventArgs) Handles btEnviarEmail.Click
        Dim LstResultadosEnvio As List(Of String) = PreencheDadosEnvio()
        LstResultadosEnvio = LstResultadosEnvio.Distinct.ToList
        If LstResultadosEnvio.Count > 0 Then
            If DcDocsCliente.Count = 0 Then
                MyMsg.W(String.Join(vbNewLine, LstResultadosEnvio), "Erros")
            Else
                Dim texto = "Existe(m) e-mail(s) inválido(s) ou em falta. Verifique o(s) e-mail(s) do(s) destinatário(s) do(s) documento(s) selecionado(s)."
                MyMsg.YN(texto + vbNewLine + "Pretende enviar para os restantes?", "Erros de Email", Sub() EnviarEmailComOuSemErros(True))
            End If

            Exit Sub
        Else
            EnviarEmailComOuSemErros(False)
        End If

    End Sub

    ''' <summary>
    ''' With comErros it prunes DcDocsCliente before confirmation. Empty addresses are removed from
    ''' each document's list, documents whose client email is empty are dropped, and client keys
    ''' left with no documents are removed. For example, a key with emails "" and "x" keeps only the
    ''' second document.
    ''' </summary>
    Public Sub EnviarEmailComOuSemErros(ByVal comErros As Boolean)
        If comErros Then
            Dim ClientesRemovidos As List(Of String) = New List(Of String)

            For Each key In DcDocsCliente.Keys
                Dim lstdocs = DcDocsCliente(key)
                For Each d In lstdocs

                    d.Cliente.ListaEmails.RemoveAll(Function(x) String.IsNullOrEmpty(x) = True)

                Next
                lstdocs.RemoveAll(Function(x) String.IsNullOrEmpty(x.Cliente.Email) = True)
                If lstdocs.Count = 0 Then ClientesRemovidos.Add(key)
            Next

            ' Keys are removed after the loop because removing entries while enumerating the
            ' dictionary's Keys raises InvalidOperationException.
            For Each key In ClientesRemovidos
                If DcDocsCliente.ContainsKey(key) Then DcDocsCliente.Remove(key)
            Next

            If DcDocsCliente.Count = 0 Then
                MyMsg.W("Não existem emails válidos para enviar documentos")
                Exit Sub
            End If
        End If

        Dim Acesso = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim ACservico As AcessoServico = Acesso.Get(1)


        ' Sender, default message and subject come from the stored access configuration and
        ' prefill the confirmation window.
        Dim MailFrom = AcessoServico.GetMail(Me.ConnIdent)
        Dim msg = ACservico.MsgEmailCC
        Dim Assunto = ACservico.AssuntoContaCorrente

        Dim JanelaEnviaMail As New JConfirmaEnvioEmail
        JanelaEnviaMail.PopulateForm(MailFrom, Assunto, msg, AddressOf SetDataAndCallProgressBar, DcDocsCliente)
        JanelaEnviaMail.ShowDialog()
    End Sub

    ''' <summary>
    ''' Collects checked rows into DocumentoGeral items and resolves their recipients into
    ''' DcDocsCliente, replacing its previous contents. An empty result yields one message that
    ''' tells a failed lookup apart from an empty selection. Otherwise it returns the address
    ''' validation errors.
    ''' </summary>
    Public Function PreencheDadosEnvio() As List(Of String)
        Dim LstDocsSelecionados As New List(Of DocumentoGeral)
        Dim LstResultadosEnvio As New List(Of String)

        For i = 0 To DGDocumentos.Rows.Count - 1
            Dim row = DGDocumentos.Rows(i)
            ' CBool of an unset checkbox value (Nothing) is False, so rows never ticked are
            ' skipped.
            If CBool(row.Cells(dgChkDoc.Index).Value) = False Then Continue For
            Dim d As DocumentoPendenteCC = TryCast(row.Tag, DocumentoPendenteCC)
            LstDocsSelecionados.Add(New ExternalServices.Domain.DocumentoGeral(d.ExternalIDdoc, d.CodEntidade, d.NomeEntidade, d.NIFEntidade, d.TipoDoc, d.TipoDocExternal, d.Serie, d.Numero, False))
        Next

        DcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(LstDocsSelecionados, DadosAcesso)

        If DcDocsCliente.Count = 0 Then
            If LstDocsSelecionados.Count > 0 Then
                LstResultadosEnvio.Add("Não foi possivel determinar os destinatários de email dos documentos selecionados")
            Else
                LstResultadosEnvio.Add("Não existem documentos selecionados para enviar")
            End If

            Return LstResultadosEnvio
        End If

        Dim LstDocs As List(Of Documento) = DcDocsCliente.SelectMany(Function(x) x.Value).ToList

        Dim LstDocsNaoEnviados = EmailsValidos(LstDocs)

        Return LstDocsNaoEnviados

    End Function

    ''' <summary>
    ''' Only the clicked row's icon is updated after a save; _hashDocsComNotas changes on the next
    ''' CarregaDados.
    ''' </summary>
    Private Sub AbreObservacao(ByVal IdDoc As String, ByVal descrDoc As String, row As DataGridViewRow)
        Dim frmObsInt As New JObservacoesInternas
        frmObsInt.PopulateForm(IdDoc, descrDoc)
        AddHandler frmObsInt.GravouDados, Sub() GravouObs(row)
        frmObsInt.ShowDialog()
    End Sub

    Private Sub GravouObs(row As DataGridViewRow)
        row.Cells(colObs.Index).Value = MyResources.GetIcon(MyResourcesIcons.Notas)
    End Sub

    ''' <summary>
    ''' Filters by date, inclusive on both ends and ignoring time. Code and NIF are prefix-matched
    ''' against the upper-cased filter, and the name is matched case-insensitively by containment.
    ''' An empty filter keeps everything. For example, "ana" keeps a client named "Mariana" but not
    ''' code "an12", since codes are compared as stored.
    ''' </summary>
    Public Sub FiltraPreenche()

        Dim filtro = _FiltroCliente.ToUpper
        Dim ListaFiltrada As List(Of DocumentoPendenteCC)
        ListaFiltrada = _ListaDocs.FindAll(Function(x) x.DataDocumento.Value.Date >= _DataInicioDoc.Date AndAlso
        x.DataDocumento.Value.Date <= _DataFimDoc.Date)

        ListaFiltrada = ListaFiltrada.FindAll(Function(x) x.CodEntidade.StartsWith(filtro) _
                                                 Or x.NIFEntidade.StartsWith(filtro) _
                                                 Or x.NomeEntidade.ToUpper.Contains(filtro))

        ' Keeps documents with no send entry, with zero sends, or with at least as many errors as
        ' sends. For example, 3 sends with 3 errors is kept, but 3 sends with 2 errors is removed.
        If chkNaoEnviadosPorEmail.Checked Then
            Dim hsDocsSemEvento As New HashSet(Of String)
            For Each d In ListaFiltrada
                If DicIdDocDetalheEnvio.ContainsKey(d.ExternalIDdoc) = False Then
                    hsDocsSemEvento.Add(d.ExternalIDdoc)
                End If
            Next
            ' Entries for documents outside the filtered list may be added here; the final FindAll
            ' keeps only documents in the list.
            For Each item In DicIdDocDetalheEnvio
                Dim detalhes = item.Value
                Dim idDoc = item.Key
                If detalhes.NumEnvios = 0 Then
                    hsDocsSemEvento.Add(idDoc)
                    Continue For
                End If
                If detalhes.Erros.Count >= detalhes.NumEnvios Then
                    hsDocsSemEvento.Add(idDoc)
                End If
            Next
            ' When no entry qualifies, the list is emptied.
            ListaFiltrada = ListaFiltrada.FindAll(Function(x) hsDocsSemEvento.Contains(x.ExternalIDdoc))
        End If

        PreencheDG(ListaFiltrada)

    End Sub

    ''' <summary>
    ''' Refreshes the notes hash, the documents for the distinct agenda IDs within the date range,
    ''' the students and the send details. The grid is untouched until FiltraPreenche runs.
    ''' </summary>
    Private Sub CarregaDados()

        Dim apiObservacoes = New APIDocumentoObservacoes(ApplicationHelper.GetCnnStrIdent)
        _hashDocsComNotas = apiObservacoes.GetIdsDocComObservacoes()

        Dim servDocsPendentes As New DocumentosPendentesCCService

        Dim LstIDsagendas As List(Of Integer) = (From x As Agenda In _LstAgenda
                                                 Select x.ID).Distinct.ToList

        _ListaDocs = servDocsPendentes.GetDocumentosAgenda(_DataInicioDoc, _DataFimDoc, LstIDsagendas)
        _ListaDocs = _ListaDocs.OrderBy(Function(x) x.ModifiedOnExternal).ToList

        Dim LstidAlunos = (From x As Agenda In _LstAgenda
                           Select x.IdAluno).Distinct.ToList
        ListaAlunos = AlunosServ.GetAlunos(LstidAlunos, SessionHelper.NIFEscola)

        Dim docService = New Faturacao.Services.FaturacaoService()
        Me.DicIdDocDetalheEnvio = docService.GetDicIdDocDetalhesEnvioEmail

    End Sub

    ''' <summary>
    ''' Applies the header checkbox state to every row currently in the grid, which means only the
    ''' filtered documents.
    ''' </summary>
    Private Sub chkTodos_Click(sender As Object, e As System.EventArgs) Handles chkTodos.Click
        Me.DGDocumentos.Visible = False
        For i = 0 To DGDocumentos.Rows.Count - 1
            Dim row = DGDocumentos.Rows(i)
            row.Cells(dgChkDoc.Index).Value = Me.chkTodos.Checked
        Next
        Me.DGDocumentos.Visible = True
    End Sub

    ''' <summary>
    ''' Returns checked rows that carry a document with a non-empty external ID. Print-all and both
    ''' cancel paths use it.
    ''' </summary>
    Private Function GetDocumentosSelecionados() As List(Of DocumentoPendenteCC)
        Dim LstDocsSelecionados As New List(Of DocumentoPendenteCC)
        For Each row As DataGridViewRow In DGDocumentos.Rows
            If CBool(row.Cells(dgChkDoc.Index).Value) = False Then Continue For
            Dim doc As DocumentoPendenteCC = TryCast(row.Tag, DocumentoPendenteCC)
            If doc Is Nothing Then Continue For
            If String.IsNullOrEmpty(doc.ExternalIDdoc) Then Continue For
            LstDocsSelecionados.Add(doc)
        Next

        Return LstDocsSelecionados
    End Function

    ''' <summary>
    ''' Checks the selection up front, then opens the confirmation window in its print form with
    ''' ConfirmouImprimirTodos as the callback.
    ''' </summary>
    Private Sub BtImprimirTodos_Click(sender As Object, e As System.EventArgs) Handles BtImprimirTodos.Click

        Dim LstDocsSelecionados = GetDocumentosSelecionados()

        If LstDocsSelecionados.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim FormConfirmaImpressao = New JConfirmaEnvioEmail
        FormConfirmaImpressao.PopulateForm(AddressOf ConfirmouImprimirTodos, DcDocsCliente)
        FormConfirmaImpressao.ShowDialog()

    End Sub

    ''' <summary>
    ''' Stores the print options and reads the selection again at confirmation time. The merge runs
    ''' under a progress bar, and ConcluiuImprimirTodos runs when it finishes.
    ''' </summary>
    Private Sub ConfirmouImprimirTodos(ByVal IdVia As Integer, ByVal folhaA5 As Boolean, ByVal comLogotipo As Boolean)
        Me.IdVia = IdVia

        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = comLogotipo

        Me.TodosDocumentos = GetDocumentosSelecionados()

        If TodosDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim pbar As FrmProgressBar
        pbar = New FrmProgressBar(Guid.NewGuid().ToString, "A processar")

        pbar.Run(Sub() Me.ExecutarImprimirTodos(pbar), Sub() ConcluiuImprimirTodos())

        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' The bar starts at a maximum of 2, then becomes document count + 1 and advances once per PDF.
    ''' With 3 documents the maximum is 4, reports go 1, 2, 3, and Finally reports 4. Any missing
    ''' PDF throws and aborts the whole batch, so Pdf stays Nothing.
    ''' </summary>
    Private Sub ExecutarImprimirTodos(ByVal pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgressoTodos = ""
        Me.Pdf = Nothing
        Dim Num As Integer = 2
        pbar.SetMinMaxProgressBar(0, Num)
        pbar.ReportProgress(0)

        Try

            Dim serv As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
            If TodosDocumentos.Count > 0 Then
                Dim LstDocs As New List(Of Documento)
                For Each d In TodosDocumentos
                    Dim doc As New Documento
                    doc.IDdoc = d.ExternalIDdoc
                    doc.TipoDocumento = d.TipoDoc
                    doc.Cliente.NIFFaturacao = d.NIFEntidade
                    LstDocs.Add(doc)
                Next

                Num = LstDocs.Count + 1
                pbar.SetMinMaxProgressBar(0, Num)
                pbar.ReportProgress(0)
                Dim numDoc = 0


                Dim iban = Utils.TextoParaIBAN(DadosAcesso)

                Dim ListaPdfs As New List(Of IO.Stream)

                For Each d In LstDocs
                    Dim errMsg = ""
                    Dim pdfFile = serv.ImprimirDocumentos(d, FormatoA5, ComLogotipo, iban, ConnIdent, IdVia, ApplicationHelper.TaxaEuroMeticais, errMsg)
                    If pdfFile Is Nothing Then
                        Throw New Exception("O ocorreu um erro ao imprimir. A impressão será cancelada, por favor tente novamente.")
                    End If

                    Dim Ms As IO.Stream = New IO.MemoryStream(pdfFile)
                    ListaPdfs.Add(Ms)
                    numDoc += 1
                    pbar.ReportProgress(numDoc)

                Next

                If ListaPdfs.Count > 0 Then
                    ' The collected streams are merged into one PDF, which becomes the single
                    ' download.
                    Me.Pdf = Utils.JuntarVariosPDFsNumSo(ListaPdfs)
                End If
            End If


        Catch ex As Exception
            _ErroBarraProgressoTodos = ex.Message
        Finally
            ' Also runs on error, so the bar always reaches its current maximum.
            pbar.ReportProgress(Num)
        End Try
    End Sub

    ''' <summary>
    ''' Shows any error first. With no merged PDF it warns and stops; otherwise it downloads
    ''' "Documentos.pdf".
    ''' </summary>
    Private Sub ConcluiuImprimirTodos()
        If _ErroBarraProgressoTodos <> "" Then
            Dim FrmAvisos As New JAvisos
            FrmAvisos.PopulateForm(New List(Of String) From {_ErroBarraProgressoTodos})
            FrmAvisos.ShowDialog()
        End If

        If Me.Pdf Is Nothing Then
            MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If
        Dim nomeFicheiro = "Documentos.pdf"
        Me.SendFile(Me.Pdf, nomeFicheiro, MilaLia.Core.Shared.DownloadContentType.Pdf)
    End Sub

    ''' <summary>
    ''' Confirmation callback that receives the document as Object. It refuses to run while agenda
    ''' documents are being generated. On successful cancellation in the web service, it writes a
    ''' FacLog entry and updates the local record, then reloads. Every attempt is logged as
    ''' "msgErro:erroBD", for example "Doc. Anulado:" on full success.
    ''' </summary>
    Private Sub AnularNotaLancamento(ByVal obj As Object)

        Dim servLog As FacLogService = New FacLogService(ApplicationHelper.CnnIdent)

        Dim doc As DocumentoPendenteCC = TryCast(obj, DocumentoPendenteCC)
        If doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If

        'Anular documento em IP
        Dim servDocsPendentes As New DocumentosPendentesCCService

        If ApplicationHelper.EstaAGerarDocumentoAgenda = True Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If


        Dim serv As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim msgErro As String = ""
        Dim res = serv.AnulaNotaLancamento(doc.ExternalIDdoc, msgErro)
        Dim erroBD As String = ""
        ' True when the school does not use UsaInovarSIGE; passed to AnulaDocumento to choose
        ' whether the row is deleted from the table.
        Dim ApagaDaTabela As Boolean = Not Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)

        If res = True Then
            msgErro = "Doc. Anulado"

            Dim log As New Faturacao.ExternalServices.Domain.FacLog
            Dim txtLog = String.Format("Foi apagada a nota de lançamento FAC/RGC {0} - Nome cliente {1} NIF {2} - valor: {3}", doc.GetDescricaoDoc, doc.NomeEntidade, doc.NIFEntidade, doc.ValorTotal)
            log.log = txtLog
            log.FKUtilizador = SessionHelper.PKUtilizador
            servLog.GravaLog(log)

            Dim ok = servDocsPendentes.AnulaDocumento(doc.ExternalIDdoc, ApagaDaTabela, _Utilizador)
            If ok = False Then
                erroBD = "O Documento foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                MyMsg.W(erroBD)
            End If

            CarregaDados()
            FiltraPreenche()
        Else

            MyMsg.W(msgErro)
        End If
        Dim servLogs = New LogsService
        Dim Documento As New Documento

        Documento.IDdoc = doc.ExternalIDdoc
        Documento.Numero = doc.Numero
        Documento.TipoDocumento = doc.TipoDoc
        Documento.Serie = doc.Serie
        servLogs.GravaLogAnularDocumento(Documento, Me.IDUtilizador, "JGestaoDocumentos ()=> AnularNotaLancamento", msgErro + ":" + erroBD, _Utilizador)
    End Sub

    ''' <summary>
    ''' Inovar users and user key 5 always see the cancel button. For others without configured
    ''' permissions, the method exits and leaves the button's existing visibility. Otherwise the
    ''' fac_notasDeLancamento permission decides, with administrator or services users also allowed.
    ''' </summary>
    Public Sub ConfiguraPermissoes() Implements ISecure.ConfiguraPermissoes
        Dim pkUtilizador As Int32 = SessionHelper.PKUtilizador

        If SessionHelper.TipoUtilizadorInovar = True OrElse pkUtilizador = 5 Then
            Me.btnAnular.Visible = True
        Else

            If ApplicationHelper.TemPermissoesConfiguradas() = False Then
                Exit Sub
            End If

            Dim perSrv = New PermissoesService(ApplicationHelper.GetCnnStrIdent, ApplicationHelper.CnnUtilizadores)

            Dim PermissoesUtilizador As FuncionarioPermissoes = perSrv.GetFuncionarioConfiguracoes(pkUtilizador)

            Dim perm = (From x In PermissoesUtilizador.Permissoes
                        Where x.Funcionalidade = TipoFuncionalidade.fac_notasDeLancamento).FirstOrDefault
            Dim permitido As Boolean = False

            If perm IsNot Nothing Then
                permitido = perm.Permite
            End If

            ' The If yields False only when the user is not permitted, not an administrator and
            ' not Inovar. The services user type then overrides it with True.
            Me.btnAnular.Visible = If(permitido = False AndAlso SessionHelper.TipoUtilizadorProgramaAdministrador = False AndAlso Not SessionHelper.TipoUtilizadorInovar, False, True) OrElse SessionHelper.TipoUtilizadorServicos

        End If


    End Sub

    ''' <summary>
    ''' Acts on the current row, not on the checkboxes. Types returned for DocomVA are refused
    ''' before the user is asked to confirm.
    ''' </summary>
    Private Sub btnAnular_Click(sender As Object, e As System.EventArgs) Handles btnAnular.Click

        Dim row = DGDocumentos.CurrentRow
        If row Is Nothing Then
            MyMsg.W("Indique o Documento que pretende Anular")
            Exit Sub
        End If
        Dim doc As DocumentoPendenteCC = TryCast(row.Tag, DocumentoPendenteCC)
        If doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If

        Dim tiposAnular = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.DocomVA})

        If tiposAnular.Contains(doc.TipoDoc) Then
            MyMsg.W("O documento do tipo " + doc.TipoDoc + " é um documento gerado automáticamente pelo sistema e não pode ser anulado")
            Exit Sub
        End If

        MyMsg.YN("Deseja Anular o documento " + doc.GetDescricaoDoc + " ?", AddressOf AnularNotaLancamento, doc)


    End Sub


    ''' <summary>
    ''' A single DocomVA-type document among the checked ones blocks the whole batch.
    ''' </summary>
    Private Sub btAnularSelecionados_Click(sender As Object, e As EventArgs) Handles btAnularSelecionados.Click

        Dim LstDocsSelecionados = GetDocumentosSelecionados()
        If LstDocsSelecionados.Count = 0 Then
            MyMsg.W("Indique os documentos que pretende anular")
            Exit Sub
        End If

        Dim tiposAnular = DadosAcesso.GetTiposDocs(New List(Of ExternalServices.TipoDoc) From {ExternalServices.TipoDoc.DocomVA})

        If LstDocsSelecionados.Exists(Function(x) tiposAnular.Contains(x.TipoDoc)) = True Then
            MyMsg.W("Existem documentos selecionados do tipo valor ex excesso. O documento deste tipo é um documento gerado automáticamente pelo sistema e não pode ser anulado")
            Exit Sub
        End If

        MyMsg.YN("Deseja Anular o documentos selecionados?", AddressOf AnularNotaLancamentoSel, LstDocsSelecionados)


    End Sub

    ''' <summary>
    ''' Copies the list and current user into fields, because the background run reads them. The
    ''' delete-from-table flag is computed here, before the run starts.
    ''' </summary>
    Private Sub AnularNotaLancamentoSel(ByVal obj As Object)

        Dim LstDocsSelecionados As List(Of DocumentoPendenteCC) = TryCast(obj, List(Of DocumentoPendenteCC))
        If LstDocsSelecionados Is Nothing Then
            MyMsg.W("Não é possivel Anular o(s) Documento(s).")
            Exit Sub
        End If

        If ApplicationHelper.EstaAGerarDocumentoAgenda = True Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If


        _LstDocsSelecionados = LstDocsSelecionados
        _IdUtiliz = SessionHelper.PKUtilizador
        _Utilizador = Utils.DaNomeUtilizador

        Dim ApagarDaTabela As Boolean = Not Faturacao.Services.FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        Dim pbar As FrmProgressBar
        pbar = New FrmProgressBar(Guid.NewGuid().ToString, "A processar")
        pbar.Run(Sub() Me.ExecutarAnularNotaLancamentoSel(ApagarDaTabela, pbar), Sub() ConcluiuAnularSelecionados())
        pbar.ShowDialog()

    End Sub

    ''' <summary>
    ''' State shared between AnularNotaLancamentoSel, its background run and
    ''' ConcluiuAnularSelecionados.
    ''' </summary>
    Private _LstDocsSelecionados As New List(Of DocumentoPendenteCC)
    Private _LstResultados As New List(Of String)
    Private _IdUtiliz As Int32
    ''' <summary>
    ''' For each document, it cancels in the web service, then updates the local record and writes a
    ''' cancel log. Unlike single cancel, no FacLog entry is written. Per-document failures are
    ''' collected in _LstResultados. An exception stops the remaining documents and keeps its full
    ''' text.
    ''' </summary>
    Private Sub ExecutarAnularNotaLancamentoSel(ByVal apagarDaTabela As Boolean, ByVal pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgressoTodos = ""
        Dim Num As Integer = _LstDocsSelecionados.Count + 1
        pbar.SetMinMaxProgressBar(0, Num)
        pbar.ReportProgress(0)

        _LstResultados = New List(Of String)
        Try

            Dim serv As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
            Dim servDocs As New DocumentosPendentesCCService
            Dim servLog As New LogsService

            Dim numDoc = 0
            For Each dSelecionado In _LstDocsSelecionados

                Dim msgErro As String = ""
                Dim res = serv.AnulaNotaLancamento(dSelecionado.ExternalIDdoc, msgErro)
                Dim erroBD As String = ""

                If res = True Then
                    msgErro = "Doc. Anulado"
                    Dim ok = servDocs.AnulaDocumento(dSelecionado.ExternalIDdoc, apagarDaTabela, _Utilizador)
                    If ok = False Then
                        erroBD = "O Documento " + dSelecionado.GetDescricaoDoc +
                        " foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                        _LstResultados.Add(erroBD)
                    End If
                Else
                    _LstResultados.Add(dSelecionado.GetDescricaoDoc + " - " + msgErro)
                End If

                Dim Documento As New Faturacao.ExternalServices.Domain.Documento
                Documento.IDdoc = dSelecionado.ExternalIDdoc
                Documento.Numero = dSelecionado.Numero
                Documento.TipoDocumento = dSelecionado.TipoDoc
                Documento.Serie = dSelecionado.Serie
                servLog.GravaLogAnularDocumento(Documento, Me.IDUtilizador, "JGestaoDocumentos ()=> AnularNotaLancamento", msgErro + ":" + erroBD, _Utilizador)


                numDoc += 1
                pbar.ReportProgress(numDoc)
            Next
        Catch ex As Exception
            _ErroBarraProgressoTodos = ex.ToString
        Finally
            pbar.ReportProgress(Num)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the exception and the per-document results separately, then always reloads, because
    ''' some documents may already be cancelled.
    ''' </summary>
    Private Sub ConcluiuAnularSelecionados()
        If _ErroBarraProgressoTodos <> "" Then
            Dim FrmAvisos As New JAvisos
            FrmAvisos.PopulateForm(New List(Of String) From {_ErroBarraProgressoTodos})
            FrmAvisos.ShowDialog()
        End If

        If _LstResultados.Count > 0 Then
            Dim frmAviso = New JAvisos
            frmAviso.PopulateForm(_LstResultados)
            frmAviso.ShowDialog()
        End If

        CarregaDados()
        FiltraPreenche()
    End Sub

    ''' <summary>
    ''' Refilters only when the checkbox has focus, so changes not made through the focused control
    ''' do not trigger a grid rebuild.
    ''' </summary>
    Private Sub chkNaoEnviadosPorEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkNaoEnviadosPorEmail.CheckedChanged
        If chkNaoEnviadosPorEmail.Focused = False Then Exit Sub
        FiltraPreenche()
    End Sub
End Class
