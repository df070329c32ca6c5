' Lets the user pick one of two pending-documents reports (by responsible party or by family) and
' either download it as PDF or Excel or email a copy to each recipient. PopulateForm must run
' first: it stores the access data, the date range and both document lists, fills the report
' combo, and prefills the sender, subject and message. On OK, the download path calls the reports
' service directly and sends the bytes. The email path runs a per-recipient loop inside a
' progress-bar task. That loop fills _listaResultados and _erroBarraProgresso, which the
' completion callback then reads to show errors or a done message.
Imports MilaLia.Core.Shared
Imports MilaLia.Reporting.FrameworkExceptions
Imports Faturacao.Shared
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.Domain.Helpers
Imports Faturacao.Web.Services
Imports Faturacao.DBASE
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao.Mapas
Imports TaskBarEx

Public Class JOpcoesDocsPendentes
    Inherits MilaLia.Core.Web.FormBase
    ''' <summary>
    ''' Email settings read from the session in PopulateForm and passed unchanged to every
    ''' Utils.EnviaEmail call.
    ''' </summary>
    Private dadosEmail As DadosEmailAlunos
    Private _ConnIdent As String
    Private _dadosAcesso As AcessoServico
    ''' <summary>
    ''' The filtered set that every report is built from; _listaDocsAll below is only used by the
    ''' family report and the family grouping.
    ''' </summary>
    Private _listaDocs As List(Of DocumentosPendentes) = New List(Of DocumentosPendentes)
    Private _listaDocsAll As List(Of DocumentosPendentes) = New List(Of DocumentosPendentes)
    ''' <summary>
    ''' Messages collected by the email loops; each loop resets it at its start and
    ''' ConcluiMapaPendentesEnvio reads it afterwards.
    ''' </summary>
    Private _listaResultados As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Exception text captured when RunTask throws; an empty string means no failure.
    ''' </summary>
    Private _erroBarraProgresso As String = ""
    Private _servMapas As MapasService = New MapasService()
    Private _dataInicio As DateTime
    Private _dataFim As DateTime
    ''' <summary>
    ''' Created anew for each email run in CallProgressBarEnvioPorEmail; the email loops report
    ''' through it, so they must only run inside that call.
    ''' </summary>
    Private _pbar As TaskBarEx.FrmProgressBar

    ''' <summary>
    ''' Stores the inputs used by every later report call; until it runs the lists are empty, so OK
    ''' only warns that there is nothing to print.
    ''' </summary>
    Public Sub PopulateForm(ByVal acesso As AcessoServico,
                            ByVal listaDocs As List(Of DocumentosPendentes),
                            ByVal listaDocsAll As List(Of DocumentosPendentes),
                            ByVal di As DateTime,
                            ByVal df As DateTime)
        Me.dadosEmail = SessionHelper.DadosEmailAlunos
        _dadosAcesso = acesso
        _ConnIdent = ApplicationHelper.CnnIdent()
        _listaDocs = listaDocs
        _listaDocsAll = listaDocsAll
        _dataInicio = di
        _dataFim = df
        PreencheComboMapa()

        ' Sender comes from the configured mail for this connection, and message and subject come
        ' from the access settings; the user may edit all three before sending.
        txtDe.Text = AcessoServico.GetMail(_ConnIdent)
        txtMensagem.Text = acesso.MsgEmaiDocsVenda
        txtAssunto.Text = acesso.AssuntoDocsVenda
    End Sub
    ''' <summary>
    ''' Builds an in-memory two-row table so the combo's SelectedValue is 1 or 2, which BtOk_Click
    ''' maps to the responsible or the family report.
    ''' </summary>
    Private Sub PreencheComboMapa()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Valor", GetType(String))
        dt.AcceptChanges()

        dt.Rows.Add(1, "Pendentes por responsável")
        dt.Rows.Add(2, "Pendentes por familia")

        dt.AcceptChanges()

        Me.cmbMapa.DataSource = dt
        Me.cmbMapa.DisplayMember = "Valor"
        Me.cmbMapa.ValueMember = "ID"
    End Sub


    Private Sub JOpcoesDocsPendentes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Private Sub BtOk_Click(sender As Object, e As EventArgs) Handles BtOk.Click
        ' An empty filtered list stops both the email and the download path before anything is
        ' generated.
        If _listaDocs.Count = 0 Then
            MyMsg.W("Não existem registos para imprimir")
            Exit Sub
        End If

        ' Any value other than 1 or 2 matches no branch below, so nothing happens.
        Dim IdMapa As Integer = CInt(cmbMapa.SelectedValue)

        Dim excel As Boolean = chkExcel.Checked
        Dim comDetalhe As Boolean = chkComDetalhes.Checked

        If chkEnviarPorEmail.Checked Then

        ' Sender and subject are required only when emailing; an empty message body is accepted.
        If String.IsNullOrEmpty(txtDe.Text) Then
            MyMsg.W("Indique o email emissor")
            Exit Sub
        End If
        If String.IsNullOrEmpty(txtAssunto.Text) Then
            MyMsg.W("Indique o assunto de email")
            Exit Sub
        End If
        ' Copied into locals so the lambdas below capture plain strings instead of reading the
        ' text boxes while the task runs.
        Dim emailFrom As String = txtDe.Text
        Dim emailAssunto As String = txtAssunto.Text
        Dim emailMensagem As String = txtMensagem.Text


        If IdMapa = 1 Then

                ' The first lambda is the work run under the progress bar; the second runs when
                ' the bar finishes and reports the outcome.
                CallProgressBarEnvioPorEmail("EnvioEmailPendPorResp", Sub() ImprimirMapaPendentesPorResponsavelPorEmail(_dataInicio, _dataFim, _listaDocs, comDetalhe, excel, emailFrom, emailAssunto, emailMensagem), Sub() ConcluiMapaPendentesEnvio())

            ElseIf IdMapa = 2 Then
                CallProgressBarEnvioPorEmail("EnvioEmailPendPoFamilia", Sub() ImprimirMapaPendentesPorFamiliaPorEmail(_dataInicio, _dataFim, _listaDocs, comDetalhe, excel, emailFrom, emailAssunto, emailMensagem), Sub() ConcluiMapaPendentesEnvio())


            End If
        Else
            If IdMapa = 1 Then
                ImprimirResp(excel, comDetalhe)
            ElseIf IdMapa = 2 Then
                ImprimirFamilia(excel, comDetalhe)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the error text, creates a fresh progress bar and registers the completion action with
    ''' Terminou before starting the work. An exception from RunTask is stored as text rather than
    ''' propagated, so the completion form can show it.
    ''' </summary>
    Private Sub CallProgressBarEnvioPorEmail(ByVal taskName As String,
                                             ByVal metodo As Action,
                                             ByVal metodoConcluiu As Action)
        _erroBarraProgresso = ""
        _pbar = New TaskBarEx.FrmProgressBar(taskName, True)
        _pbar.SetTitle("")
        _pbar.Terminou(Sub() metodoConcluiu.Invoke())
        Try
            _pbar.RunTask(metodo)
        Catch ex As Exception
            _erroBarraProgresso = ex.ToString
        End Try
    End Sub
    ''' <summary>
    ''' Download path: the service returns the report bytes, and the Excel flag picks both the file
    ''' extension and the content type.
    ''' </summary>
    Private Sub ImprimirResp(ByVal excel As Boolean, ByVal detalhes As Boolean)
        Dim data As Byte() = _servMapas.ImprimeMapaPendentesPorResponsavel(_dataInicio, _dataFim, _listaDocs, excel, detalhes)

        If excel Then

            SendFile(data, "PendPorResp.xls", DownloadContentType.Excel)
        Else

            SendFile(data, "PendPorResp.pdf", DownloadContentType.PDF)
        End If

    End Sub
    Private Sub ImprimirFamilia(ByVal excel As Boolean, ByVal detalhes As Boolean)

        ' Unlike the responsible report, the family report also receives the full list
        ' _listaDocsAll.
        Dim data As Byte() = _servMapas.ImprimeMapaPendentesPorFamilia(_dataInicio, _dataFim, _listaDocs, _listaDocsAll, excel, detalhes)

        If excel Then

            SendFile(data, "PendPorFamilia.xls", DownloadContentType.Excel)
        Else

            SendFile(data, "PendPorFamilia.pdf", DownloadContentType.PDF)
        End If

    End Sub

    ''' <summary>
    ''' Groups the documents by responsible party, renders one report per party and emails it to
    ''' that party's address. Each failure becomes a line in _listaResultados instead of stopping
    ''' the loop.
    ''' </summary>
    Private Sub ImprimirMapaPendentesPorResponsavelPorEmail(ByVal dataInicio As DateTime, ByVal datafim As DateTime, ByVal lista As List(Of DocumentosPendentes), ByVal mostraDetalhes As Boolean, ByVal excel As Boolean, ByVal emailDe As String, ByVal assunto As String, ByVal mensagem As String)
        _erroBarraProgresso = ""
        _listaResultados = New List(Of String)
        ' Placeholder range of 100 until the real number of entries is known.
        Dim _cont As Integer = 100
        _pbar.SetMinMaxProgressBar(1, 100)
        _pbar.ReportProgress(1, "", "Carregar dados...")
        Dim agService As AgendaService = New AgendaService()
        Dim dic As Dictionary(Of Integer, ResponsavelDocumentoPendente) = agService.GetPendentesPorResponsavelFinanceiro(lista, _dadosAcesso)

        ' Maximum is entries plus one, so the final "Concluido" report lands one step past the
        ' last entry; with 3 entries the range is 1..4, the loop reports 1, 2, 3 and the end
        ' reports 4.
        _cont = dic.Keys.Count() + 1
        _pbar.SetMinMaxProgressBar(1, _cont)
        _pbar.ReportProgress(1, "", "preparar envio...")


        Dim wsMapas As WsFaturacaoMapasV2 = New WsFaturacaoMapasV2(_dadosAcesso)
        Dim nomeEmpresa As String = wsMapas.GetNomeEmpresaFaturacao()
        ' A missing company name becomes an empty string before it reaches the renderer.
        If nomeEmpresa Is Nothing Then nomeEmpresa = ""

        Dim _count As Integer = 0
        For Each key In dic.Keys

            Dim itemResp As ResponsavelDocumentoPendente = dic.Item(key)
            Dim email As String = itemResp.Resp.Email

            ' Invalid address: logged by NIF and skipped before any report is generated for this
            ' party.
            If Utils.EEmailValido(itemResp.Resp.Email, False) = False Then
                _listaResultados.Add("Entidade: " & itemResp.Resp.Nif & " - E-mail inválido")
                _count += 1
                _pbar.ReportProgress(_count, "", "Processados " + CStr(_count) + " de " & dic.Count)
                Continue For
            End If


            ' Parties with no student documents are skipped without a message, only advancing the
            ' counter.
            If itemResp.ListaAlunosDoc.Count = 0 Then
                _count += 1

                _pbar.ReportProgress(_count, "", "Processados " + CStr(_count) + " de " & dic.Count)

                Continue For
            End If
            Dim data As Byte() = _servMapas.ImprimeMapaPendentesPorResponsavel(nomeEmpresa, dataInicio, datafim, itemResp, excel, mostraDetalhes)
            ' A null result from the renderer is logged and no email is attempted; the counter
            ' still advances below.
            If data Is Nothing Then
                _listaResultados.Add("Entidade: " & itemResp.Resp.Nif & ", falhou envio para este e-mail: " & email & " - Erro: " & "documento não foi gerado para envio devido a um erro")
            Else
                ' EnviaEmail's result is checked against an empty string: empty counts as success,
                ' and any other text is logged as the error. The attachment name is fixed as
                ' Pendentes.xls or Pendentes.pdf.
                Dim err As String = Utils.EnviaEmail(data, emailDe, email, assunto, mensagem, If(excel, "Pendentes.xls", "Pendentes.pdf"), _dadosAcesso, Me.dadosEmail)
                If err <> "" Then
                    _listaResultados.Add("Entidade: " + itemResp.Resp.Nif + ", falhou envio para este e-mail: " + email + " - Erro: " + err)
                End If
            End If

            _count += 1
            _pbar.ReportProgress(_count, "", "Processados " + CStr(_count) + " de " & dic.Count)

        Next

        _pbar.ReportProgress(_cont, "", "Concluido")

    End Sub
    ''' <summary>
    ''' Same flow as the responsible version, but per family: the report is generated once and sent
    ''' to each distinct address in the family's list.
    ''' </summary>
    Private Sub ImprimirMapaPendentesPorFamiliaPorEmail(ByVal dataInicio As DateTime, ByVal datafim As DateTime, ByVal lista As List(Of DocumentosPendentes), ByVal mostraDetalhes As Boolean, ByVal excel As Boolean, ByVal emailDe As String, ByVal assunto As String, ByVal mensagem As String)
        _erroBarraProgresso = ""
        _listaResultados = New List(Of String)

        Dim _cont As Integer = 100
        _pbar.SetMinMaxProgressBar(1, 100)
        _pbar.ReportProgress(1, "", "Carregar dados...")

        Dim agService As AgendaService = New AgendaService()
        ' Family grouping uses both the filtered list and _listaDocsAll.
        Dim dic As Dictionary(Of Integer, PendestesPorFamilia) = agService.GetPendentesPorFamilia(lista, _listaDocsAll)

        _cont = dic.Keys.Count() + 1
        _pbar.SetMinMaxProgressBar(1, _cont)
        _pbar.ReportProgress(1, "", "preparar envio...")

        Dim wsMapas As WsFaturacaoMapasV2 = New WsFaturacaoMapasV2(_dadosAcesso)
        Dim nomeEmpresa As String = wsMapas.GetNomeEmpresaFaturacao()
        If nomeEmpresa Is Nothing Then nomeEmpresa = ""

        Dim _count As Integer = 0
        For Each key In dic.Keys
            Dim item As PendestesPorFamilia = dic.Item(key)

            If item.ListaAlunosDoc.Count = 0 Then
                _count += 1
                _pbar.ReportProgress(_count, "", "Processados " + CStr(_count) + " de " & dic.Count)
                Continue For
            End If

            ' Distinct drops exact duplicate strings, so a repeated address gets the attachment
            ' once; addresses differing only in case remain separate.
            Dim lstEmails As List(Of String) = item.LstEmails.Distinct().ToList()

            Dim data As Byte() = _servMapas.ImprimeMapaPendentesPorFamilia(nomeEmpresa, dataInicio, datafim, item, excel, mostraDetalhes)

            If data Is Nothing Then
                ' If the report fails, all of the family's addresses are skipped, and the failure
                ' is logged once by process number.
                _listaResultados.Add("Entidade: " & item.NumProcAluno & ", falhou envio. Documento não foi gerado para envio devido a um erro")
                _count += 1
                _pbar.ReportProgress(_count, "", "Processados " + CStr(_count) + " de " & dic.Count)
                Continue For
            End If

            For Each email In lstEmails
                ' An invalid address is logged by the student's process number but does not stop
                ' sending to the family's other addresses.
                If Utils.EEmailValido(email, False) = False Then
                    _listaResultados.Add("Entidade: " & item.NumProcAluno & " - E-mail inválido")
                Else
                    Dim err As String = Utils.EnviaEmail(data, emailDe, email, assunto, mensagem, If(excel, "Pendentes.xls", "Pendentes.pdf"), _dadosAcesso, Me.dadosEmail)
                    If err <> "" Then
                        _listaResultados.Add("Entidade: " & item.NumProcAluno & ", falhou envio para este e-mail: " & email & " - Erro: " & err)
                    End If
                End If
            Next

            _count += 1
            _pbar.ReportProgress(_count, "", "Processados " + CStr(_count) + " de " & dic.Count)

        Next

        _pbar.ReportProgress(_cont, "", "Concluido")

    End Sub


    ''' <summary>
    ''' Runs after the task ends. It first lists any per-recipient errors, then shows either the
    ''' captured exception or "Concluido", so two dialogs can appear in turn.
    ''' </summary>
    Private Sub ConcluiMapaPendentesEnvio()


        If _listaResultados.Count > 0 Then
            Dim aviso As New JListarMensagensTexto
            aviso.PopulateForm(_listaResultados, "Erros no envio de e-mail")
            aviso.ShowDialog()

        End If
        If _erroBarraProgresso <> "" Then
            Dim aviso As New JAvisos
            aviso.PopulateForm(New List(Of String) From {_erroBarraProgresso})
            aviso.ShowDialog()

        Else
            MyMsg.W("Concluido")
        End If


    End Sub

    Private Sub chkEnviarPorEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnviarPorEmail.CheckedChanged
        ' Reacts only when the checkbox has focus, i.e. a user click, so programmatic changes do
        ' not toggle the email group's visibility.
        If Not chkEnviarPorEmail.Focused Then Exit Sub
        gBoxEmail.Visible = chkEnviarPorEmail.Checked

    End Sub
End Class
