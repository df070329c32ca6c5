' Lists the credit notes of a given set of agenda entries for a date range, and lets the user
' filter them, print one or many, email them, add internal notes and cancel them. PopulateForm
' must run first: it stores the filters and access data, sets permissions, loads data through
' CarregaDados, then shows it through FiltraPreenche and PreencheDG. Each grid row's Tag holds its
' DocumentoDeVenda, and the click, selection and cancel handlers read it back from there. Emailing
' runs PreencheDadosEnvio to build DcDocsCliente, then a confirmation dialog, then a background
' task whose completion handler shows results. Bulk printing merges the PDFs on a progress form,
' and sending or cancelling runs CarregaDados and FiltraPreenche again so the grid reflects the
' new state.
Imports System.Drawing
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.Logs
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms

''' <summary>
''' ISecure requires ConfiguraPermissoes, which PopulateForm calls before any data is loaded, so the
''' cancel button's visibility is settled before rows appear.
''' </summary>
Public Class ConsultaNotasCredito
    Implements ISecure


    ''' <summary>
    ''' Access configuration received in PopulateForm and handed to every web-service call here
    ''' (printing, cancelling, contact lookup, loading). It is Nothing until PopulateForm runs.
    ''' </summary>
    Private DadosAcesso As AcessoServico
    Private _LstAgenda As List(Of Agenda)
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel)


    ''' <summary>
    ''' Rebuilt by PreencheDadosEnvio from the checked rows, with one list of Documento per key. It
    ''' may then be pruned by EnviarEmailComOuSemErros before the background send reads it.
    ''' </summary>
    Private DcDocsCliente As New Dictionary(Of String, List(Of Documento))
    ''' <summary>
    ''' Written by the background send and read by ConcluiuEnvioEmails. An empty string means no
    ''' error was recorded.
    ''' </summary>
    Private ErroBarraProgresso As String = ""
    ''' <summary>
    ''' Full set loaded by CarregaDados, ordered by ModifiedOnExternal. FiltraPreenche only filters
    ''' copies of it, so changing the text filter does not reload from the service.
    ''' </summary>
    Dim _ListaDocs As New List(Of DocumentoDeVenda)
    Dim ListaAlunos As New List(Of DadosAluno)
    Private AlunosServ As New Services.AlunosService

    Private ApiAgenda As AgendaService
    Private _NIFEscola As String = ""
    Private dadosEmail As DadosEmailAlunos
    Private _FiltroCliente As String = ""

    'TaxaCambio
    Dim taxaCambio As Double

#Region "   Imprimir Todos"

    ''' <summary>
    ''' Bulk-print state shared between ExecutarImprimirTodos and ConcluiuImprimirTodos. Pdf left as
    ''' Nothing signals that no merged file was produced.
    ''' </summary>
    Private _ErroBarraProgressoTodos As String = ""
    Private TodosDocumentos As New List(Of DocumentoDeVenda)
    Private Pdf As Byte()
#End Region

#Region "   Enviar para Email"
    ''' <summary>
    ''' Set to "Nif" or "Entidade" in SetDataAndCallProgressBar, depending on how the school
    ''' identifies clients.
    ''' </summary>
    Private Ent As String = "NIF"
    Private IDUtilizador As String
    ''' <summary>
    ''' Replaced on every email run with the logs returned by the service. A non-empty list makes
    ''' ConcluiuEnvioEmails show it and reload the data.
    ''' </summary>
    Private DadosLog As New List(Of Logs.Models.GenericLog(Of Logs.Models.EnvioDeEmail))
    Private ConnIdent As String
#End Region

    ''' <summary>
    ''' Keyed by ExternalIDdoc and reloaded by CarregaDados. It drives the "Sim" email column, its
    ''' colour and tooltip, and the not-sent filter.
    ''' </summary>
    Private DicIdDocDetalheEnvio As New Dictionary(Of String, DetalhesEnvioDocEmail)

    Private _DataInicioDoc As Date
    Private _DataFimDoc As Date
    Private _Utilizador As String = ""

    ''' <summary>
    ''' IDs of documents that have internal observations. PreencheDG uses it to pick the highlighted
    ''' notes icon.
    ''' </summary>
    Private _hashDocsComNotas As New HashSet(Of String)


    ''' <summary>
    ''' Created per email run and passed into DocumentosService.ExecutarEnvioEmails along with the
    ''' other send options.
    ''' </summary>
    Private TaskEmail As TaskService

#Region "   Parametros envio emails"

    Private PopupMsgProgress As JMensagemProgess

    ''' <summary>
    ''' Defaults for the email subject and body. SetDataAndCallProgressBar replaces each one only
    ''' with a non-empty value.
    ''' </summary>
    Dim AssuntoEnvio As String = "Envio de Documentos"
    Dim MensagemEnvio As String = ""
    Dim EmailDe As String = ""

#End Region


    ''' <summary>
    ''' Order matters: the dates, agenda list and DadosAcesso must be stored before CarregaDados,
    ''' because it queries with them. CarregaDados must finish before FiltraPreenche, which only
    ''' filters what was loaded.
    ''' </summary>
    Public Sub PopulateForm(Acesso As AcessoServico, LstAgenda As List(Of Agenda), DcResponsaveis As Dictionary(Of Integer, Responsavel), FiltroCliente As String, DataInicioFiltro As Date, DataFimFiltro As Date)

        _NIFEscola = SessionHelper.NIFEscola
        _LstAgenda = LstAgenda

        _DataInicioDoc = DataInicioFiltro
        _DataFimDoc = DataFimFiltro



        Me._FiltroCliente = FiltroCliente


        Me.DcResponsaveis = DcResponsaveis


        DadosAcesso = Acesso


        ' Rate captured once here for the background email send. Imprimir reads it again before
        ' each single print, while bulk printing reads ApplicationHelper directly.
        taxaCambio = ApplicationHelper.TaxaEuroMeticais


        ApiAgenda = New AgendaService()

        ConnIdent = ApplicationHelper.CnnIdent()

        ConfiguraPermissoes()

        SetDadosEmail()

        AlteraNomesControlos()

        CarregaDados()

        FiltraPreenche()


        BtImprimirTodos.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimirTodos.Text = ""

        ' Kept for the log calls made during sending and cancelling.
        IDUtilizador = SessionHelper.PKUtilizador.ToString()
        _Utilizador = Utils.DaNomeUtilizador
    End Sub

    Public Sub SetDadosEmail()
        Me.dadosEmail = SessionHelper.DadosEmailAlunos
    End Sub
    ''' <summary>
    ''' Only refilters the documents already loaded. Because CarregaDados is not called, dates
    ''' outside the range used at the last load bring in no new documents.
    ''' </summary>
    Public Sub RefrescaDadosRelatorioFiltros(FiltroCliente As String, DataInicioFiltro As Date, DataFimFiltro As Date)
        _FiltroCliente = FiltroCliente

        _DataInicioDoc = DataInicioFiltro
        _DataFimDoc = DataFimFiltro

        FiltraPreenche()
    End Sub

    ''' <summary>
    ''' The NIF column header text depends on how the school identifies its entities.
    ''' </summary>
    Private Sub AlteraNomesControlos()
        Dim TxtNif As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtNIF.HeaderText = TxtNif
    End Sub

    ''' <summary>
    ''' Greys out and strikes through a cancelled document's row, and adds a tooltip on the document
    ''' cell.
    ''' </summary>
    Private Sub MarcarLinhaComoAnulada(dr As DataGridViewRow)
        dr.DefaultCellStyle.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!, Drawing.FontStyle.Strikeout, Drawing.GraphicsUnit.Point, CType(0, Byte))
        dr.Cells(Me.dgtDoc.Index).ToolTipText = "Documento anulado"
        dr.DefaultCellStyle.BackColor = Color.FromArgb(204, 204, 204)
    End Sub

    ''' <summary>
    ''' Clears the grid and rebuilds one row per document, in list order. The row Tag is what the
    ''' handlers later read, so every row must carry its document.
    ''' </summary>
    Private Sub PreencheDG(Lista As List(Of DocumentoDeVenda))

        dgImgImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        Dim IMGNotas As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Importar)
        Dim IMGNotasRosa As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Notas)

        DGDocumentos.Rows.Clear()

        For Each Doc In Lista
            ' The entity column shows the client code when the school identifies clients by code
            ' or process number, and the NIF otherwise.
            Dim Entidade As String = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola), Doc.CodEntidade, Doc.NIFEntidade) '   nif ou num processo

            Dim idxrow As Integer = 0

            Dim TextoEnvioDoc = ""
            Dim TextoTips = ""
            Dim corEnviado As Color = Color.Green
            ' Documents with no send details show a blank email cell. Documents with details show
            ' "Sim", in red when TemErros is set, with a tooltip giving the send and error counts.
            If DicIdDocDetalheEnvio.ContainsKey(Doc.ExternalIDdoc) Then
                Dim detalheEnvio As DetalhesEnvioDocEmail = DicIdDocDetalheEnvio(Doc.ExternalIDdoc)
                TextoEnvioDoc = "Sim"
                If detalheEnvio.TemErros Then
                    corEnviado = Color.Red
                End If
                TextoTips = String.Format("Nº de envios: {0}, Nº de Erros {1}", detalheEnvio.NumEnvios, detalheEnvio.Erros.Count)
            End If

            ' The values must follow the designer's column order: description, date, name, entity,
            ' cancelled, email sent, value with currency. The returned index locates the new row.
            idxrow = Me.DGDocumentos.Rows.Add(Doc.GetDescricaoDoc(), Doc.DataDocumento.Value.ToString("dd-MM-yyyy"), Doc.NomeEntidade, Entidade, Doc.Anulado, TextoEnvioDoc, Doc.ValorTotal.ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))

            Dim row = DGDocumentos.Rows(idxrow)
            row.Cells(Me.dgImgImprimir.Index).ToolTipText = "Imprimir Nota de Crédito"
            row.Cells(Me.colObs.Index).ToolTipText = "Adicionar / ver observações internas"

            row.Tag = Doc

            row.Cells(Me.dgtEmailEnviado.Index).Style.ForeColor = corEnviado
            row.Cells(Me.dgtEmailEnviado.Index).ToolTipText = TextoTips

            ' Documents listed in _hashDocsComNotas get the notes icon, and all others get the
            ' import icon.
            If Not _hashDocsComNotas.Contains(Doc.ExternalIDdoc) Then
                row.Cells(Me.colObs.Index).Value = IMGNotas
            Else
                '   imagem a rosa
                row.Cells(Me.colObs.Index).Value = IMGNotasRosa
            End If

            If Doc.Anulado Then
                MarcarLinhaComoAnulada(Me.DGDocumentos.Rows(idxrow))

            End If
        Next

        ' The total covers every document passed in, cancelled ones included. Each value goes
        ' through Utils.Arredonda with 2 before summing, so the total is the sum of the per-row
        ' results.
        Me.txtTotal.Text = Lista.Sum(Function(x) Utils.Arredonda(x.ValorTotal, 2)).ToString("0.00") + " " + ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub


    ''' <summary>
    ''' Sends one PDF to one address and reports the outcome in a message. It returns True only when
    ''' Utils.EnviaEmail returns an empty error string.
    ''' </summary>
    Private Function EnviaEmailIndividual(IdDoc As String, Doc As Byte(), EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String) As Boolean
        Dim srvServices As New EmailService(dadosEmail)

        Dim erroEnvio As String = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Dim EnviouEmail As Boolean = False
        If erroEnvio = "" Then
            MyMsg.W("Email Enviado")
            EnviouEmail = True
        Else
            MyMsg.W("Erro ao enviar E-Mail: " + EmailPara + System.Environment.NewLine + erroEnvio)
            EnviouEmail = False
        End If
        ' A log entry is written only when the document is found in _ListaDocs. Either outcome is
        ' logged, and the status text follows the error string.
        Dim mydoc = _ListaDocs.Find(Function(x) x.ExternalIDdoc = IdDoc)
        If mydoc IsNot Nothing Then

            Dim EstadoEnvio As String = If(erroEnvio = "", "Enviado", "Não Enviado")

            Dim Emaildoc As New Logs.Models.EnvioDeEmail.DocsEmail With {.IDDoc = IdDoc, .NumDoc = mydoc.Numero}

            Dim LstDocs As New List(Of Logs.Models.EnvioDeEmail.DocsEmail)
            LstDocs.Add(Emaildoc)

            Dim Srv As New LogsService
            Dim log = Srv.GravaLogEnvioDocumentoEmail(LstDocs, EmailPara, EstadoEnvio, mydoc.NIFEntidade, mydoc.NomeEntidade, erroEnvio, IDUtilizador, "ConsultaNotasCredito ()=> EnviaEmailIndividual", _Utilizador)

        End If
        Return EnviouEmail
    End Function


    ''' <summary>
    ''' Show is non-modal, so the popup stays open while the task runs. ConcluiuEnvioEmails closes
    ''' it.
    ''' </summary>
    Private Sub AbreJanelaProgress(NomeTarefa As String)
        PopupMsgProgress = New JMensagemProgess()
        PopupMsgProgress.Text = "Envio de Emails"

        PopupMsgProgress.PopulateForm("A processar o envio de E-mails", NomeTarefa)
        PopupMsgProgress.Show()
    End Sub


    ''' <summary>
    ''' Runs on the TaskService worker and reads the fields set by SetDataAndCallProgressBar.
    ''' Finally makes sure SetAsyncTaskAsFinished is reached after both success and an exception.
    ''' </summary>
    Private Sub ExecutarEnvioEmails()
        ErroBarraProgresso = ""
        DadosLog = New List(Of Logs.Models.GenericLog(Of Logs.Models.EnvioDeEmail))

        Dim LogErros As New List(Of String)

        Try


            Dim srv As New DocumentosService()

            Dim result = srv.ExecutarEnvioEmails(Me.DadosAcesso, FormatoA5, ComLogotipo, Me.ConnIdent, IdVia, EmailDe, AssuntoEnvio, MensagemEnvio, dadosEmail, DcDocsCliente, IDUtilizador, _Utilizador, "JGestaoDocumentos ()=> ExecutarEnvioEmails", taxaCambio, TaskEmail)

            LogErros = result.Erros
            DadosLog = result.LogEmail

            'apanha as mensagens de erro
            If LogErros.Count > 0 Then
                ' Several errors become one newline-separated string, shown as a single entry in
                ' JAvisos.
                ErroBarraProgresso = String.Join(vbNewLine, LogErros)
            End If
        Catch ex As Exception
            ' The full exception text, including the stack trace, is what the user sees.
            ErroBarraProgresso = ex.ToString()

        Finally
            Me.SetAsyncTaskAsFinished()
        End Try

    End Sub


    ''' <summary>
    ''' Completion handler: closes the progress popup, shows any error, and shows the send logs. It
    ''' reloads and refilters only when logs exist.
    ''' </summary>
    Private Sub ConcluiuEnvioEmails()
        If Me.PopupMsgProgress IsNot Nothing Then
            Me.PopupMsgProgress.Close()
            PopupMsgProgress.Dispose()
        End If

        If ErroBarraProgresso <> "" Then
            Dim MostraErros As New JAvisos
            MostraErros.PopulateForm(New List(Of String) From {ErroBarraProgresso})
            MostraErros.ShowDialog()
        End If

        If DadosLog.Any Then
            Dim MostraLogs As New JMostraLogsEmails
            MostraLogs.PopulateForm(DadosLog)
            MostraLogs.ShowDialog()

            CarregaDados()

            FiltraPreenche()
        End If
    End Sub

    Private Function EmailsValidos(LstDocs As List(Of Documento)) As List(Of String)
        Return Utils.EmailsValidos(LstDocs, _NIFEscola)
    End Function

    ''' <summary>
    ''' The date test compares date parts only and is inclusive at both ends. DataDocumento must
    ''' have a value, because .Value is read for each document.
    ''' </summary>
    Public Sub FiltraPreenche()

        Dim FiltroTexto As String = _FiltroCliente.ToUpper

        Dim List As List(Of DocumentoDeVenda) = _ListaDocs.FindAll(Function(x) x.DataDocumento.Value.Date >= _DataInicioDoc AndAlso x.DataDocumento.Value.Date <= _DataFimDoc)


        ' The filter text is uppercased. Only the name is uppercased too, so NIF and code match
        ' only by their exact case: filter "ab" becomes "AB", which matches the name "Abel" but
        ' not the code "ab12". Or evaluates all three prefixes for each document.
        List = List.FindAll(Function(x) x.NIFEntidade.StartsWith(FiltroTexto) Or x.CodEntidade.StartsWith(FiltroTexto) Or x.NomeEntidade.ToUpper().StartsWith(FiltroTexto))

        ' A document counts as not sent when it has no send details, when NumEnvios is 0, or when
        ' its error count reaches its send count. With 3 sends and 3 errors it counts as not sent;
        ' with 3 sends and 2 errors it counts as sent.
        If Me.chkNaoEnviadosPorEmail.Checked Then

            Dim docsNaoEnviados = New HashSet(Of String)
            For Each row In List
                If Not DicIdDocDetalheEnvio.ContainsKey(row.ExternalIDdoc) Then
                    docsNaoEnviados.Add(row.ExternalIDdoc)
                End If
            Next

            ' This loop also adds IDs outside the filtered list, but the FindAll below keeps only
            ' documents already in List, so those extra IDs have no effect.
            For Each kvp In DicIdDocDetalheEnvio
                Dim DetalheDoc = kvp.Value
                Dim IdDoc = kvp.Key
                If DetalheDoc.NumEnvios = 0 Then
                    '   deu erro no broker d servicos
                    docsNaoEnviados.Add(IdDoc)
                ElseIf DetalheDoc.Erros.Count >= DetalheDoc.NumEnvios Then
                    docsNaoEnviados.Add(IdDoc)
                End If
            Next

            List = List.FindAll(Function(x) docsNaoEnviados.Contains(x.ExternalIDdoc))

        End If

        PreencheDG(List)
    End Sub

    ''' <summary>
    ''' Any click on a data row enables or disables cancelling according to that row's document.
    ''' Image columns then dispatch to printing or to internal notes.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellContentClick

        If e.RowIndex < 0 Then
            Return
        End If

        Dim dg1 = CType(sender, DataGridView)

        Dim row = DGDocumentos.Rows(e.RowIndex)

        Dim Doc As DocumentoDeVenda = TryCast(row.Tag, DocumentoDeVenda)
        If Doc Is Nothing Then Return

        btnAnular.Enabled = Not Doc.Anulado

        If TypeOf dg1.Columns(e.ColumnIndex) Is DataGridViewImageColumn Then
            If e.RowIndex < 0 Then
                Return
            Else

                Dim ColunaImprimir As Integer = Me.dgImgImprimir.Index
                Dim ColunaObs As Integer = Me.colObs.Index
                If e.ColumnIndex = ColunaImprimir Then
                    Imprimir(Doc)
                ElseIf e.ColumnIndex = ColunaObs Then
                    AbreObservacao(Doc.ExternalIDdoc, Doc.GetDescricaoDoc(), row)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' The GravouDados handler is attached before ShowDialog, so a save made inside the dialog
    ''' updates this row's icon.
    ''' </summary>
    Private Sub AbreObservacao(IdDoc As String, descrDoc As String, row As DataGridViewRow)
        Dim frm As New JObservacoesInternas
        frm.PopulateForm(IdDoc, descrDoc)
        AddHandler frm.GravouDados, Sub() GravouObs(row)
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Only the cell changes. _hashDocsComNotas keeps its old contents, so refiltering before the
    ''' next CarregaDados shows the earlier icon again.
    ''' </summary>
    Private Sub GravouObs(row As DataGridViewRow)
        row.Cells(Me.colObs.Index).Value = MyResources.GetIcon(MyResourcesIcons.Notas)
    End Sub

    ''' <summary>
    ''' Builds a one-item list for the print-options form. That form's Imprimiu event calls
    ''' ConfirmouImprimir with the choices the user made.
    ''' </summary>
    Private Sub Imprimir(Nc As DocumentoDeVenda)
        Dim frm As New JOcoesImpressao

        Dim LstDocs As New List(Of InfoDocGerado)


        Dim NovoDoc As New InfoDocGerado()
        NovoDoc.IDdoc = Nc.ExternalIDdoc
        NovoDoc.TipoDoc = Nc.TipoDoc
        NovoDoc.Numero = Nc.Numero
        NovoDoc.Serie = Nc.Serie
        NovoDoc.NifEntidade = Nc.NIFEntidade
        NovoDoc.CodigoEntidade = Nc.CodEntidade
        LstDocs.Add(NovoDoc)

        taxaCambio = ApplicationHelper.TaxaEuroMeticais

        frm.PopulateForm(Nc.ExternalIDdoc, LstDocs)
        AddHandler frm.Imprimiu, AddressOf Me.ConfirmouImprimir

        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Prints through the web service and offers the PDF as a download. If email was chosen, it
    ''' sends the same bytes to each address in order, then reloads so the email column shows the
    ''' new send.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)

        Dim srvDocs As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim Doc As New Documento
        Doc.IDdoc = IdDoc
        Doc.TipoDocumento = TipoDoc
        Doc.Cliente.NIFFaturacao = NIF
        Dim IbanStr = Utils.TextoParaIBAN(Me.DadosAcesso)
        Dim msgErro = ""
        Dim bytes As Byte() = srvDocs.ImprimirDocumentos(Doc, PapelA5, ComLogotipo, IbanStr, ConnIdent, IdVia, taxaCambio, msgErro)
        ' A Nothing result means printing failed, and msgErro is included in the message.
        If bytes Is Nothing Then
            MyMsg.W("Erro ao imprimir Nota de Crédito. Por favor aguarde uns segundos e tente novamente. Erro: " & msgErro)
        Else
            Dim Nome As String = "NotaCredito.pdf"
            Me.SendFile(bytes, Nome, MilaLia.Core.Shared.DownloadContentType.Pdf)
            If bytes IsNot Nothing Then
                If EnviarEmail Then
                    For Each EmailPara In LstEmailPara
                        Dim Enviou As Boolean = EnviaEmailIndividual(IdDoc, bytes, EmailDe, EmailPara, Assunto, Mensagem)

                        If Not Enviou Then
                            ' A failed send stops the loop, so later addresses get nothing. The
                            ' failure was already shown by EnviaEmailIndividual.
                            Exit For
                        End If
                    Next

                    CarregaDados()

                    FiltraPreenche()

                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Print and send options shared with the background work. They are set either by
    ''' SetDataAndCallProgressBar or by ConfirmouImprimirTodos.
    ''' </summary>
    Private FormatoA5 As Boolean
    Private ComLogotipo As Boolean
    Private IdVia As Integer

    ''' <summary>
    ''' Callback from JConfirmaEnvioEmail. It stores the chosen options for ExecutarEnvioEmails,
    ''' then starts the send under a fixed task name.
    ''' </summary>
    Private Sub SetDataAndCallProgressBar(emailDe As String, assunto As String, message As String, idVia As Integer, folhaA5 As Boolean, comLogotipo As Boolean)


        IDUtilizador = SessionHelper.PKUtilizador.ToString()
        Me.IdVia = idVia
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = comLogotipo
        Me.EmailDe = emailDe
        ' An empty subject or message keeps the previous value. At first that is "Envio de
        ' Documentos" for the subject and an empty body.
        If assunto <> "" Then
            Me.AssuntoEnvio = assunto
        End If
        If message <> "" Then
            Me.MensagemEnvio = message
        End If
        _NIFEscola = SessionHelper.NIFEscola

        Me.Ent = "Nif"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then Me.Ent = "Entidade"

        Dim nomeTarefa = "EnviarDocumentosEmailNC"
        ' Only one task with this name may run at a time, so a second request is refused with a
        ' message. The progress popup opens only after RunTask is called.
        If TaskService.IsRunning(nomeTarefa) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
        Else
            TaskEmail = New TaskService()

            TaskEmail.RunTask(nomeTarefa, AddressOf Me.ExecutarEnvioEmails, AddressOf Me.ConcluiuEnvioEmails, Nothing)
            Me.AbreJanelaProgress(nomeTarefa)
        End If
    End Sub

    ''' <summary>
    ''' Duplicate errors are removed first. With no recipients at all the errors are only shown;
    ''' otherwise the user may confirm sending to the remaining valid recipients.
    ''' </summary>
    Private Sub btEnviarEmail_Click(sender As Object, e As EventArgs) Handles btEnviarEmail.Click

        Dim LsErros = PreencheDadosEnvio()
        LsErros = LsErros.Distinct.ToList

        If LsErros.Count > 0 Then

            If DcDocsCliente.Count = 0 Then
                'Emails invalidos
                MyMsg.W(String.Join(vbCrLf, LsErros), "Erros")
            Else
                Dim Msg As String = "Existe(m) e-mail(s) inválido(s) ou em falta. Verifique o(s) e-mail(s) do(s) destinatário(s) do(s) documento(s) selecionado(s)."
                MyMsg.YN(Msg + vbCrLf + "Pretende enviar para os restantes?", "Erros de Email",
                         Sub() EnviarEmailComOuSemErros(True))
            End If
        Else
            EnviarEmailComOuSemErros(False)
        End If
    End Sub

    ''' <summary>
    ''' With comErros, empty addresses are stripped, then documents whose Cliente.Email is empty are
    ''' dropped, then keys left with no documents are dropped. It stops if nothing remains, and
    ''' otherwise opens the confirmation dialog with defaults from the configuration.
    ''' </summary>
    Public Sub EnviarEmailComOuSemErros(comErros As Boolean)

        If comErros Then
            'remove operandos invalidos
            Dim listaClientesSemEmailValido = New List(Of String)
            For Each key In DcDocsCliente.Keys
                Dim lstDocumentos = DcDocsCliente(key)
                For Each documento In lstDocumentos
                    documento.Cliente.ListaEmails.RemoveAll(Function(x) String.IsNullOrEmpty(x))
                Next

                lstDocumentos.RemoveAll(Function(x) String.IsNullOrEmpty(x.Cliente.Email))

                If lstDocumentos.Count = 0 Then
                    listaClientesSemEmailValido.Add(key)
                End If

            Next

            ' Keys are removed after the loop because changing a Dictionary while enumerating its
            ' Keys throws InvalidOperationException.
            For Each k In listaClientesSemEmailValido
                If DcDocsCliente.ContainsKey(k) Then
                    DcDocsCliente.Remove(k)

                End If
            Next

            If DcDocsCliente.Count = 0 Then
                MyMsg.W("Não existem emails válidos para enviar documentos")
                Exit Sub
            End If

        End If

        Dim srv As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        ' Loads the access configuration record with ID 1, which supplies the sender and the
        ' default texts.
        Dim cfg As AcessoServico = srv.Get(1)

        Dim EmailDe = AcessoServico.GetMail(ConnIdent)

        Dim MensagemDefault As String = cfg.MsgEmailCC

        Dim AssuntoDefault As String = cfg.AssuntoContaCorrente

        Dim ListaDefinicoesPorTipoDocumento As List(Of ConfigTipoDocEmail) = cfg.TipoConfEmail

        Dim CfgDocEmail = ListaDefinicoesPorTipoDocumento.Find(Function(x) x.TipoDoc = Faturacao.ExternalServices.TipoDoc.NotaCredito)

        If CfgDocEmail IsNot Nothing Then
            ' The credit-note settings replace the defaults only when their subject is non-empty.
            ' In that case the message is also replaced, even when it is empty.
            If CfgDocEmail.Assunto <> "" Then
                AssuntoDefault = CfgDocEmail.Assunto
                MensagemDefault = CfgDocEmail.Mensagem
            End If
        End If


        Dim frm As New JConfirmaEnvioEmail()
        ' SetDataAndCallProgressBar is the callback the dialog invokes with the user's final
        ' choices.
        frm.PopulateForm(EmailDe, AssuntoDefault, MensagemDefault, AddressOf Me.SetDataAndCallProgressBar, DcDocsCliente)
        frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' preenche a lista DcDocsCliente agrupando e validando emails dos clientes
    ''' </summary>
    ''' <returns>lista de erros</returns>
    Public Function PreencheDadosEnvio() As List(Of String)
        ' Only checked rows are collected. An unchecked or never-set checkbox value converts to
        ' False through CType.
        Dim lst As New List(Of DocumentoGeral)
        For Linhas As Integer = 0 To Me.DGDocumentos.Rows.Count - 1

            Dim Row = Me.DGDocumentos.Rows(Linhas)

            If CType(Row.Cells(Me.dgChkDoc.Index).Value, Boolean) Then

                Dim doc As DocumentoDeVenda = TryCast(Row.Tag, DocumentoDeVenda)

                lst.Add(New DocumentoGeral(doc.ExternalIDdoc, doc.CodEntidade, doc.NomeEntidade, doc.NIFEntidade, doc.TipoDoc, doc.TipoDocExternal, doc.Serie, doc.Numero, False))

            End If
        Next

        '   obter dados de contacto dos clientes
        DcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(lst, DadosAcesso)

        'verificar dados de envio
        Dim ErrosList As New List(Of String)
        ' An empty dictionary means either that nothing was selected or that no recipients could
        ' be resolved. The two cases get different messages.
        If DcDocsCliente.Count = 0 Then
            If lst.Count > 0 Then
                ErrosList.Add("Não foi possivel determinar os destinatários de email dos documentos selecionados")
            Else
                ErrosList.Add("Não existem documentos selecionados para enviar")
            End If
            Return ErrosList
        End If

        ' All documents of all keys are flattened into one list so their emails are validated
        ' together.
        Dim LstDocs As List(Of Documento) = DcDocsCliente.SelectMany(Function(x) x.Value).ToList
        Dim ErrosEmail As List(Of String) = EmailsValidos(LstDocs)

        Return ErrosEmail
    End Function

    ''' <summary>
    ''' Reloads everything the grid depends on: observation IDs, credit-note documents for the
    ''' distinct agenda IDs in the current date range, and email send details. It does not touch the
    ''' grid, so FiltraPreenche must follow it.
    ''' </summary>
    Private Sub CarregaDados()
        Dim apiObs = New Faturacao.API.V1.APIDocumentoObservacoes(ApplicationHelper.GetCnnStrIdent())
        _hashDocsComNotas = apiObs.GetIdsDocComObservacoes

        Dim srvDocs As New DocumentosVendaService
        Dim LstIdAgenda As List(Of Integer) = Me._LstAgenda.Select(Function(x) x.ID).Distinct.ToList
        _ListaDocs = srvDocs.GetDocumentosAgendaIdsAgenda(_DataInicioDoc, _DataFimDoc, LstIdAgenda, DadosAcesso.GetTiposDocsNotaCredito().ToList)

        ' Sorting by ModifiedOnExternal sets the row order that PreencheDG keeps.
        Me._ListaDocs = (From c In _ListaDocs
                            Order By c.ModifiedOnExternal).ToList


        Dim LstidAluno As List(Of Integer) = _LstAgenda.Select(Function(x) x.IdAluno).Distinct.ToList




        ListaAlunos = AlunosServ.GetAlunos(LstidAluno, SessionHelper.NIFEscola)

        Dim srvFat = New Faturacao.Services.FaturacaoService

        DicIdDocDetalheEnvio = srvFat.GetDicIdDocDetalhesEnvioEmail
    End Sub

    ''' <summary>
    ''' Sets every row currently in the grid to the header checkbox's state. The grid is hidden
    ''' while the cells change and shown again afterwards.
    ''' </summary>
    Private Sub chkTodos_Click(sender As Object, e As EventArgs) Handles chkTodos.Click

        Me.DGDocumentos.Visible = False

        For i As Integer = 0 To Me.DGDocumentos.Rows.Count - 1
            Dim row = DGDocumentos.Rows(i)
            row.Cells(Me.dgChkDoc.Index).Value = chkTodos.Checked
        Next

        Me.DGDocumentos.Visible = True
    End Sub

    ''' <summary>
    ''' Returns checked rows that carry a document with a non-empty ExternalIDdoc. Other checked
    ''' rows are skipped without a message.
    ''' </summary>
    Private Function GetDocumentosSelecionados() As List(Of DocumentoDeVenda)
        Dim List As New List(Of DocumentoDeVenda)

        For Each row As DataGridViewRow In Me.DGDocumentos.Rows

            Dim RowSelected As Boolean = CType(row.Cells(Me.dgChkDoc.Index).Value, Boolean)

            If Not RowSelected Then
                Continue For
            End If

            Dim Doc As DocumentoDeVenda = TryCast(row.Tag, DocumentoDeVenda)
            If Doc Is Nothing Then
                Continue For
            End If
            If String.IsNullOrEmpty(Doc.ExternalIDdoc) Then
                Continue For
            End If

            List.Add(Doc)
        Next

        Return List
    End Function
    ''' <summary>
    ''' Checks that something is selected before showing the options form. The form calls
    ''' ConfirmouImprimirTodos with the chosen options.
    ''' </summary>
    Private Sub BtImprimirTodos_Click(sender As Object, e As EventArgs) Handles BtImprimirTodos.Click
        Dim LstDoc As List(Of DocumentoDeVenda) = GetDocumentosSelecionados()

        If LstDoc.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim frmOpcoes As New JConfirmaEnvioEmail()
        frmOpcoes.PopulateForm(AddressOf Me.ConfirmouImprimirTodos, DcDocsCliente)
        frmOpcoes.ShowDialog()
    End Sub
    ''' <summary>
    ''' Reads the selection again after the dialog closes, then runs the export on a modal progress
    ''' form with ConcluiuImprimirTodos as completion.
    ''' </summary>
    Private Sub ConfirmouImprimirTodos(IdVia As Integer, folhaA5 As Boolean, comLogotipo As Boolean)

        Me.IdVia = IdVia
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = comLogotipo

        TodosDocumentos = GetDocumentosSelecionados()

        If TodosDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim BarraProgresso = New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")

        BarraProgresso.Run(Sub() Me.ExecutarImprimirTodos(BarraProgresso), Sub() Me.ConcluiuImprimirTodos())

        BarraProgresso.ShowDialog()
    End Sub


    ''' <summary>
    ''' The progress bar starts with a maximum of 2 and is then reset to the document count plus 1.
    ''' With 4 documents the maximum is 5: steps 1 to 4 are reported per document and 5 in Finally.
    ''' </summary>
    Private Sub ExecutarImprimirTodos(pbar As TaskBarEx.FrmProgressBar)
        _ErroBarraProgressoTodos = ""
        Pdf = Nothing

        Dim MaximoProgresso As Integer = 2 'exportar e imprimir
        pbar.SetMinMaxProgressBar(0, MaximoProgresso)
        pbar.ReportProgress(0)
        Try
            Dim srvDocs As New WsFaturacaoDocumentosV2(DadosAcesso)

            If TodosDocumentos.Count > 0 Then

                Dim lstDocs As New List(Of Documento)
                For Each Doc In TodosDocumentos
                    Dim d As New Documento
                    d.IDdoc = Doc.ExternalIDdoc
                    d.TipoDocumento = Doc.TipoDoc
                    d.Cliente.NIFFaturacao = Doc.NIFEntidade
                    lstDocs.Add(d)
                Next

                MaximoProgresso = lstDocs.Count + 1

                pbar.SetMinMaxProgressBar(0, MaximoProgresso)
                pbar.ReportProgress(0)

                '   exportar PDF
                Dim CntDocs As Integer = 0

                Dim IbanStr = Utils.TextoParaIBAN(Me.DadosAcesso)
                Dim FicheirosPdfs As New List(Of System.IO.Stream)

                For Each Doc In lstDocs
                    Dim msgErro = ""
                    Dim bytes As Byte() = srvDocs.ImprimirDocumentos(Doc, Me.FormatoA5, ComLogotipo, IbanStr, ConnIdent, IdVia, ApplicationHelper.TaxaEuroMeticais, msgErro)

                    ' One failed document aborts the whole batch. The PDFs already fetched are
                    ' discarded and Pdf stays Nothing.
                    If bytes Is Nothing Then
                        Throw New Exception("O ocorreu um erro ao imprimir. A impressão será cancelada, por favor tente novamente.")
                    End If

                    Dim ms As System.IO.Stream = New System.IO.MemoryStream(bytes)
                    FicheirosPdfs.Add(ms)
                    CntDocs += 1

                    pbar.ReportProgress(CntDocs)
                Next

                '   Imprimir PDF

                If FicheirosPdfs.Count > 0 Then
                    ' All fetched PDFs are merged, in selection order, into the single file that
                    ' ConcluiuImprimirTodos sends as a download.
                    Me.Pdf = Utils.JuntarVariosPDFsNumSo(FicheirosPdfs)
                End If

            End If

        Catch ex As Exception
            ' Only the exception message is kept for display.
            _ErroBarraProgressoTodos = ex.Message
        Finally
            pbar.ReportProgress(MaximoProgresso)
        End Try


    End Sub

    ''' <summary>
    ''' Shows any stored error, then either the failure message or the merged download, depending on
    ''' whether Pdf is set.
    ''' </summary>
    Private Sub ConcluiuImprimirTodos()
        If _ErroBarraProgressoTodos <> "" Then
            Dim MostraErros As New JAvisos
            MostraErros.PopulateForm(New List(Of String) From {_ErroBarraProgressoTodos})
            MostraErros.ShowDialog()
        End If
        If Pdf Is Nothing Then
            MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
        Else

            Me.SendFile(Pdf, "Documentos.pdf", MilaLia.Core.Shared.DownloadContentType.Pdf)
        End If
    End Sub


    ''' <summary>
    ''' Invoked from the confirmation prompt with the document passed as Object. It refuses while
    ''' another document generation is running. It cancels the document in the web service first and
    ''' only then in the local agenda data.
    ''' </summary>
    Private Sub AnularDocumento(obj As Object)
        Dim Doc As DocumentoDeVenda = TryCast(obj, DocumentoDeVenda)

        If Doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If

        Dim srvDocsVenda As New DocumentosVendaService

        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        Dim ApiDocs As New WsFaturacaoDocumentosV2(DadosAcesso)

        Dim msgerro As String = ""

        Dim ExportouDoc = ApiDocs.AnulaDoc(Doc.ExternalIDdoc, msgerro)

        Dim msgBDRecibo As String = ""

        Me._Utilizador = Utils.DaNomeUtilizador()

        If ExportouDoc Then

            ' On success msgerro is overwritten, so the log records "Doc. Anulado" rather than an
            ' error.
            msgerro = "Doc. Anulado"

            ' A local failure after a remote success is reported on its own, while the reload
            ' still runs.
            Dim EstadoOk = srvDocsVenda.AnulaDocumento(Doc.ExternalIDdoc, Me._Utilizador)
            If Not EstadoOk Then
                msgBDRecibo = "O Documento foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"

                MyMsg.W(msgBDRecibo)
            End If

            CarregaDados()

            FiltraPreenche()
        Else

            MyMsg.W(msgerro)
        End If

        '   Gravar Log
        Dim srv As New LogsService
        Dim Doc2 As New Documento

        Doc2.IDdoc = Doc.ExternalIDdoc

        Doc2.Numero = Doc.Numero
        Doc2.TipoDocumento = Doc.TipoDoc
        Doc2.Serie = Doc.Serie

        srv.GravaLogAnularDocumento(Doc2, IDUtilizador, "JGestaoDocumentos ()=> AnularDocumento", msgerro + ":" + msgBDRecibo, Me._Utilizador)

    End Sub

    ''' <summary>
    ''' Takes the grid's current row, not the checked ones.
    ''' </summary>
    Private Sub btnAnular_Click(sender As Object, e As EventArgs) Handles btnAnular.Click


        Dim row As DataGridViewRow = DGDocumentos.CurrentRow

        If row Is Nothing Then
            MyMsg.W("Indique o Documento que pretende Anular")
            Exit Sub
        End If

        Dim Doc As DocumentoDeVenda = TryCast(row.Tag, DocumentoDeVenda)
        If Doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If


        Dim srvConfig As New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.CnnIdent)
        Dim configGerais = srvConfig.GetConfiguracoesGerais

        ' When PermitirAnularFASoNoMes is set, a document dated in another month or year than now
        ' is blocked, unless a session user-type flag exempts the user. A document from month 3
        ' checked in month 4 of the same year is blocked. And and Or evaluate every operand.
        If Not SessionHelper.TipoUtilizadorInovar AndAlso (configGerais.PermitirAnularFASoNoMes And (Doc.DataDocumento.Value.Month <> DateTime.Now.Month Or Doc.DataDocumento.Value.Year <> DateTime.Now.Year)) Then
            MyMsg.W("Não é possivel Anular o Documento. Está fora do mês em que foi faturado")
            Exit Sub
        End If

        VerificaMensagemConfirmacaoAnular(Doc)
    End Sub

    ''' <summary>
    ''' Asks the service whether the document was already exported to SAF-T. Any failure other than
    ''' NotFound ends the flow silently, while NotFound continues and Dados picks the prompt.
    ''' </summary>
    Private Sub VerificaMensagemConfirmacaoAnular(Doc As DocumentoDeVenda)

        Dim WsDocs As New WsFaturacaoDocumentosV2(DadosAcesso)

        'verificar se exportado para SAFT
        Dim apiResponse = WsDocs.DocumentoExportadoSAFT(Doc.ExternalIDdoc)

        If Not apiResponse.Success AndAlso apiResponse.StatusCode <> Net.HttpStatusCode.NotFound Then
            Exit Sub
        End If

        Dim DocExportado As Boolean = apiResponse.Dados

        If DocExportado Then
            ' The exported case warns that the month's SAF-T must be communicated again, naming
            ' the document's month through Utils.NomeDoMes.
            Dim msgStr = "O documento " + Doc.GetDescricaoDoc() + " já foi exportado para SAF-T pelo que deverá ser novamente comunicado à AT através da exportação do ficheiro SAF-T do mês de {0}. Pretende continuar com a anulação?"

            msgStr = String.Format(msgStr, Utils.NomeDoMes(Doc.DataDocumento.Value.Month))

            MyMsg.YN(msgStr, AddressOf AnularDocumento, Doc)
        Else
            MyMsg.YN("Deseja Anular o documento " + Doc.GetDescricaoDoc() + " ?", AddressOf AnularDocumento, Doc)
        End If

    End Sub

    ''' <summary>
    ''' A session user-type flag or a specific user key shows the cancel button immediately. Without
    ''' configured permissions the button keeps its designer visibility.
    ''' </summary>
    Public Sub ConfiguraPermissoes() Implements ISecure.ConfiguraPermissoes

        Dim PKUtilizador As Integer = SessionHelper.PKUtilizador


        If SessionHelper.TipoUtilizadorInovar OrElse PKUtilizador = 5 Then
            btnAnular.Visible = True
            Exit Sub
        End If

        If ApplicationHelper.TemPermissoesConfiguradas = False Then
            Exit Sub
        End If

        Dim Srv As New Faturacao.Services.PermissoesService(ApplicationHelper.GetCnnStrIdent, ApplicationHelper.CnnUtilizadores)


        Dim Permissoes As FuncionarioPermissoes = Srv.GetFuncionarioConfiguracoes(PKUtilizador)

        ' A missing NotasCredito permission entry counts as not allowed.
        Dim Permissao As PermissaoFuncionario = Permissoes.Permissoes.FirstOrDefault(Function(x) x.Funcionalidade = TipoFuncionalidade.NotasCredito)

        Dim TemPermissao = False
        If Permissao IsNot Nothing Then TemPermissao = Permissao.Permite


        ' The button is visible when the user has the permission or is an administrator, services
        ' or the other flagged user type.
        btnAnular.Visible = If(TemPermissao = True OrElse SessionHelper.TipoUtilizadorProgramaAdministrador OrElse SessionHelper.TipoUtilizadorInovar, True, False) OrElse SessionHelper.TipoUtilizadorServicos

    End Sub

    ''' <summary>
    ''' Reacts only while the checkbox has focus, so changes made from code do not refilter the
    ''' grid.
    ''' </summary>
    Private Sub chkNaoEnviadosPorEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkNaoEnviadosPorEmail.CheckedChanged
        If Not chkNaoEnviadosPorEmail.Focused Then
            Exit Sub
        End If

        FiltraPreenche()
    End Sub
End Class
