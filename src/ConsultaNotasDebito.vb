' Lists, prints, emails and cancels debit-note sales documents for a set of agenda entries, shown
' in a grid with date and customer filters. PopulateForm loads everything through CarregaDados and
' then draws the grid through FiltraPreenche, and the main window calls
' RefrescaDadosRelatorioFiltros to filter again without reloading. Bulk email runs as a named
' background task: the confirmation dialog calls SetDataAndCallProgressBar, which stores the send
' options in fields that the worker ExecutarEnvioEmails reads, and ConcluiuEnvioEmails then
' reports the result. Bulk printing works the same way through a progress bar and the Pdf field,
' and cancelling goes through the external web service first and the local agenda second.
Imports MilaLia.Core.Shared
Imports MilaLia.Core.Web
Imports MilaLia.Core.Shared.Constants.SystemImages
Imports MilaLia.Core.Shared.Connections

Imports TaskBarEx
Imports Faturacao.Logs
Imports ServiceStack
Imports Faturacao.API.V1
Imports Faturacao.DBASE
Imports Gizmox.WebGUI.Forms

Public Class ConsultaNotasDebito
    Inherits UserControlBase
    Implements ISecure

    Private DadosAcesso As AcessoServico
    ''' <summary>
    ''' Agenda entries given by the caller; CarregaDados takes their IDs to fetch documents and
    ''' their student IDs to fetch student data.
    ''' </summary>
    Dim _LstAgenda As List(Of Faturacao.DBASE.Models.Agenda.Agenda)
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel)

    ''' <summary>
    ''' Documents to email, grouped by a string key, built by PreencheDadosEnvio and handed to the
    ''' confirmation dialog and to the background send.
    ''' </summary>
    Dim DcDocsCliente As Dictionary(Of String, List(Of ExternalServices.Domain.Documento)) = New Dictionary(Of String, List(Of Faturacao.ExternalServices.Domain.Documento))
    Dim ErroBarraProgresso As String = ""


    Dim _ListaDocs As List(Of DBASE.Models.Documentos.DocumentoDeVenda) = New List(Of DBASE.Models.Documentos.DocumentoDeVenda)

    Dim ListaAlunos As List(Of DadosAluno) = New List(Of DadosAluno)
    Dim AlunosServ As New Faturacao.Web.Services.AlunosService
    Private ApiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService

    Dim _NIFEscola As String = ""
    Dim dadosEmail As ExternalServices.Domain.DadosEmailAlunos
    Dim _FiltroCliente As String = ""
    Dim taxaCambio As Double

    Dim _ErroBarraProgressoTodos As String = ""
    ''' <summary>
    ''' Selection captured by ConfirmouImprimirTodos so the progress worker can read it without
    ''' touching the grid.
    ''' </summary>
    Dim TodosDocumentos As List(Of DBASE.Models.Documentos.DocumentoDeVenda) = New List(Of DBASE.Models.Documentos.DocumentoDeVenda)
    ''' <summary>
    ''' Merged PDF made by ExecutarImprimirTodos; it stays Nothing after any failure, and
    ''' ConcluiuImprimirTodos uses that to pick between a warning and a download.
    ''' </summary>
    Dim Pdf As Byte()

    Dim Ent As String = "NIF"

    Dim IDUtilizador As String
    Dim DadosLog As List(Of Faturacao.Logs.Models.GenericLog(Of Faturacao.Logs.Models.EnvioDeEmail)) = New List(Of Logs.Models.GenericLog(Of Logs.Models.EnvioDeEmail))
    Dim ConnIdent As String
    ''' <summary>
    ''' Email send history keyed by external document ID; it drives the "sent" column and the "not
    ''' sent by email" filter.
    ''' </summary>
    Dim DicIdDocDetalheEnvio As Dictionary(Of String, ExternalServices.Domain.DetalhesEnvioDocEmail) = New Dictionary(Of String, ExternalServices.Domain.DetalhesEnvioDocEmail)

    Dim _DataInicioDoc As Date
    Dim _DataFimDoc As Date

#Region " Componentes "

    ''' <summary>
    ''' The order matters: the agenda list, dates and access data must be stored before CarregaDados
    ''' queries with them, and FiltraPreenche only filters what CarregaDados has already loaded.
    ''' </summary>
    Public Sub PopulateForm(ByVal Acesso As AcessoServico, ByVal LstAgenda As List(Of Faturacao.DBASE.Models.Agenda.Agenda), DcResponsaveis As Dictionary(Of Integer, Responsavel), ByVal FiltroCliente As String, DataInicioFiltro As Date, DataFimFiltro As Date)
        _NIFEscola = SessionHelper.NIFEscola
        _LstAgenda = LstAgenda
        _DataInicioDoc = DataInicioFiltro
        _DataFimDoc = DataFimFiltro
        _FiltroCliente = FiltroCliente
        Me.DcResponsaveis = DcResponsaveis
        DadosAcesso = Acesso
        ApiAgenda = New Faturacao.DBASE.Services.Agendas.AgendaService
        ConnIdent = ApplicationHelper.CnnIdent
        SetDadosEmail()
        ConfiguraPermissoes()
        AlteraNomesControlos()
        CarregaDados()
        FiltraPreenche()

        BtImprimirTodos.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimirTodos.Text = ""

        ' The user ID and name are set after the first load; the email and cancel paths read them
        ' later for their logs.
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador
    End Sub

    Sub SetDadosEmail()
        dadosEmail = SessionHelper.DadosEmailAlunos
    End Sub

    'Para chamar depois de aplicar os filtros da janela principal
    Public Sub RefrescaDadosRelatorioFiltros(ByVal FiltroCliente As String, DataInicioFiltro As Date, DataFimFiltro As Date)
        _FiltroCliente = FiltroCliente

        _DataInicioDoc = DataInicioFiltro
        _DataFimDoc = DataFimFiltro

        FiltraPreenche()
    End Sub

    Private Sub AlteraNomesControlos()
        Dim txtEnt As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        ' The header follows the same helper result that PreencheDG uses to show either the NIF or
        ' the entity code in this column.
        dgtNIF.HeaderText = txtEnt
    End Sub

    ''' <summary>
    ''' Strikeout font, tooltip and grey background mark a cancelled document. PreencheDG applies it
    ''' only to rows whose Anulado is true.
    ''' </summary>
    Private Sub MarcarLinhaComoAnulada(dr As DataGridViewRow)
        dr.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Strikeout, GraphicsUnit.Point, CType(0, Byte))
        dr.Cells(dgtDoc.Index).ToolTipText = "Documento anulado"
        dr.DefaultCellStyle.BackColor = Color.FromArgb(204, 204, 204)
    End Sub

    ''' <summary>
    ''' Rebuilds every row from the list it is given. Each row's Tag holds its DocumentoDeVenda, and
    ''' the click, selection and cancel handlers read the document back from there.
    ''' </summary>
    Private Sub PreencheDG(ByVal Lista As List(Of DBASE.Models.Documentos.DocumentoDeVenda))
        dgImgImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)

        Dim iconeLog As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Importar)
        Dim iconeNota As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Notas)

        DGDocumentos.Rows.Clear()
        Dim NIFEnt As String
        For Each Doc As DBASE.Models.Documentos.DocumentoDeVenda In Lista

            'Entidade
            NIFEnt = Doc.NIFEntidade
            ' When the helper reports code-based identification for this school, the entity code
            ' is shown in place of the NIF.
            If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola) Then NIFEnt = Doc.CodEntidade

            Dim Index As Integer = 0
            Dim tem_enviado_email = ""
            Dim tooltipEnviado = ""
            Dim corEnviado As Color = Color.Green
            ' Documents with no history entry keep an empty "sent" cell. Documents with one show
            ' "Sim", in red if any send failed and in green if not, and the tooltip gives the send
            ' and error counts.
            If DicIdDocDetalheEnvio.ContainsKey(Doc.ExternalIDdoc) Then
                Dim D As ExternalServices.Domain.DetalhesEnvioDocEmail = DicIdDocDetalheEnvio(Doc.ExternalIDdoc)
                tem_enviado_email = "Sim"
                If D.TemErros Then corEnviado = Color.Red
                tooltipEnviado = "Nº de envios: {0}, Nº de Erros {1}".FormatWith(D.NumEnvios, D.Erros.Count)
            End If

            Index = DGDocumentos.Rows.Add({Doc.GetDescricaoDoc, Doc.DataDocumento.Value.ToString("dd-MM-yyyy"), Doc.NomeEntidade, NIFEnt, Doc.Anulado, tem_enviado_email, Doc.ValorTotal.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)})

            Dim r As DataGridViewRow = DGDocumentos.Rows(Index)
            r.Cells(dgImgImprimir.Index).ToolTipText = "Imprimir Nota de Crédito"
            r.Cells(colObs.Index).ToolTipText = "Adicionar / ver observações internas"

            r.Tag = Doc
            r.Cells(dgtEmailEnviado.Index).Style.ForeColor = corEnviado
            r.Cells(dgtEmailEnviado.Index).ToolTipText = tooltipEnviado

            ' Documents with internal observations get the notes icon. Every other document gets
            ' the import icon, which GravouObs swaps for the notes icon after a save.
            If Not _hashDocsComNotas.Contains(Doc.ExternalIDdoc) Then
                r.Cells(colObs.Index).Value = iconeLog
            Else
                r.Cells(colObs.Index).Value = iconeNota
            End If

            If Doc.Anulado Then
                MarcarLinhaComoAnulada(DGDocumentos.Rows(Index))
            End If
        Next

        ' The total covers only the filtered list passed in. For example, values 10.5 and 4.25
        ' give "14.75" followed by the school's currency.
        Me.txtTotal.Text = Lista.Sum(Function(x) x.ValorTotal).ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    ''' <summary>
    ''' Utils.EnviaEmail returns an empty string on success and an error text otherwise. That string
    ''' decides both the user message and the boolean returned to the caller's loop.
    ''' </summary>
    Private Function EnviaEmailIndividual(ByVal IdDoc As String, ByVal Doc() As Byte, ByVal EmailDe As String, ByVal EmailPara As String, ByVal Assunto As String, ByVal Mensagem As String) As Boolean
        Dim EmailSrvc As New Faturacao.Web.EmailService(dadosEmail)

        Dim Msg As String = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Dim EnviouMail As Boolean = False

        If Msg = "" Then
            MyMsg.W("Email Enviado")
            EnviouMail = True
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara & Environment.NewLine & Msg)
            EnviouMail = False
        End If

        'Guarda LOG
        Dim D = _ListaDocs.Find(Function(x) x.ExternalIDdoc = IdDoc)
        If D IsNot Nothing Then
            Dim ResSt As String = If(Msg = "", "Enviado", "Não Enviado")

            Dim DocumentoLog As New Faturacao.Logs.Models.EnvioDeEmail.DocsEmail With {
                           .IDDoc = IdDoc,
                           .NumDoc = D.Numero
                }

            Dim LstDocsLog As New List(Of Faturacao.Logs.Models.EnvioDeEmail.DocsEmail)
            LstDocsLog.Add(DocumentoLog)

            Dim LogSrvc As New LogsService
            Dim LogEmail As Faturacao.Logs.Models.GenericLog(Of Faturacao.Logs.Models.EnvioDeEmail) = LogSrvc.GravaLogEnvioDocumentoEmail(LstDocsLog, EmailPara, ResSt, D.NIFEntidade, D.NomeEntidade, Msg, IDUtilizador, "ConsultaNotasDebito ()=> EnviaEmailIndividual", _Utilizador)
        End If

        Return EnviouMail
    End Function

    Dim PopupMsgProgress As JMensagemProgess

    ''' <summary>
    ''' Opens a non-modal progress popup. ConcluiuEnvioEmails closes and disposes it when the
    ''' background task ends.
    ''' </summary>
    Private Sub AbreJanelaProgress(NomeTarefa As String)
        PopupMsgProgress = New JMensagemProgess
        PopupMsgProgress.Text = "Envio de Emails"

        PopupMsgProgress.PopulateForm("A processar o envio de E-mails", NomeTarefa)

        PopupMsgProgress.Show()
    End Sub

    'Método async para enviar email
    Private Sub ExecutarEnvioEmails()
        ErroBarraProgresso = ""

        Dim Erros As List(Of String) = New List(Of String)
        Try
            Dim DocSrvc As DocumentosService = New DocumentosService

            Dim Resultado = DocSrvc.ExecutarEnvioEmails(DadosAcesso, FormatoA5, ComLogotipo, ConnIdent, IdVia, EmailDe, AssuntoEnvio, MensagemEnvio, dadosEmail, DcDocsCliente, IDUtilizador, _Utilizador, "JGestaoDocumentos ()=> ExecutarEnvioEmails", 0, TaskEmail)
            Erros = Resultado.Erros

            DadosLog = Resultado.LogEmail

            If Erros.Count > 0 Then
                ErroBarraProgresso = String.Join(vbNewLine, Erros)
            End If
        Catch ex As Exception
            ' An exception replaces the whole error text and empties DadosLog, so the callback
            ' shows the error but no log window and does not reload.
            ErroBarraProgresso = ex.ToString
            DadosLog = New List(Of Logs.Models.GenericLog(Of Logs.Models.EnvioDeEmail))
        Finally
            ' Placed in Finally so the task is marked finished on both success and failure, which
            ' lets the completion callback run.
            SetAsyncTaskAsFinished()
        End Try
    End Sub

    'Callback funcao Async
    Private Sub ConcluiuEnvioEmails()
        If PopupMsgProgress IsNot Nothing Then
            PopupMsgProgress.Close()
            PopupMsgProgress.Dispose()
        End If

        If ErroBarraProgresso <> "" Then
            Dim j As New JAvisos

            j.PopulateForm(New List(Of String) From {ErroBarraProgresso})
            j.ShowDialog()
        End If

        If DadosLog.Any Then
            Dim j As New JMostraLogsEmails
            j.PopulateForm(DadosLog)
            j.ShowDialog()

            CarregaDados()
            FiltraPreenche()
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first customer without a usable address and returns False. A customer needs a
    ''' non-empty Email and a non-empty ListaEmails, and only the first address in ListaEmails is
    ''' format-checked.
    ''' </summary>
    Private Function EmailsValidos(ByVal LstDocs As List(Of ExternalServices.Domain.Documento)) As Boolean
        Dim Ent As String = "Nif"
        ' This local Ent hides the field of the same name. It only labels the warning text, and it
        ' is empty for code-based schools.
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then Ent = ""

        Dim EmailValido As Boolean = True

        For Each d As ExternalServices.Domain.Documento In LstDocs
            Dim NumEntidade As String = d.Cliente.Nif

            Dim LstEmails As List(Of String) = d.Cliente.ListaEmails
            If String.IsNullOrEmpty(d.Cliente.Email) OrElse LstEmails Is Nothing OrElse LstEmails.Count = 0 Then
                MyMsg.W("O Cliente " & Ent & " " & NumEntidade & " não tem um email definido")

                EmailValido = False
                Exit For
            End If

            Dim Email As String = LstEmails.First
            If Not Utils.IsValidEmail(Email) Then
                MyMsg.W("O Cliente " & Ent & " " & NumEntidade & " não tem um email válido. E-mail: " & Email)

                EmailValido = False
                Exit For
            End If
        Next

        Return EmailValido
    End Function

    ''' <summary>
    ''' Three filters run in order: an inclusive date range on the date part, then the customer
    ''' text, then optionally "not sent". An empty filter text keeps every document, because
    ''' StartsWith("") is true.
    ''' </summary>
    Public Sub FiltraPreenche()
        Dim FiltroMin = _FiltroCliente.ToUpper

        Dim Lista = _ListaDocs.FindAll(Function(x) x.DataDocumento.Value.Date >= _DataInicioDoc AndAlso x.DataDocumento.Value.Date <= _DataFimDoc)

        ' The filter is upper-cased once. The name is upper-cased before comparing, but NIF and
        ' code are compared as stored, so a lower-case code would not match.
        Lista = Lista.FindAll(Function(x) _
            x.NIFEntidade.StartsWith(FiltroMin) Or
            x.CodEntidade.StartsWith(FiltroMin) Or
            x.NomeEntidade.ToUpper.StartsWith(FiltroMin))

        If chkNaoEnviadosPorEmail.Checked Then
            Dim Hash = New HashSet(Of String)

            'Adicionamos os que não existem
            For Each d As DBASE.Models.Documentos.DocumentoDeVenda In Lista
                If Not DicIdDocDetalheEnvio.ContainsKey(d.ExternalIDdoc) Then
                    Hash.Add(d.ExternalIDdoc)
                End If
            Next

            'Adiconamos os que estão na lista e têm erros
            For Each KV As KeyValuePair(Of String, ExternalServices.Domain.DetalhesEnvioDocEmail) In DicIdDocDetalheEnvio
                Dim Det = KV.Value
                Dim IDDOC As String = KV.Key

                ' A document counts as unsent when it was never sent or when every attempt failed.
                ' For example, 3 sends with 3 errors is included, and 3 sends with 1 error is
                ' excluded.
                If Det.NumEnvios = 0 Then
                    'Nunca foi enviado
                    Hash.Add(IDDOC)
                ElseIf Det.Erros.Count >= Det.NumEnvios Then
                    'Todos os envios originaram erro
                    Hash.Add(IDDOC)

                End If
            Next

            ' When no document qualifies, the list is emptied.
            Lista = Lista.FindAll(Function(x) Hash.Contains(x.ExternalIDdoc))
        End If

        ' Runs after every filter so the grid and the total always show the current filtered list.
        PreencheDG(Lista)
    End Sub

    Private Sub DGDocumentos_CellContentClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGDocumentos.CellContentClick
        ' Header clicks have a negative row index and no document behind them.
        If e.RowIndex < 0 Then Exit Sub

        Dim theDataGridView = CType(sender, Gizmox.WebGUI.Forms.DataGridView)

        Dim dr As DataGridViewRow = DGDocumentos.Rows(e.RowIndex)
        Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(dr.Tag, DBASE.Models.Documentos.DocumentoDeVenda)

        If Doc Is Nothing Then Exit Sub

        ' The cancel button follows the last clicked row, so a document already cancelled cannot
        ' be cancelled again from here.
        btnAnular.Enabled = Not Doc.Anulado

        Dim dgcolum = theDataGridView.Columns(e.ColumnIndex)
        ' Only the image columns trigger actions. The print column opens the print options, and
        ' the observations column opens the notes dialog.
        If TypeOf dgcolum Is Gizmox.WebGUI.Forms.DataGridViewImageColumn AndAlso e.RowIndex >= 0 Then

            If e.ColumnIndex = dgImgImprimir.Index Then
                Imprimir(Doc)
            ElseIf e.ColumnIndex = colObs.Index Then
                AbreObservacao(Doc.ExternalIDdoc, Doc.GetDescricaoDoc, dr)
            End If
        End If
    End Sub

    Private Sub AbreObservacao(IdDoc As String, descrDoc As String, row As DataGridViewRow)
        Dim j As New JObservacoesInternas
        j.PopulateForm(IdDoc, descrDoc)

        ' The lambda captures the clicked row so that a save in the dialog updates that row's icon
        ' without reloading the grid.
        AddHandler j.GravouDados, Sub() GravouObs(row)

        j.ShowDialog()
    End Sub

    Private Sub GravouObs(row As DataGridViewRow)
        Dim img = MyResources.GetIcon(MyResourcesIcons.Notas)
        row.Cells(colObs.Index).Value = img
    End Sub

    ''' <summary>
    ''' Builds a single-item list for the print-options dialog. ConfirmouImprimir later receives the
    ''' chosen options through the Imprimiu event.
    ''' </summary>
    Private Sub Imprimir(ByVal Documento As DBASE.Models.Documentos.DocumentoDeVenda)
        Dim j As New JOcoesImpressao

        Dim lstDocs As New List(Of InfoDocGerado)
        Dim d As New InfoDocGerado
        d.IDdoc = Documento.ExternalIDdoc
        d.TipoDoc = Documento.TipoDoc
        d.Numero = Documento.Numero
        d.Serie = Documento.Serie
        d.NifEntidade = Documento.NIFEntidade
        d.CodigoEntidade = Documento.CodEntidade
        lstDocs.Add(d)

        ' Stored in a field because ConfirmouImprimir, which runs after the dialog, passes it to
        ' the print call.
        taxaCambio = ApplicationHelper.TaxaEuroMeticais
        j.PopulateForm(Documento.ExternalIDdoc, lstDocs)

        AddHandler j.Imprimiu, AddressOf ConfirmouImprimir

        j.ShowDialog()
    End Sub

    ''' <summary>
    ''' Gets the PDF from the web service, where Nothing means failure and Msg holds the reason.
    ''' After a download it emails each recipient in turn and stops at the first failed send.
    ''' </summary>
    Private Sub ConfirmouImprimir(ByVal IdDoc As String, ByVal TipoDoc As String, ByVal IdVia As Integer, ByVal EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), ByVal Assunto As String, ByVal Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        Dim wsDocs As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

        Dim Doc As ExternalServices.Domain.Documento = New ExternalServices.Domain.Documento
        Doc.IDdoc = IdDoc
        Doc.TipoDocumento = TipoDoc
        Doc.Cliente.NIFFaturacao = NIF

        Dim IBAN As String = Utils.TextoParaIBAN(DadosAcesso)
        Dim Msg As String = ""
        Dim Bytes = wsDocs.ImprimirDocumentos(Doc, PapelA5, ComLogotipo, IBAN, ConnIdent, IdVia, taxaCambio, Msg)
        If Bytes Is Nothing Then
            MyMsg.W("Erro ao imprimir Nota de Crédito. Por favor aguarde uns segundos e tente novamente. Erro: " & Msg)
        Else
            'Nome do ficheiro
            Dim NomeFicheiro As String = "NotaCredito.pdf"

            'Mandamos abrir o PDF
            SendFile(Bytes, NomeFicheiro, DownloadContentType.PDF)

            'Se existir, enviamos os emails
            If Bytes IsNot Nothing AndAlso EnviarEmail Then
                For Each Email In LstEmailPara
                    Dim EnviouBem = EnviaEmailIndividual(IdDoc, Bytes, EmailDe, Email, Assunto, Mensagem)
                    If Not EnviouBem Then
                        Exit For
                    End If
                Next

                ' Reloads only after emails were attempted, so the "sent" column and the "not
                ' sent" filter show the new history.
                CarregaDados()
                FiltraPreenche()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Task handle created in SetDataAndCallProgressBar and passed to the document service for the
    ''' running send.
    ''' </summary>
    Dim TaskEmail As TaskService

    ''' <summary>
    ''' Send options filled by SetDataAndCallProgressBar or ConfirmouImprimirTodos and read later by
    ''' the background workers; the subject keeps this default when the dialog sends an empty one.
    ''' </summary>
    Dim AssuntoEnvio As String = "Envio de Documentos"
    Dim MensagemEnvio As String = ""
    Dim EmailDe As String = ""
    Dim IdVia As Integer
    Dim FormatoA5 As Boolean
    Dim ComLogotipo As Boolean

    ''' <summary>
    ''' Callback from the confirmation dialog. It saves the chosen options into fields before
    ''' starting the task because the worker gets no parameters. Only one task with this name may
    ''' run at a time; a second request is refused with a message and no progress window opens.
    ''' </summary>
    Private Sub SetDataAndCallProgressBar(emailRemetente As String, assunto As String, message As String, viaSelecionada As Integer, folhaA5 As Boolean, comLogo As Boolean)
        IDUtilizador = SessionHelper.PKUtilizador.ToString

        Me.IdVia = viaSelecionada
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = comLogo
        Me.EmailDe = emailRemetente
        If assunto <> "" Then Me.AssuntoEnvio = assunto
        If message <> "" Then Me.MensagemEnvio = message

        _NIFEscola = SessionHelper.NIFEscola
        Ent = "Nif"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then Ent = "Entidade"

        Dim name As String = "EnviarDocumentosEmailND"

        If TaskService.IsRunning(name) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
            Exit Sub
        End If
        Me.TaskEmail = New TaskService
        ' ExecutarEnvioEmails runs as the task body and ConcluiuEnvioEmails runs as its completion
        ' callback.
        TaskEmail.RunTask(name, AddressOf ExecutarEnvioEmails, AddressOf ConcluiuEnvioEmails, Nothing)

        AbreJanelaProgress(name)
    End Sub

    Private Sub btEnviarEmail_Click(sender As Object, e As EventArgs) Handles btEnviarEmail.Click
        ' Builds DcDocsCliente from the ticked rows and checks the customers' emails. Nothing more
        ' happens if there is no selection or an address is invalid.
        Dim Result As Boolean = PreencheDadosEnvio() 'Obtem dados

        If Not Result Then
            Exit Sub
        End If

        Dim SrvcAccess As Faturacao.API.V1.AcessoAoServico = New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)

        Dim AccessService As AcessoServico = SrvcAccess.Get(1)

        Dim EmailToCCAux As String = AcessoServico.GetMail(ConnIdent)

        Dim MsgEmailCC As String = AccessService.MsgEmailCC
        Dim Assunto As String = AccessService.AssuntoContaCorrente
        ' A debit-note email configuration replaces both the default subject and message, but only
        ' when its subject is not empty.
        Dim Configuracao As ExternalServices.Domain.ConfigTipoDocEmail = AccessService.TipoConfEmail.Find(Function(x) x.TipoDoc = ExternalServices.TipoDoc.NotaDebito)
        If Configuracao IsNot Nothing AndAlso Not String.IsNullOrEmpty(Configuracao.Assunto) Then
            Assunto = Configuracao.Assunto
            MsgEmailCC = Configuracao.Mensagem
        End If

        Dim j As New JConfirmaEnvioEmail

        j.PopulateForm(EmailToCCAux, Assunto, MsgEmailCC, AddressOf SetDataAndCallProgressBar, DcDocsCliente)

        j.ShowDialog()

    End Sub

    Public Function PreencheDadosEnvio() As Boolean
        Dim LstDocsSelecionados As List(Of ExternalServices.Domain.DocumentoGeral) = New List(Of ExternalServices.Domain.DocumentoGeral)

        ' The checkbox cell value is converted to Boolean. Only ticked rows are turned into
        ' DocumentoGeral entries for grouping.
        For i As Integer = 0 To Me.DGDocumentos.Rows.Count - 1
            Dim dr As DataGridViewRow = Me.DGDocumentos.Rows(i)

            Dim isselected As Boolean
            isselected = dr.Cells(dgChkDoc.Index).Value

            If isselected Then
                Dim DocGrid As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(dr.Tag, DBASE.Models.Documentos.DocumentoDeVenda)
                LstDocsSelecionados.Add(New ExternalServices.Domain.DocumentoGeral(DocGrid.ExternalIDdoc, DocGrid.CodEntidade, DocGrid.NomeEntidade, DocGrid.NIFEntidade, DocGrid.TipoDoc, DocGrid.TipoDocExternal, DocGrid.Serie, DocGrid.Numero, False))
            End If
        Next

        ' DcDocsCliente is replaced on every call, so the dialog and the task always use the
        ' current selection.
        DcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(LstDocsSelecionados, DadosAcesso)

        If DcDocsCliente.Count = 0 Then
            MyMsg.W("Não existem documentos selecionados para enviar")
            Return False
        End If

        'Resultados separados para entidade
        Dim LstDocs As List(Of ExternalServices.Domain.Documento) = DcDocsCliente.SelectMany(Function(x) x.Value).ToList

        Dim EmailsOK As Boolean = EmailsValidos(LstDocs)
        If Not EmailsOK Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Loads everything the grid depends on: IDs of documents with observations, debit-note
    ''' documents for the agendas and dates ordered by external modification time, the students, and
    ''' the email send history. Every action that changes data calls this and then FiltraPreenche.
    ''' </summary>
    Private Sub CarregaDados()
        Dim apiHashObs As API.V1.APIDocumentoObservacoes = New API.V1.APIDocumentoObservacoes(ApplicationHelper.GetCnnStrIdent)
        Me._hashDocsComNotas = apiHashObs.GetIdsDocComObservacoes()

        Dim DocSrv As New DBASE.Services.Documentos.DocumentosVendaService
        Dim IdsAgenda = _LstAgenda.Select(Function(x) x.ID).Distinct.ToList
        _ListaDocs = DocSrv.GetDocumentosAgendaIdsAgenda(_DataInicioDoc, _DataFimDoc, IdsAgenda, DadosAcesso.GetTiposDocsNotaDebito().ToList())
        _ListaDocs = _ListaDocs.OrderBy(Function(x) x.ModifiedOnExternal).ToList

        Dim IdsAlunos As List(Of Integer) = _LstAgenda.Select(Function(x) x.IdAluno).Distinct.ToList

        ListaAlunos = AlunosServ.GetAlunos(IdsAlunos, SessionHelper.NIFEscola)

        'Carrega Dados email
        Dim venv As Faturacao.Services.FaturacaoService = New Faturacao.Services.FaturacaoService
        DicIdDocDetalheEnvio = venv.GetDicIdDocDetalhesEnvioEmail
    End Sub

    ''' <summary>
    ''' Sets every row's checkbox to the header checkbox state, with the grid hidden while the rows
    ''' are updated.
    ''' </summary>
    Private Sub chkTodos_Click(sender As Object, e As EventArgs) Handles chkTodos.Click
        DGDocumentos.Visible = False
        For i As Integer = 0 To Me.DGDocumentos.Rows.Count - 1
            Dim dr As DataGridViewRow = Me.DGDocumentos.Rows(i)
            dr.Cells(dgChkDoc.Index).Value = chkTodos.Checked
        Next
        DGDocumentos.Visible = True
    End Sub

    ''' <summary>
    ''' Rows without a document tag or with an empty external ID are skipped, so each returned
    ''' document can be printed by ID.
    ''' </summary>
    Private Function GetDocumentosSelecionados() As List(Of DBASE.Models.Documentos.DocumentoDeVenda)
        Dim LstDocsSelecionados As List(Of DBASE.Models.Documentos.DocumentoDeVenda) = New List(Of DBASE.Models.Documentos.DocumentoDeVenda)
        For Each dr As DataGridViewRow In Me.DGDocumentos.Rows
            Dim isselected As Boolean = dr.Cells(dgChkDoc.Index).Value

            If isselected Then
                Dim DocGrid As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(dr.Tag, DBASE.Models.Documentos.DocumentoDeVenda)

                If DocGrid Is Nothing Then Continue For
                If String.IsNullOrEmpty(DocGrid.ExternalIDdoc) Then Continue For

                LstDocsSelecionados.Add(DocGrid)
            End If
        Next

        Return LstDocsSelecionados
    End Function

    Private Sub BtImprimirTodos_Click(sender As Object, e As EventArgs) Handles BtImprimirTodos.Click
        Dim LstDocsSelecionados As List(Of DBASE.Models.Documentos.DocumentoDeVenda) = GetDocumentosSelecionados()

        ' Checks the selection before opening the dialog. ConfirmouImprimirTodos checks it again,
        ' since the ticks may change while the dialog is open.
        If LstDocsSelecionados.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim j As New JConfirmaEnvioEmail
        ' This overload of the confirmation dialog only collects the copy, paper size and logo
        ' options for printing.
        j.PopulateForm(AddressOf ConfirmouImprimirTodos, DcDocsCliente)
        j.ShowDialog()
    End Sub

    Private Sub ConfirmouImprimirTodos(ByVal IdVia As Integer, ByVal folhaA5 As Boolean, ByVal comLogo As Boolean)
        Me.IdVia = IdVia
        FormatoA5 = folhaA5
        ComLogotipo = comLogo

        TodosDocumentos = GetDocumentosSelecionados()
        If TodosDocumentos.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If

        Dim pbar = New FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        ' The worker fills Pdf and _ErroBarraProgressoTodos, and the completion sub reads them to
        ' tell the user the result.
        pbar.Run(Sub() ExecutarImprimirTodos(pbar), Sub() ConcluiuImprimirTodos())

        pbar.ShowDialog()
    End Sub

    ''' <summary>
    ''' The progress range is 0 to the document count plus one. With 3 documents the maximum is 4,
    ''' each fetched PDF reports 1 to 3, and Finally reports 4 to close the range on success or
    ''' error.
    ''' </summary>
    Private Sub ExecutarImprimirTodos(ByVal pbar As Global.TaskBarEx.FrmProgressBar)
        _ErroBarraProgressoTodos = ""
        Pdf = Nothing
        Dim NumEtapas As Integer = 2
        pbar.SetMinMaxProgressBar(0, NumEtapas)
        pbar.ReportProgress(0)

        Try
            Dim wsDocs As New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)

            If TodosDocumentos.Count > 0 Then
                Dim LstDocs As New List(Of ExternalServices.Domain.Documento)
                For Each docInfo In TodosDocumentos
                    Dim d As ExternalServices.Domain.Documento = New ExternalServices.Domain.Documento
                    d.IDdoc = docInfo.ExternalIDdoc
                    d.TipoDocumento = docInfo.TipoDoc
                    d.Cliente.NIFFaturacao = docInfo.NIFEntidade
                    LstDocs.Add(d)
                Next

                Dim IBAN As String = Utils.TextoParaIBAN(DadosAcesso)
                NumEtapas = LstDocs.Count + 1
                pbar.SetMinMaxProgressBar(0, NumEtapas)
                pbar.ReportProgress(0)

                'lista de stream's de PDF
                Dim Cont As Integer = 0
                Dim LstStream As New List(Of IO.Stream)
                For Each Doc As ExternalServices.Domain.Documento In LstDocs
                    Dim Msg As String = ""
                    Dim Bytes() As Byte = wsDocs.ImprimirDocumentos(Doc, FormatoA5, ComLogotipo, IBAN, ConnIdent, IdVia, ApplicationHelper.TaxaEuroMeticais, Msg)

                    If Bytes Is Nothing Then
                        ' A single failed document stops the whole batch. Pdf stays Nothing, so
                        ' the user gets the error and no partial file.
                        Throw New Exception("O ocorreu um erro ao imprimir. A impressão será cancelada, por favor tente novamente.")
                    Else
                        'Adiciona à lista de Streams
                        Dim sPDF As IO.Stream = New IO.MemoryStream(Bytes)
                        LstStream.Add(sPDF)

                        Cont += 1
                        pbar.ReportProgress(Cont)
                    End If
                Next

                If LstStream.Count > 0 Then
                    ' The fetched PDFs are merged, in selection order, into one file for one
                    ' download.
                    Pdf = Utils.JuntarVariosPDFsNumSo(LstStream)
                End If
            End If
        Catch ex As Exception
            _ErroBarraProgressoTodos = ex.Message
        Finally
            pbar.ReportProgress(NumEtapas)
        End Try
    End Sub

    ''' <summary>
    ''' After an error both the error list and the "could not print" warning appear, because Pdf is
    ''' still Nothing.
    ''' </summary>
    Private Sub ConcluiuImprimirTodos()
        If _ErroBarraProgressoTodos <> "" Then
            Dim j As New JAvisos
            j.PopulateForm(New List(Of String) From {_ErroBarraProgressoTodos})
            j.ShowDialog()
        End If

        If Pdf Is Nothing Then
            MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
        Else
            'Nome do ficheiro
            Dim NomeFicheiro As String = "Documentos.pdf"
            SendFile(Pdf, NomeFicheiro, DownloadContentType.PDF)
        End If
    End Sub

    ''' <summary>
    ''' Called from the yes/no prompt with the document as its argument. The external cancel must
    ''' succeed before the agenda copy is cancelled and the grid reloaded.
    ''' </summary>
    Private Sub AnularDocumento(obj As Object)
        Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(obj, DBASE.Models.Documentos.DocumentoDeVenda)

        If Doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If

        'Não permitir utilizar o software ao mesmo tempo:
        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        Dim DocSrv As New DBASE.Services.Documentos.DocumentosVendaService

        'Anula na Base de dados
        Dim Wservice As ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2 = New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        _Utilizador = Utils.DaNomeUtilizador
        Dim Msg As String = ""
        Dim Anulou As Boolean = Wservice.AnulaDoc(Doc.ExternalIDdoc, Msg)
        Dim MsgAgenda As String = ""
        ' When the external cancel fails, Msg keeps the service's error and the local agenda is
        ' left unchanged.
        If Anulou Then
            Msg = "Doc. Anulado"

            'Anula dentro da Agenda
            Dim SucessoAgenda = DocSrv.AnulaDocumento(Doc.ExternalIDdoc, _Utilizador)

            If Not SucessoAgenda Then
                MsgAgenda = "O Documento foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                MyMsg.W(MsgAgenda)
            End If

            CarregaDados()
            FiltraPreenche()
        Else
            MyMsg.W(Msg)
        End If

        'Guarda LOG
        Dim LogSrv As New Logs.LogsService
        Dim d As ExternalServices.Domain.Documento = New ExternalServices.Domain.Documento
        d.IDdoc = Doc.ExternalIDdoc
        d.Numero = Doc.Numero
        d.TipoDocumento = Doc.TipoDoc
        d.Serie = Doc.Serie
        LogSrv.GravaLogAnularDocumento(d, IDUtilizador, "JGestaoDocumentos ()=> AnularDocumento", (Msg & ":" & MsgAgenda), _Utilizador)
    End Sub

    ''' <summary>
    ''' Uses the current row rather than the ticked rows, so only one document is cancelled per
    ''' click.
    ''' </summary>
    Private Sub btnAnular_Click(sender As Object, e As EventArgs) Handles btnAnular.Click
        Dim dr As DataGridViewRow = DGDocumentos.CurrentRow

        If dr Is Nothing Then
            MyMsg.W("Indique o Documento que pretende Anular")
            Exit Sub
        End If

        Dim doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(dr.Tag, DBASE.Models.Documentos.DocumentoDeVenda)

        If doc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Documento.")
            Exit Sub
        End If

        Dim cgSrvc As Faturacao.Services.ConfiguracoesGeraisService = New Faturacao.Services.ConfiguracoesGeraisService(ApplicationHelper.CnnIdent)
        Dim cg As ExternalServices.Domain.ConfiguracoesGerais = cgSrvc.GetConfiguracoesGerais

        ' This applies only to non-Inovar users when PermitirAnularFASoNoMes is on. It compares
        ' the month and year of the document date with today's month and year.
        If Not SessionHelper.TipoUtilizadorInovar AndAlso (cg.PermitirAnularFASoNoMes And (doc.DataDocumento.Value.Month <> Date.Now.Month OrElse doc.DataDocumento.Value.Year <> Date.Now.Year)) Then
            MyMsg.W("Não é possivel Anular o Documento. Está fora do mês em que foi faturado")
            Exit Sub
        End If

        'Verifica
        VerificaMensagemConfirmacaoAnular(doc)
    End Sub

    Private Sub VerificaMensagemConfirmacaoAnular(Doc As DBASE.Models.Documentos.DocumentoDeVenda)
        Dim Ws = New Faturacao.ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(DadosAcesso)
        Dim SubResult As ExternalServices.Domain.APIResponse(Of Boolean) = Ws.DocumentoExportadoSAFT(Doc.ExternalIDdoc)
        ' A failed check other than NotFound ends the flow without a prompt. A NotFound response
        ' continues and reads Dados to choose the prompt.
        If Not SubResult.Success Then
            If SubResult.StatusCode <> System.Net.HttpStatusCode.NotFound Then
                Exit Sub
            End If
        End If

        Dim JaFoiExportadoSAFT = SubResult.Dados

        If JaFoiExportadoSAFT Then
            Dim Msg As String = "O documento " & Doc.GetDescricaoDoc & " já foi exportado para SAF-T pelo que deverá ser novamente comunicado à AT através da exportação do ficheiro SAF-T do mês de {0}. Pretende continuar com a anulação?"
            ' The month name from the document date tells the user which month's SAF-T file must
            ' be exported again.
            Msg = String.Format(Msg, Utils.NomeDoMes(Doc.DataDocumento.Value.Month))

            MyMsg.YN(Msg, AddressOf AnularDocumento, Doc)
        Else
            MyMsg.YN("Deseja Anular o documento " & Doc.GetDescricaoDoc & " ?", AddressOf AnularDocumento, Doc)
        End If
    End Sub

    ''' <summary>
    ''' Sets only the cancel button's visibility. If no permissions are configured for the
    ''' installation it returns early and leaves that visibility as it was.
    ''' </summary>
    Public Sub ConfiguraPermissoes() Implements ISecure.ConfiguraPermissoes
        Dim CodUtilizador As Integer = SessionHelper.PKUtilizador

        If SessionHelper.TipoUtilizadorInovar OrElse CodUtilizador = 5 Then
            btnAnular.Visible = True
        Else
            'Se não temos permissões configuradas então retornamos
            If Not ApplicationHelper.TemPermissoesConfiguradas() Then Exit Sub

            Dim Srvc As Faturacao.Services.PermissoesService = New Faturacao.Services.PermissoesService(ApplicationHelper.GetCnnStrIdent, ApplicationHelper.CnnUtilizadores)
            Dim Permissoes As ExternalServices.Domain.FuncionarioPermissoes = Srvc.GetFuncionarioConfiguracoes(CodUtilizador)
            ' Looks up the debit-note permission. A missing entry counts as not allowed, but
            ' administrator, TipoUtilizadorInovar and services users still see the button.
            Dim Permissao As ExternalServices.Domain.PermissaoFuncionario = Permissoes.Permissoes.FirstOrDefault(Function(x) x.Funcionalidade = ExternalServices.Domain.TipoFuncionalidade.NotasDebito)
            Dim PermiteAceder As Boolean = False
            If Permissao IsNot Nothing Then PermiteAceder = Permissao.Permite

            btnAnular.Visible = PermiteAceder OrElse SessionHelper.TipoUtilizadorProgramaAdministrador OrElse SessionHelper.TipoUtilizadorInovar OrElse SessionHelper.TipoUtilizadorServicos
        End If
    End Sub

#End Region

    Dim _Utilizador As String = ""
    ''' <summary>
    ''' IDs of documents with internal observations. CarregaDados replaces it, and PreencheDG reads
    ''' it to choose each row's icon.
    ''' </summary>
    Dim _hashDocsComNotas As New HashSet(Of String)

    Private Sub chkNaoEnviadosPorEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkNaoEnviadosPorEmail.CheckedChanged
        ' Only a change made through the focused checkbox filters again, so changes made in code
        ' do not redraw the grid.
        If Not chkNaoEnviadosPorEmail.Focused Then Exit Sub
        FiltraPreenche()
    End Sub
End Class
