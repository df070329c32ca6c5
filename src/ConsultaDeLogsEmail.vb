' Shows the log of e-mail sends, lets the user filter it, and re-sends the selected records'
' documents as PDF attachments on a background task. One PopulateForm overload takes a fixed list
' from the caller and hides the date filter; the other sets the control to load everything from
' LogsService on each FiltraDados. A resend starts at the send button and goes through the options
' dialog, a confirmation and callprogressbar. TaskService then runs ExecutarEnvioEmails and
' afterwards ConcluiuEnvioEmails. The worker and the completion handler pass state to each other
' through the option fields, _LSelecionados, _LstErros, _ErroBarraProgresso and DadosLog.
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.Utils

Public Class ConsultaDeLogsEmail
    Inherits MilaLia.Core.Web.UserControlBase

    ''' <summary>
    ''' Cached log entries, either handed in by the caller or loaded by CarregaDados; every filter
    ''' in FiltraDados starts from this list.
    ''' </summary>
    Private LstDados As New List(Of Logs.Models.EnvioDeEmail)
    ''' <summary>
    ''' Holds the exception text from the worker, so ConcluiuEnvioEmails can report it after the
    ''' task ends.
    ''' </summary>
    Private _ErroBarraProgresso As String = ""
    ''' <summary>
    ''' A snapshot of the selection taken when the send button is clicked; the worker sends and logs
    ''' one e-mail per entry.
    ''' </summary>
    Private _LSelecionados As New List(Of Logs.Models.EnvioDeEmail)
    Dim IDUtilizador As String = ""
    Private _Assunto As String = ""
    Private _Mensagem As String = ""
    Private _EmailDe As String = ""
    ''' <summary>
    ''' Loaded with dao.Get(1) by both PopulateForm overloads. It is used for printing, for the IBAN
    ''' text and for sending, so a PopulateForm call must come before any send.
    ''' </summary>
    Dim _DadosAcesso As AcessoServico


    ''' <summary>
    ''' The print options from here to _IdViaSel are set only by EscolheuOpcoesEmail and read by the
    ''' worker.
    ''' </summary>
    Private _FormatoA5 As Boolean
    Private _ComLogotipo As Boolean
    Private _IdViaSel As Integer
    Private _LstErros As New List(Of String)

    ''' <summary>
    ''' The last date range actually filtered. CarregaDados compares the date pickers against it to
    ''' decide whether to reload.
    ''' </summary>
    Dim _DataInicial As Date
    Dim _DataFinal As Date
    Private _Utilizador As String = ""
    Private TaskEmail As TaskService
    Dim PopupMsgProgress As JMensagemProgess
    ''' <summary>
    ''' True when the caller supplied the list; the date panel is then hidden and the date range is
    ''' no longer tracked.
    ''' </summary>
    Private _BloquearFiltroDatas As Boolean
    ''' <summary>
    ''' False only in fixed-list mode; FiltraDados then filters the given list without loading or
    ''' applying dates.
    ''' </summary>
    Private _CarregarDados As Boolean = True
    Dim _DadosEmail As Faturacao.ExternalServices.Domain.DadosEmailAlunos

    ''' <summary>
    ''' Models of the logs written in the last run, appended to LstDados on completion when nothing
    ''' is reloaded.
    ''' </summary>
    Private DadosLog As New List(Of Logs.Models.EnvioDeEmail)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Fixed-list mode: the caller's records are shown at once and later filters never reload them
    ''' from the log store.
    ''' </summary>
    Public Sub PopulateForm(LstDados As List(Of Logs.Models.EnvioDeEmail))

        FillComboEstado()

        Me.LstDados = LstDados

        Dim dao As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        _DadosAcesso = dao.Get(1)
        _DadosEmail = SessionHelper.DadosEmailAlunos

        ' The empty dictionary means no NIF-to-process-number lookup is done until a search text
        ' is filtered.
        listaEmails1.PopulateForm(LstDados, New Dictionary(Of String, String))

        _BloquearFiltroDatas = True
        PnlFiltroDatas.Visible = False
        _CarregarDados = False
    End Sub

    ''' <summary>
    ''' Loading mode: nothing is shown until FiltraDados runs CarregaDados.
    ''' </summary>
    Public Sub PopulateForm()
        _CarregarDados = True
        FillComboEstado()

        Dim dao As New Faturacao.API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        _DadosAcesso = dao.Get(1)
        _DadosEmail = SessionHelper.DadosEmailAlunos
    End Sub

    Public Sub FiltraDados()
        Dim _Dados = LstDados
        ' In fixed-list mode both conditions are false, so _Dados stays the full given list with
        ' no date filter.
        If _CarregarDados OrElse Not _BloquearFiltroDatas Then
            CarregaDados()
            ' Both ends are inclusive and only date parts are compared; for example, a log at
            ' 15:30 on the end date is kept.
            _Dados = LstDados.FindAll(Function(x) x.Data.Date <= DpDataFim.Value.Date And x.Data.Date >= DpDataInicio.Value.Date)
        End If

        Dim Estado As String = cmbEstado.SelectedValue
        If Estado <> "" Then
            ' Keeps unsent records, then drops those for which ExisteTodos is true against the id
            ' set from GetIdDocEnviadosComSucessoEmail. The set is computed from the list before
            ' the state filter.
            If Estado = "Não Enviado" Then
                Dim Service As New Faturacao.Services.FaturacaoService
                Dim lstdocsenviados As HashSet(Of String) = Service.GetIdDocEnviadosComSucessoEmail(_Dados)
                _Dados = _Dados.FindAll(Function(x) x.Estado = Estado)
                If lstdocsenviados.Count > 0 Then
                    _Dados = _Dados.FindAll(Function(x) Not x.ExisteTodos(lstdocsenviados))
                End If
            Else
                ' "Erro" (shown as "Com erros") keeps every record whose Estado is "Não Enviado",
                ' without the id-set exclusion above.
                If Estado = "Erro" Then
                    _Dados = _Dados.FindAll(Function(x) x.Estado = "Não Enviado")
                Else
                    _Dados = _Dados.FindAll(Function(x) x.Estado = Estado)
                End If
            End If
        End If

        Dim StrProcurar As String = txtDocumentos.Text
        Dim DicAlunos As New Dictionary(Of String, String)
        ' A record matches if its NIF or that NIF's process number contains the text
        ' (case-sensitive), or if its client name or any document number contains it
        ' (case-insensitive).
        If Not String.IsNullOrEmpty(StrProcurar) Then
            ' Process numbers are looked up only for NIFs still left after the earlier filters.
            Dim lstnif = _Dados.Select(Function(x) x.NIF).Distinct
            DicAlunos = Faturacao.Web.Services.AlunosService.GetDicionarioAlunosNifNumeroProcesso(lstnif)

            Dim lstFiltrada = DicAlunos.Where(Function(x) x.Value.Contains(StrProcurar) OrElse
                                              x.Key.Contains(StrProcurar)).Select(Function(x) x.Key)
            _Dados = _Dados.FindAll(Function(x) lstFiltrada.Contains(x.NIF) OrElse
                                    x.NomeCliente.ToUpper.Contains(StrProcurar.ToUpper) OrElse
                                        x.Documentos.Any(Function(v) v.NumDoc.ToLower.Contains(StrProcurar.ToLower)))
        End If
        ' The e-mail and name filters upper-case both sides, so they ignore case.
        Dim Email As String = txtEmail.Text.ToUpper
        If Email <> "" Then
            _Dados = _Dados.FindAll(Function(x) x.EmailPara.ToUpper.Contains(Email))
        End If
        Dim Nome As String = txtNome.Text.ToUpper
        If Nome <> "" Then
            _Dados = _Dados.FindAll(Function(x) x.NomeCliente.ToUpper.Contains(Nome))
        End If
        listaEmails1.PopulateForm(_Dados, DicAlunos)

        ' The range is remembered only when the dates are editable; ConcluiuEnvioEmails clears it.
        If Not _BloquearFiltroDatas Then
            _DataInicial = DpDataInicio.Value.Date
            _DataFinal = DpDataFim.Value.Date
        End If
    End Sub

    ''' <summary>
    ''' Reloads every log entry when the cache is empty, when dates are locked, or when the new
    ''' range goes beyond the last one. For example, going from 1–31 Mar to an end of 5 Apr reloads;
    ''' narrowing to 10–20 Mar keeps the cache. The date filter itself is applied in FiltraDados.
    ''' </summary>
    Private Sub CarregaDados()
        Dim Logsserv As New Logs.LogsService
        If LstDados.Count = 0 Then
            LstDados = Logsserv.ReadAllEnvioDeEmail.ToList
        Else
            If _BloquearFiltroDatas = False Then
                If DpDataFim.Value.Date > _DataFinal Then
                    LstDados = Logsserv.ReadAllEnvioDeEmail.ToList
                ElseIf DpDataInicio.Value.Date < _DataInicial Then
                    LstDados = Logsserv.ReadAllEnvioDeEmail.ToList
                Else

                End If
            Else
                LstDados = Logsserv.ReadAllEnvioDeEmail.ToList
            End If
        End If
    End Sub

    ''' <summary>
    ''' Allows only one send task per identifier. It starts the worker with its completion callback,
    ''' then opens a progress popup bound to the same identifier.
    ''' </summary>
    Private Sub callprogressbar()

        _Utilizador = DaNomeUtilizador()
        Dim taskIdentifier As String = "EnviarDocumentosEmail"
        If TaskService.IsRunning(taskIdentifier) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
            Exit Sub
        End If

        TaskEmail = New TaskService()
        TaskEmail.RunTask(taskIdentifier, AddressOf ExecutarEnvioEmails, AddressOf ConcluiuEnvioEmails, Nothing)

        PopupMsgProgress = New JMensagemProgess()
        PopupMsgProgress.Text = "Envio de Emails"
        PopupMsgProgress.PopulateForm("A processar o envio de E-mails", taskIdentifier)
        PopupMsgProgress.Show()

    End Sub

    ''' <summary>
    ''' Runs on the background task. It resets the per-run error list and log list, prints each
    ''' selected record's documents and sends one e-mail per record. It also saves one log entry per
    ''' processed record.
    ''' </summary>
    Private Sub ExecutarEnvioEmails()
        _ErroBarraProgresso = ""
        _LstErros = New List(Of String)
        DadosLog = New List(Of Logs.Models.EnvioDeEmail)
        Try
            Dim cnnstr = ApplicationHelper.GetCnnStrIdent()

            Dim servicoFaturacao As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(_DadosAcesso)
            Dim Repositorio As New Faturacao.Services.FaturacaoService()

            Dim dadosfiltro As New ExternalServices.Domain.DadosFiltro
            ' All document ids of all selected records, flattened into one list.
            Dim LstIdDoc = _LSelecionados.SelectMany(Function(x) x.Documentos.Select(Function(y) y.IDDoc)).ToList
            If LstIdDoc.Count = 0 Then
                _LstErros.Add("Não há documentos para enviar nos registos selecionados")
                If TaskEmail IsNot Nothing Then TaskEmail.ReportProgress(_LSelecionados.Count, "Concluido")
                Exit Sub
            ElseIf LstIdDoc.Count <= 5000 Then
                dadosfiltro.LstIdsDoc = LstIdDoc
            End If

            ' Maps IDDoc to history data; a document missing from it is reported as an error and
            ' gets no attachment.
            Dim DicDadosDoc = Repositorio.GetDicIdDocDocumentosHistorico(cnnstr, dadosfiltro)

            Dim Iban As String = TextoParaIBAN(_DadosAcesso)

            If TaskEmail IsNot Nothing Then TaskEmail.ReportProgress(1, "A enviar e-mails...")
            Dim Logsservice As New Logs.LogsService
            Dim Count As Integer = 0
            Dim Cancelado As Boolean = False
            Dim possuimsgerro As Boolean = False
            Dim StrMsgErro As String = ""
            For Each reg In _LSelecionados

                Dim Anexos As New List(Of Web.DALDTOs.DTOAnexoEmail)()
                Dim ListaDoc = reg.Documentos
                Dim StrNumDoc As String = ""
                Dim StrNomeCliente As String = ""
                Dim LstNumDoc As New List(Of Tuple(Of String, String))
                Dim LstDocsErro As New List(Of String)
                ' Adding to LstDocsErro makes sure a record with no documents is logged as "Não
                ' Enviado" without sending.
                If ListaDoc.Count = 0 Then
                    Dim msg = "NIF " & reg.NIF & ", sem documentos para enviar"
                    _LstErros.Add(msg)
                    LstDocsErro.Add(msg)
                End If
                For Each docemail In ListaDoc
                    ' StrNumDoc actually carries the recipient address (reg.EmailPara) and is
                    ' passed as EmailPara.
                    If String.IsNullOrWhiteSpace(StrNumDoc) Then StrNumDoc = reg.EmailPara
                    If String.IsNullOrEmpty(StrNomeCliente) Then StrNomeCliente = reg.NomeCliente

                    ' Cancellation is checked before each document. It leaves both loops, so the
                    ' current record is not logged, but earlier ones stay saved.
                    If TaskEmail IsNot Nothing AndAlso TaskEmail.ct <> Nothing AndAlso TaskEmail.ct.IsCancellationRequested Then
                        Cancelado = True
                        Exit For
                    End If

                    Dim ByteDocumento As Byte() = Nothing
                    If Not DicDadosDoc.ContainsKey(docemail.IDDoc) Then
                        Dim ErroImpDoc = "Erro ao processar Documento " & docemail.NumDoc & ". Neste momento não foi possivel imprimir o documento para envio. Por favor aguarde uns segundos e tente novamente."
                        _LstErros.Add(ErroImpDoc)
                        LstDocsErro.Add(ErroImpDoc)
                        Continue For
                    Else
                        Dim Historico = DicDadosDoc(docemail.IDDoc)
                        Dim documento As New ExternalServices.Domain.Documento
                        documento.IDdoc = Historico.Iddoc
                        documento.TipoDocumento = Historico.TipoDoc
                        documento.Serie = Historico.Serie
                        documento.Numero = Historico.NumDoc
                        documento.DescricaoDoc = Historico.GetNomeDoc
                        ' Type, series and number are joined without separators, e.g. "FT", "A",
                        ' "12" gives "FTA12.pdf". The list entry uses spaces instead.
                        Dim Nomedoc = documento.TipoDocumento & documento.Serie & documento.Numero & ".pdf"
                        LstNumDoc.Add(New Tuple(Of String, String)(docemail.IDDoc, documento.TipoDocumento & " " & documento.Serie & " " & documento.Numero))

                        Dim StrErroImpressao As String = ""
                        ' After the first failed print, printing is skipped for the rest of the
                        ' run, so every later document of every record fails.
                        If possuimsgerro = False Then
                            ByteDocumento = servicoFaturacao.ImprimirDocumentos(documento, _FormatoA5, _ComLogotipo, Iban, cnnstr, _IdViaSel, 0, StrErroImpressao)
                        End If

                        If ByteDocumento Is Nothing Then
                            ' Only the first print error is kept, so all later failures repeat its
                            ' details.
                            If StrMsgErro = "" Then StrMsgErro = StrErroImpressao
                            Dim ErroImpDoc = "Erro ao processar envio do documento " & documento.DescricaoDoc & ". Por favor aguarde uns segundos e tente novamente. Detalhes:" & StrMsgErro
                            _LstErros.Add(ErroImpDoc)
                            LstDocsErro.Add(ErroImpDoc)

                            'Se não foi possível imprimir o documento, não vale a pena estar a tentar imprimir os próximos
                            'pois poderá ser necessário passar a licença grátis... 
                            'A variavel possuimsgerro controla isso e não tenta imprimir os outros...
                            possuimsgerro = True
                            Continue For
                        End If

                        Anexos.Add(New Web.DALDTOs.DTOAnexoEmail(-1, -1, Nomedoc, ByteDocumento))
                    End If
                Next
                If Cancelado Then Exit For
                If TaskEmail IsNot Nothing AndAlso TaskEmail.ct <> Nothing AndAlso TaskEmail.ct.IsCancellationRequested Then Exit For

                'Verificar se algum dos docs foi  impresso com erro...
                'Senão foi impresso com erro prossegue para o envio de e-mail.
                Dim ErroEmail As String = ""
                ' A record with any document error is not e-mailed at all; the joined errors
                ' become its logged error.
                If LstDocsErro.Count > 0 Then
                    ErroEmail = String.Join("; ", LstDocsErro)
                Else
                    ErroEmail = EnvioEmailsAnexos(Anexos, _EmailDe, StrNumDoc, _Assunto, _Mensagem)
                End If
                ' An empty error string is the only sign of success.
                Dim EstadoEmail As String = If(ErroEmail = "", "Enviado", "Não Enviado")

                Dim LstDocsEmail = LstNumDoc.Select(Function(x) New Logs.Models.EnvioDeEmail.DocsEmail With {.IDDoc = x.Item1, .NumDoc = x.Item2}).ToList

                ' A log entry is saved for each record processed, whether it was sent or not,
                ' listing the documents attempted.
                Dim logemail As New Logs.Models.GenericLog(Of Logs.Models.EnvioDeEmail)
                logemail.Data = Now
                logemail.IDUtilizador = IDUtilizador
                logemail.FromMenu = "ConsultaDeLogsEmail ()=> ExecutarEnvioEmails"
                logemail.Model = New Logs.Models.EnvioDeEmail With {.Data = Now, .EmailPara = StrNumDoc,
                    .Estado = EstadoEmail, .NIF = reg.NIF, .Erro = ErroEmail, .NomeCliente = StrNomeCliente,
                    .Documentos = LstDocsEmail}

                Count += 1
                Logsservice.Save(logemail, _Utilizador)
                DadosLog.Add(logemail.Model)
                ' Progress reports count records, not documents.
                If TaskEmail IsNot Nothing Then TaskEmail.ReportProgress(Count, "Processados " & Count & " de " & _LSelecionados.Count)
            Next

            If TaskEmail IsNot Nothing Then TaskEmail.ReportProgress(_LSelecionados.Count, "Concluido")

        Catch ex As Exception
            ' An exception ends the whole run; its text is shown by the completion handler, and
            ' SetAsyncTaskAsFinished runs in every case.
            _ErroBarraProgresso = ex.ToString
        Finally
            SetAsyncTaskAsFinished()
        End Try
    End Sub

    ''' <summary>
    ''' Completion callback: closes the popup, shows the errors or "Concluido", then refreshes the
    ''' list so the new log entries appear.
    ''' </summary>
    Private Sub ConcluiuEnvioEmails()
        If PopupMsgProgress IsNot Nothing Then
            PopupMsgProgress.Close()
            PopupMsgProgress.Dispose()
        End If

        ' The stack trace is flattened to one line for the warnings dialog.
        If _ErroBarraProgresso <> "" Then _LstErros.Add(_ErroBarraProgresso.Replace(vbCrLf, ", "))
        If _LstErros.Count > 0 Then
            Dim af As New JAvisos
            af.PopulateForm(_LstErros)
            af.ShowDialog()
        Else
            MyMsg.W("Concluido")
        End If

        ' Nothing sets a Date to its minimum value, so any end date is greater and the next
        ' CarregaDados reloads when dates are editable.
        _DataInicial = Nothing
        _DataFinal = Nothing

        ' In fixed-list mode nothing is reloaded, so the new entries are added to the cached list
        ' before filtering again.
        If _CarregarDados = False Then
            If DadosLog IsNot Nothing Then
                LstDados.AddRange(DadosLog)
            End If
        End If
        Me.FiltraDados()
    End Sub

    ''' <summary>
    ''' The options dialog raises EscolheuOpcoes, which carries the flow on; with no selection
    ''' nothing opens.
    ''' </summary>
    Private Sub btEnviarEmail_Click(sender As Object, e As EventArgs) Handles btEnviarEmail.Click
        Dim ListaSelecionados = listaEmails1.GetSelecionados
        If ListaSelecionados.Count = 0 Then
            MyMsg.W("Não existem registos selecionados para envio de e-mail")
            Exit Sub
        End If
        _LSelecionados = ListaSelecionados

        Dim op As New JOpcoesEnvioEmail
        AddHandler op.EscolheuOpcoes, AddressOf EscolheuOpcoesEmail
        op.PopulateForm(_DadosAcesso)
        op.ShowDialog()

    End Sub

    ''' <summary>
    ''' Returns an empty string on success, otherwise a message prefixed with "Erro ao enviar
    ''' E-Mail". An exception gives the same prefix with no details.
    ''' </summary>
    Private Function EnvioEmailsAnexos(ByVal Anexos As List(Of Web.DALDTOs.DTOAnexoEmail), ByVal EmailDe As String,
                        ByVal EmailPara As String, ByVal Assunto As String, ByVal Mensagem As String) As String

        Dim Sendemail As New EmailService(_DadosEmail)
        Try
            Dim ErroEnvio As String = EnviaEmail(EmailDe, EmailPara, Assunto, Mensagem, Anexos, _DadosAcesso, _DadosEmail)
            If ErroEnvio = "" Then Return ""
            Dim str = " Erro ao enviar E-Mail " + Environment.NewLine + ErroEnvio
            Return str
        Catch ex As Exception
            Return "Erro ao enviar E-Mail "
        End Try
    End Function

    ''' <summary>
    ''' Handler for the options dialog. It stores the choices for the worker and builds a
    ''' confirmation that warns about an empty subject or message; EnviarEmails is passed to
    ''' MyMsg.YN as the callback.
    ''' </summary>
    Private Sub EscolheuOpcoesEmail(ByVal FormatoA5 As Boolean, ByVal ComLogotipo As Boolean,
                                    ByVal IdViaSel As Integer, ByVal EmailDe As String,
                                    ByVal AssuntoEnvio As String, ByVal MensagemEnvio As String)
        _FormatoA5 = FormatoA5
        _ComLogotipo = ComLogotipo
        _IdViaSel = IdViaSel
        _EmailDe = EmailDe
        _Assunto = AssuntoEnvio
        _Mensagem = MensagemEnvio


        'Confirmação de envio do e-mail...
        Dim StrMsgTitulo As String = ""
        If String.IsNullOrEmpty(_Assunto) Then
            StrMsgTitulo = "Não indicou o assunto do e-mail." & vbCrLf
        End If
        If String.IsNullOrEmpty(_Mensagem) Then
            StrMsgTitulo = StrMsgTitulo & "Não há mensagem indicada para o envio." & vbCrLf
        End If

        Dim title = "Confirma o re-envio de e-mail para os registos selecionados?"
        If Not String.IsNullOrWhiteSpace(StrMsgTitulo) Then title = StrMsgTitulo & title
        MyMsg.YN(title, AddressOf EnviarEmails)
    End Sub

    Private Sub EnviarEmails()
        callprogressbar()
    End Sub

    Private Sub tbnFiltrar_Click(sender As Object, e As EventArgs) Handles tbnFiltrar.Click
        FiltraDados()
    End Sub

    ''' <summary>
    ''' The ID column holds the Estado strings FiltraDados compares against; "" means no state
    ''' filter, and "Erro" is handled as a special case.
    ''' </summary>
    Private Sub FillComboEstado()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        dt.Rows.Add("", "<Todos>")
        dt.Rows.Add("Enviado", "Enviado")
        dt.Rows.Add("Não Enviado", "Não Enviado")
        dt.Rows.Add("Erro", "Com erros")
        dt.AcceptChanges()

        cmbEstado.DataSource = dt
        cmbEstado.DisplayMember = "Descricao"
        cmbEstado.ValueMember = "ID"
    End Sub

    Private Sub txtNome_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtNome.EnterKeyDown
        FiltraDados()
    End Sub

    Private Sub txtEmail_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtEmail.EnterKeyDown
        FiltraDados()
    End Sub

    Private Sub txtDocumentos_EnterKeyDown(objSender As Object, objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtDocumentos.EnterKeyDown
        FiltraDados()
    End Sub

    ''' <summary>
    ''' Changes made while the combo lacks focus, such as binding its DataSource in FillComboEstado,
    ''' do not start a filter.
    ''' </summary>
    Private Sub cmbEstado_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbEstado.SelectedValueChanged
        If Not cmbEstado.Focused Then
            Exit Sub
        End If

        FiltraDados()
    End Sub
End Class
