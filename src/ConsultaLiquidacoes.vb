Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.Services
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core.Shared.Extensions
Imports Faturacao.DBASE.Services
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports ServiceStack
Imports Faturacao.DBASE.Models.Documentos
Imports Faturacao.Logs
Imports Faturacao.Logs.Models
Imports Faturacao.DBASE.Models.Agenda
Imports MilaLia.Core.Web
Imports Faturacao.Services
Imports Faturacao.API.V1
Imports TaskBarEx
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Common.Resources
Imports System.Drawing

Partial Public Class ConsultaLiquidacoes
    Inherits UserControlBase
    Implements ISecure

    ''' <summary>
    ''' Full result of the last CarregaDados, ordered by ModifiedOnExternal. FiltraPreenche only
    ''' derives filtered copies from it, so filter changes never lose documents.
    ''' EnviaEmailIndividual also searches it by receipt id.
    ''' </summary>
    Private _ListaDocs As New List(Of DocumentoDeLiquidacao)
    Private DadosAcesso As AcessoServico
    Private _LstAgenda As List(Of Agenda)
    Private DcResponsaveis As Dictionary(Of Integer, Responsavel)
    ''' <summary>
    ''' Built by PreencheDadosEnvio from the checked rows and keyed by entity.
    ''' EnviarEmailComOuSemErros may prune it before it is handed to the confirmation form and the
    ''' background send.
    ''' </summary>
    Private DcDocsCliente As New Dictionary(Of String, List(Of Documento))
    ''' <summary>
    ''' Written by the background email task and read by ConcluiuEnvioEmails. Any non-empty text is
    ''' shown to the user as an error.
    ''' </summary>
    Private ErroBarraProgresso As String = ""
    Private ListaAlunos As New List(Of DadosAluno)
    Private AlunosServ As New AlunosService
    Private ApiAgenda As AgendaService
    Private _NIFEscola As String = ""
    Private dadosEmail As DadosEmailAlunos
    Private _FiltroCliente As String = ""
    Private taxaCambio As Double
    ''' <summary>
    ''' Bulk-print state: the error text, the selected documents and the merged PDF are filled by
    ''' ExecutarImprimirTodos and consumed by ConcluiuImprimirTodos.
    ''' </summary>
    Private _ErroBarraProgressoTodos As String = ""
    Private TodosDocumentos As New List(Of DocumentoDeLiquidacao)
    Private Pdf As Byte()
    Private Ent As String = "NIF"
    Private IDUtilizador As String
    ''' <summary>
    ''' Send logs returned by the email service. A non-empty list makes ConcluiuEnvioEmails show the
    ''' log window and reload the grid.
    ''' </summary>
    Private DadosLog As New List(Of GenericLog(Of EnvioDeEmail))
    Private ConnIdent As String
    ''' <summary>
    ''' Keyed by ExternalIDRecibo. A key's presence drives the "Sim" in the emailed column and the
    ''' not-sent filter in FiltraPreenche.
    ''' </summary>
    Private DicIdDocDetalheEnvio As New Dictionary(Of String, DetalhesEnvioDocEmail)
    Private _DataInicioDoc As DateTime
    Private _DataFimDoc As DateTime
    Dim _Utilizador As String = ""
    ''' <summary>
    ''' Ids of receipts that have internal observations; PreencheDG uses it to choose the notes
    ''' icon.
    ''' </summary>
    Dim _hashDocsComNotas As New HashSet(Of String)

    Private TaskEmail As TaskService
    Private PopupMsgProgress As JMensagemProgess
    ''' <summary>
    ''' Options from SetDataAndCallProgressBar, stored here because ExecutarEnvioEmails runs later
    ''' on the task and reads them. The subject keeps its previous value when an empty one is
    ''' passed.
    ''' </summary>
    Private AssuntoEnvio As String = "Envio de Documentos"
    Private MensagemEnvio As String = ""
    Private EmailDe As String = ""
    Private IdVia As Integer
    Private FormatoA5 As Boolean
    Private ComLogotipo As Boolean
    ''' <summary>
    ''' Set only when cancellation fails, so that ConfirmouEstornar knows which receipt to reverse.
    ''' </summary>
    Dim _ReciboSelecionado As DocumentoLiquidacao

    ''' <summary>
    ''' Order matters here. _LstAgenda and the dates must be set before CarregaDados uses them, and
    ''' DadosAcesso before PreencheDG calls GetPrimeiroTipoDoc. IDUtilizador and _Utilizador are
    ''' filled last and are only needed later by logging.
    ''' </summary>
    Public Sub PopulateForm(Acesso As AcessoServico, LstAgenda As List(Of Agenda), DcResponsaveis As Dictionary(Of Integer, Responsavel), FiltroCliente As String, DataInicioFiltro As DateTime, DataFimFiltro As DateTime)
        _NIFEscola = SessionHelper.NIFEscola
        _LstAgenda = LstAgenda
        _DataInicioDoc = DataInicioFiltro
        _DataFimDoc = DataFimFiltro
        _FiltroCliente = FiltroCliente
        ' dadosEmail is needed by EnviaEmailIndividual and by the background send.
        Me.SetDadosEmail()
        Me.DcResponsaveis = DcResponsaveis
        DadosAcesso = Acesso
        ApiAgenda = New AgendaService
        ConnIdent = ApplicationHelper.CnnIdent()
        ' Runs before the data loads, so btnAnular's visibility is decided once per population.
        ConfiguraPermissoes()
        AlteraNomesControlos()
        CarregaDados()
        FiltraPreenche()
        BtImprimirTodos.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimirTodos.Text = ""
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador
    End Sub


    Sub SetDadosEmail()
        dadosEmail = SessionHelper.DadosEmailAlunos
    End Sub

    ''' <summary>
    ''' Only re-filters the cached _ListaDocs; CarregaDados is not called. Documents outside the
    ''' date range used in the last load therefore do not appear until a later reload.
    ''' </summary>
    Public Sub RefrescaDadosRelatorioFiltros(FiltroCliente As String, DataInicioFiltro As DateTime, DataFimFiltro As DateTime)
        _FiltroCliente = FiltroCliente
        _DataInicioDoc = DataInicioFiltro
        _DataFimDoc = DataFimFiltro
        FiltraPreenche()
    End Sub

    Private Sub AlteraNomesControlos()
        ' The entity column header depends on how this school identifies its clients.
        Dim Txt As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        dgtNIF.HeaderText = Txt
    End Sub

    ''' <summary>
    ''' Rebuilds every row. Rows without ExternalIDRecibo get the generic REC description, a
    ''' read-only checkbox and no print icon or tooltips. Rows with an id get their own description,
    ''' the emailed status, print and notes icons, and reversal styling.
    ''' </summary>
    Private Sub PreencheDG(Lista As List(Of DocumentoDeLiquidacao))
        'tem de ser aqui porque a Resources só funciona quando a janela já está desenhada. Se estiver no iniializecomponents() não funciona
        Dim cc As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.printer)
        Dim dd As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Importar)
        Dim ee As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Notas)
        DGDocumentos.Rows.Clear()
        Dim Descr As String = DadosAcesso.GetPrimeiroTipoDoc(TipoDoc.REC)
        For Each doc In Lista
            ' When the school identifies clients by process number or code, the entity column
            ' shows CodEntidade instead of NIF.
            Dim aa As String = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola), doc.CodEntidade, doc.NIF)
            Dim RowNum As Integer = 0
            If doc.ExternalIDRecibo = "" Then
                ' The values must follow the grid's column order. This branch passes no image, so
                ' the print column stays empty.
                RowNum = DGDocumentos.Rows.Add(Descr, doc.DataDoc.Value.ToString("dd-MM-yyyy"), doc.NomeCliente, aa, False, "", doc.Valor.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), False)
                ' A read-only checkbox cannot be ticked by the user, and chkTodos and
                ' GetDocumentosSelecionados skip these rows as well.
                DGDocumentos.Rows(RowNum).Cells(dgChkDoc.Index).ReadOnly = True
                DGDocumentos.Rows(RowNum).Tag = doc
            Else
                Dim dr As DocumentoDeLiquidacao = doc
                Dim TxtRef As String = ""
                Dim TxtToolTipEnviadoEmail As String = ""
                Dim corRef As Drawing.Color = Drawing.Color.Green
                ' Any send record marks the row "Sim". It turns red when that record has errors,
                ' and is green otherwise.
                If DicIdDocDetalheEnvio.ContainsKey(doc.ExternalIDRecibo) Then
                    Dim det As DetalhesEnvioDocEmail = DicIdDocDetalheEnvio.Item(doc.ExternalIDRecibo)
                    TxtRef = "Sim"
                    If det.TemErros Then
                        corRef = Drawing.Color.Red
                    End If
                    ' With 3 sends and 1 error the tooltip reads "Nº de envios: 3, Nº de Erros 1".
                    TxtToolTipEnviadoEmail = "Nº de envios: {0}, Nº de Erros {1}".FormatWith(det.NumEnvios, det.Erros.Count)
                End If
                RowNum = DGDocumentos.Rows.Add(doc.GetDescricaoDoc, doc.DataDoc.Value.ToString("dd-MM-yyyy"), doc.NomeCliente, aa, False, TxtRef, doc.Valor.ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola), False, cc)
                With DGDocumentos.Rows(RowNum)
                    .Cells(dgImgImprimir.Index).ToolTipText = "Imprimir Recibo"
                    .Cells(colObs.Index).ToolTipText = "Adicionar / ver observações internas"
                    .Tag = doc
                    .Cells(dgtEnviadoEmail.Index).Style.ForeColor = corRef
                    .Cells(dgtEnviadoEmail.Index).ToolTipText = TxtToolTipEnviadoEmail
                    If Not _hashDocsComNotas.Contains(doc.ExternalIDRecibo) Then
                        .Cells(colObs.Index).Value = dd
                    Else
                        .Cells(colObs.Index).Value = ee
                    End If
                    ' A reversal document is only greyed. A document that has produced a reversal
                    ' is greyed and struck through. Estorno is checked first, so it wins if both
                    ' are set.
                    If dr.Estorno Then
                        MarcarLinhaComoEstorno(DGDocumentos.Rows(RowNum), dr.Obs)
                    Else
                        If Not String.IsNullOrEmpty(dr.IdEstornoGerado) Then
                            MarcarLinhaComoEstornado(DGDocumentos.Rows(RowNum), dr.Obs)
                        End If
                    End If
                End With
            End If
            ' Both branches leave the document in Tag, which every handler relies on to recover
            ' the row's data.
            DGDocumentos.Rows(RowNum).Tag = doc
        Next
        ' Each value is rounded to two decimals before summing, over all listed rows including
        ' reversals and rows without an id; 12.5 and 7.25 give "19.75" followed by the currency.
        txtTotal.Text = Lista.Sum(Function(x) Utils.Arredonda(x.Valor, 2)).ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    Private Sub MarcarLinhaComoEstorno(dr As DataGridViewRow, Obs As String)
        dr.Cells(dgtDoc.Index).ToolTipText = "Documento de estorno (" & Obs & ")"
        dr.DefaultCellStyle.BackColor = Drawing.Color.FromArgb(204, 204, 204)
    End Sub

    Private Sub MarcarLinhaComoEstornado(dr As DataGridViewRow, Obs As String)
        dr.DefaultCellStyle.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!, Drawing.FontStyle.Strikeout, Drawing.GraphicsUnit.Point, CType(0, Byte))
        dr.Cells(dgtDoc.Index).ToolTipText = "Documento estornado (" & Obs & ")"
        dr.DefaultCellStyle.BackColor = Drawing.Color.FromArgb(204, 204, 204)
    End Sub

    ''' <summary>
    ''' Utils.EnviaEmail is treated as successful when it returns empty text; any other text is the
    ''' error shown. The result is returned so that ConfirmouImprimir can stop at the first failed
    ''' recipient.
    ''' </summary>
    Private Function EnviaEmailIndividual(IdDoc As String, Doc As Byte(), EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String) As Boolean
        Dim email As New EmailService(dadosEmail)

        Dim txt As String = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)
        Dim resEmail As Boolean = False
        If txt = "" Then
            MyMsg.W("Email Enviado")
            resEmail = True
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara & Environment.NewLine & txt)
            resEmail = False
        End If

        ' Searches the unfiltered list, so the log is still written if the row has since been
        ' filtered out. No log is written when the id is not found.
        Dim dr As DocumentoDeLiquidacao = _ListaDocs.Find(Function(x) x.ExternalIDRecibo = IdDoc)
        If dr IsNot Nothing Then
            Dim Resultdo As String = If(txt = "", "Enviado", "Não Enviado")

            Dim DocEmail As New EnvioDeEmail.DocsEmail With {.IDDoc = IdDoc, .NumDoc = dr.NumDoc}
            Dim LstDocs As New List(Of EnvioDeEmail.DocsEmail)
            LstDocs.Add(DocEmail)
            Dim Serv As New LogsService
            Dim L As GenericLog(Of EnvioDeEmail) = Serv.GravaLogEnvioDocumentoEmail(LstDocs, EmailPara, Resultdo, dr.NIF, "", txt, IDUtilizador, "ConsultaLiquidacoes ()=> EnviaEmailIndividual", _Utilizador)
        End If

        Return resEmail
    End Function

    ''' <summary>
    ''' Opened right after the task starts. ConcluiuEnvioEmails closes it when the task finishes.
    ''' </summary>
    Private Sub AbreJanelaProgress(NomeTarefa As String)
        PopupMsgProgress = New JMensagemProgess
        PopupMsgProgress.Text = "Envio de Emails"
        PopupMsgProgress.PopulateForm("A processar o envio de E-mails", NomeTarefa)
        PopupMsgProgress.Show()
    End Sub

    ''' <summary>
    ''' Runs on the TaskService. Errors and logs are reset first so that results from a previous run
    ''' are not shown again.
    ''' </summary>
    Private Sub ExecutarEnvioEmails()
        ErroBarraProgresso = ""
        DadosLog = New List(Of GenericLog(Of EnvioDeEmail))
        Dim Erros As New List(Of String)
        Try
            Dim Serv As New DocumentosService
            Dim ret As DocumentosService.ResultEnvioEmail = Serv.ExecutarEnvioEmails(DadosAcesso, FormatoA5, ComLogotipo, ConnIdent, IdVia, EmailDe, AssuntoEnvio, MensagemEnvio,
                                                                                     dadosEmail, DcDocsCliente, IDUtilizador, _Utilizador, "ConsultaLiquidacoes ()=> ExecutarEnvioEmails",
                                                                                     0, TaskEmail)
            Erros = ret.Erros
            DadosLog = ret.LogEmail
            If Erros.Count > 0 Then
                ErroBarraProgresso = String.Join(vbCrLf, Erros)
            End If
        Catch ex As Exception
            ErroBarraProgresso = ex.ToString()
        Finally
            ' Runs in Finally, so the completion callback still fires after an exception.
            Me.SetAsyncTaskAsFinished()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the progress popup and then reports errors. It reloads the grid only when logs came
    ''' back, which refreshes the emailed column.
    ''' </summary>
    Private Sub ConcluiuEnvioEmails()
        If PopupMsgProgress IsNot Nothing Then
            PopupMsgProgress.Close()
            PopupMsgProgress.Dispose()
        End If
        If ErroBarraProgresso <> "" Then
            Dim frm As New JAvisos
            frm.PopulateForm(New List(Of String)({ErroBarraProgresso}))
            frm.ShowDialog()
        Else

        End If

        If DadosLog.Any Then
            Dim j As New JMostraLogsEmails
            j.PopulateForm(DadosLog)
            j.ShowDialog()
            CarregaDados()
            FiltraPreenche()
        End If
    End Sub

    Private Function EmailsValidos(LstDocs As List(Of Documento)) As List(Of String)
        Return Utils.EmailsValidos(LstDocs, _NIFEscola)
    End Function

    ''' <summary>
    ''' Callback from JConfirmaEnvioEmail. It copies the chosen options into fields before starting
    ''' the task, because the task reads them from there.
    ''' </summary>
    Private Sub SetDataAndCallProgressBar(emailOrigem As String, assunto As String, message As String, numVia As Integer, folhaA5 As Boolean, usaLogotipo As Boolean)
        IDUtilizador = SessionHelper.PKUtilizador.ToString
        IdVia = numVia
        FormatoA5 = folhaA5
        ComLogotipo = usaLogotipo
        EmailDe = emailOrigem
        If assunto <> "" Then AssuntoEnvio = assunto
        If message <> "" Then MensagemEnvio = message
        _NIFEscola = SessionHelper.NIFEscola
        Ent = "Nif"
        _Utilizador = Utils.DaNomeUtilizador
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then
            Ent = "Entidade"
        End If
        Dim nome As String = "EnviarDocumentosEmailREC"
        ' The fixed task name lets TaskService refuse a second concurrent receipt-email run.
        If TaskService.IsRunning(nome) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
        Else
            TaskEmail = New TaskService
            TaskEmail.RunTask(nome, AddressOf ExecutarEnvioEmails, AddressOf ConcluiuEnvioEmails, Nothing)
            AbreJanelaProgress(nome)
        End If
    End Sub

    ''' <summary>
    ''' With no sendable client, only the errors are shown. With some errors, the user can send to
    ''' the rest. With none, sending proceeds directly.
    ''' </summary>
    Private Sub btEnviarEmail_Click(sender As Object, e As EventArgs) Handles btEnviarEmail.Click
        Dim Erros As List(Of String) = PreencheDadosEnvio()
        Erros = Erros.Distinct.ToList
        If Erros.Count > 0 Then
            If DcDocsCliente.Count = 0 Then
                'todos com erros -> exibe erros
                MyMsg.W(String.Join(vbNewLine, Erros), "Erros")
            Else
                Dim Str As String = "Existe(m) e-mail(s) inválido(s) ou em falta. Verifique o(s) e-mail(s) do(s) destinatário(s) do(s) documento(s) selecionado(s)."

                MyMsg.YN(Str & vbCrLf & "Pretende enviar para os restantes?", "Erros de Email", Sub() EnviarEmailComOuSemErros(True))
            End If
        Else
            EnviarEmailComOuSemErros(False)
        End If
    End Sub

    ''' <summary>
    ''' When comErros is set, empty addresses are removed from each client's ListaEmails, then
    ''' documents whose Cliente.Email is empty are dropped. Clients left with no documents are
    ''' removed, and the method aborts if none remain.
    ''' </summary>
    Public Sub EnviarEmailComOuSemErros(ByVal comErros As Boolean)
        If comErros Then
            Dim del As New List(Of String)
            For Each kvp As KeyValuePair(Of String, List(Of Documento)) In DcDocsCliente
                Dim lstDocsCliente As List(Of Documento) = kvp.Value
                For Each doc As Documento In lstDocsCliente
                    doc.Cliente.ListaEmails.RemoveAll(Function(x) String.IsNullOrEmpty(x))
                Next
                lstDocsCliente.RemoveAll(Function(x) String.IsNullOrEmpty(x.Cliente.Email))
                If lstDocsCliente.Count = 0 Then
                    Dim NifEntidade As String = kvp.Key
                    del.Add(NifEntidade)
                End If
            Next
            ' Keys are removed after the loop, because a Dictionary cannot be modified while it is
            ' being enumerated.
            For Each s As String In del
                If DcDocsCliente.ContainsKey(s) Then
                    DcDocsCliente.Remove(s)
                End If
            Next
            If DcDocsCliente.Count = 0 Then
                MyMsg.W("Não existem emails válidos para enviar documentos")
                Exit Sub
            End If
        End If

        Dim service As API.V1.AcessoAoServico
        service = New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent())
        Dim acessoService As AcessoServico = service.Get(1)

        Dim defaultEmail As String = AcessoServico.GetMail(ConnIdent)

        ' Starts from the current-account subject and message and overrides each with the
        ' receipt-specific value when it is not Nothing; an empty string still overrides.
        Dim MSgInicial As String = acessoService.MsgEmailCC
        Dim Assunto As String = acessoService.AssuntoContaCorrente
        If acessoService.AssuntoDocsRecib IsNot Nothing Then Assunto = acessoService.AssuntoDocsRecib
        If acessoService.MsgEmaiDocsRecib IsNot Nothing Then MSgInicial = acessoService.MsgEmaiDocsRecib
        Dim frm2 As New JConfirmaEnvioEmail
        frm2.PopulateForm(defaultEmail, Assunto, MSgInicial, AddressOf SetDataAndCallProgressBar, DcDocsCliente)
        frm2.ShowDialog()
    End Sub

    ''' <summary>
    ''' Replaces DcDocsCliente with data for the checked rows and returns the collected errors. An
    ''' empty list means everything is ready to send.
    ''' </summary>
    Public Function PreencheDadosEnvio() As List(Of String)
        Dim LstDocs As New List(Of DocumentoGeral)
        For Each dr As DataGridViewRow In DGDocumentos.Rows
            Dim chk As Boolean = CBool(dr.Cells(dgChkDoc.Index).Value)
            If chk Then
                Dim D As DocumentoDeLiquidacao = TryCast(dr.Tag, DocumentoDeLiquidacao)
                LstDocs.Add(New DocumentoGeral(D.ExternalIDRecibo, D.CodEntidade, D.NomeCliente, D.NIF, D.TipoDoc, D.TipoDocExternal, D.Serie, D.NumDoc, False))
            End If
        Next
        ' An empty dictionary means either nothing was checked or no recipient could be
        ' determined. The LstDocs count below tells the two cases apart.
        DcDocsCliente = Utils.GetDadosEnvioEmailDocumentosV2(LstDocs, DadosAcesso)
        Dim Erros As New List(Of String)
        'se DcDocsCliente.Count = 0 -> ou estão nao han doc selecionados ou entao noa tem email valido
        If DcDocsCliente.Count = 0 Then
            If LstDocs.Count > 0 Then
                'Existem mas não tem email
                Erros.Add("Não foi possivel determinar os destinatários de email dos documentos selecionados")
                Return Erros
            Else
                Erros.Add("Não existem documentos selecionados para enviar")
                Return Erros
            End If
        Else
            ' Flattens the documents of all clients so that their emails are validated in one
            ' pass.
            Dim LstDocsParaEnviar As List(Of Documento) = DcDocsCliente.SelectMany(Function(x) x.Value).ToList
            Return EmailsValidos(LstDocsParaEnviar)
        End If
    End Function

    ''' <summary>
    ''' Only image columns react, and header clicks with a negative RowIndex are ignored. Printing
    ''' is skipped for rows without a receipt id.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellContentClick
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        Dim column As DataGridViewColumn = dgv.Columns(e.ColumnIndex)
        If TypeOf column Is DataGridViewImageColumn Then
            If e.RowIndex >= 0 Then
                Dim row As DataGridViewRow = DGDocumentos.Rows(e.RowIndex)
                Dim doc As DocumentoDeLiquidacao = TryCast(row.Tag, DocumentoDeLiquidacao)
                If e.ColumnIndex = dgImgImprimir.Index Then
                    If doc.ExternalIDRecibo = "" Then Exit Sub
                    Imprimir(doc)
                ElseIf e.ColumnIndex = colObs.Index Then
                    AbreObservacao(doc.ExternalIDRecibo, doc.GetDescricaoDoc(), row)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The handler captures the row so that saving an observation swaps the icon at once.
    ''' _hashDocsComNotas keeps its old contents until CarregaDados runs again.
    ''' </summary>
    Private Sub AbreObservacao(IdDoc As String, descrDoc As String, row As DataGridViewRow)
        Dim frm As New JObservacoesInternas
        frm.PopulateForm(IdDoc, descrDoc)
        AddHandler frm.GravouDados, Sub() GravouObs(row)
        frm.ShowDialog()
    End Sub

    Private Sub GravouObs(row As DataGridViewRow)
        row.Cells(colObs.Index).Value = MyResources.GetIcon(MyResourcesIcons.Notas)
    End Sub

    ''' <summary>
    ''' Opens the print-options form for this single receipt; its Imprimiu event is handled by
    ''' ConfirmouImprimir.
    ''' </summary>
    Private Sub Imprimir(Recibo As DocumentoDeLiquidacao)
        Dim frm As New JOcoesImpressao
        Dim LstDocs As New List(Of InfoDocGerado)
        Dim infoDoc As New InfoDocGerado With {.IDdoc = Recibo.ExternalIDRecibo, .TipoDoc = Recibo.TipoDoc, .Numero = Recibo.NumDoc, .Serie = Recibo.Serie, .NifEntidade = Recibo.NIF, .CodigoEntidade = Recibo.CodEntidade}
        LstDocs.Add(infoDoc)
        frm.PopulateForm(Recibo.ExternalIDRecibo, LstDocs)
        AddHandler frm.Imprimiu, AddressOf ConfirmouImprimir
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The id comes from the event, but type, series and number come from the grid's current row,
    ''' which is the row clicked in DGDocumentos_CellContentClick.
    ''' </summary>
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)
        Dim row As DataGridViewRow = DGDocumentos.CurrentRow
        Dim TipoDoc2 As DocumentoDeLiquidacao = TryCast(row.Tag, DocumentoDeLiquidacao)
        Dim recibo As New Recibos
        recibo.Id = IdDoc
        recibo.TipoDoc = TipoDoc2.TipoDoc
        recibo.Serie = TipoDoc2.Serie
        recibo.NifEntidade = TipoDoc2.NIF
        recibo.Numero = TipoDoc2.NumDoc
        ' Falls back to CodEntidade when NIF is empty, so the request and the file name still
        ' carry an entity.
        If String.IsNullOrEmpty(recibo.NifEntidade) Then
            recibo.NifEntidade = TipoDoc2.CodEntidade
        End If
        Dim ConRec As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim Pdf As Byte() = ConRec.ImprimirRecibo(recibo, PapelA5, ComLogotipo, IdVia)
        If Pdf Is Nothing Then
            MyMsg.W("Erro ao imprimir recibo. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If
        ' NIF 123456789, type "RC", series "A" and number 7 produce "123456789-RCA7.pdf".
        Dim NomeFicheiro As String = recibo.NifEntidade & "-" & recibo.TipoDoc & recibo.Serie & recibo.Numero.ToString() + ".pdf"
        SendFile(Pdf, NomeFicheiro, MilaLia.Core.Shared.DownloadContentType.Pdf)
        If Pdf Is Nothing Then
        Else
            ' Recipients are emailed one at a time, and the loop stops at the first failure. The
            ' reload afterwards runs either way and updates the emailed column.
            If EnviarEmail Then
                For Each EmailPara In LstEmailPara
                    Dim ok As Boolean = EnviaEmailIndividual(IdDoc, Pdf, EmailDe, EmailPara, Assunto, Mensagem)
                    If Not ok Then Exit For
                Next
                CarregaDados()
                FiltraPreenche()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Always filters the cached _ListaDocs, never the previous result. The date range is inclusive
    ''' on the date part, and each document needs a DataDoc value.
    ''' </summary>
    Public Sub FiltraPreenche()
        Dim FiltroStr As String = _FiltroCliente.ToUpper
        Dim FiltroMostrar As List(Of DocumentoDeLiquidacao) = _ListaDocs.FindAll(Function(x) x.DataDoc.Value.Date >= _DataInicioDoc AndAlso x.DataDoc.Value.Date <= _DataFimDoc)
        ' CodEntidade and NIF are compared as prefixes against the upper-cased filter, and the
        ' comparison itself is case-sensitive.
        FiltroMostrar = FiltroMostrar.FindAll(Function(x) x.CodEntidade.StartsWith(FiltroStr) Or x.NIF.StartsWith(FiltroStr))
        ' A receipt counts as not sent when it has no send record, a record with zero sends, or at
        ' least as many errors as sends. With 2 sends and 2 errors it is kept; with 2 sends and 1
        ' error it is dropped.
        If chkNaoEnviadosPorEmail.Checked Then
            Dim Hash As New HashSet(Of String)
            For Each Doc In FiltroMostrar
                If Not DicIdDocDetalheEnvio.ContainsKey(Doc.ExternalIDRecibo) Then
                    Hash.Add(Doc.ExternalIDRecibo)
                End If
            Next
            ' Scans every send record, including ids outside the current list. The FindAll below
            ' keeps only ids that are in the list.
            For Each kvp As KeyValuePair(Of String, DetalhesEnvioDocEmail) In DicIdDocDetalheEnvio
                Dim Det = kvp.Value
                Dim Id As String = kvp.Key
                If Det.NumEnvios = 0 Then
                    Hash.Add(Id)
                Else
                    If Det.Erros.Count >= Det.NumEnvios Then
                        Hash.Add(Id)
                    End If
                End If
            Next

            ' When no receipt qualifies, Hash stays empty and the list shown is empty.
            FiltroMostrar = FiltroMostrar.FindAll(Function(x) Hash.Contains(x.ExternalIDRecibo))
        End If
        PreencheDG(FiltroMostrar)
    End Sub

    ''' <summary>
    ''' Replaces the documents, note ids and send details with fresh service data for the current
    ''' dates and agenda ids. The sort by ModifiedOnExternal fixes the row order in the grid.
    ''' </summary>
    Private Sub CarregaDados()
        Dim ApiObs As New API.V1.APIDocumentoObservacoes(ApplicationHelper.GetCnnStrIdent)
        _hashDocsComNotas = ApiObs.GetIdsDocComObservacoes
        Dim DocsLiqServ As New DocumentosLiquidacaoService
        ' Distinct keeps an agenda id from being sent more than once when several entries share
        ' it.
        Dim LstIdAgendas As List(Of Integer) = _LstAgenda.Select(Function(x) x.ID).Distinct.ToList
        _ListaDocs = DocsLiqServ.GetDocumentosAgenda(_DataInicioDoc, _DataFimDoc, LstIdAgendas)
        _ListaDocs = (From row In _ListaDocs
                      Order By row.ModifiedOnExternal
                      Select row).ToList
        Dim LstIdAlunos As List(Of Integer) = _LstAgenda.Select(Function(x) x.IdAluno).Distinct.ToList
        ListaAlunos = AlunosServ.GetAlunos(LstIdAlunos, SessionHelper.NIFEscola)
        Dim fatServ As New FaturacaoService
        DicIdDocDetalheEnvio = fatServ.GetDicIdDocDetalhesEnvioEmail
    End Sub

    Private Sub chkTodos_Click(sender As Object, e As EventArgs) Handles chkTodos.Click
        ' The grid is hidden while the boxes change and shown again afterwards. Rows without a
        ' receipt id are skipped, matching their read-only checkbox.
        DGDocumentos.Visible = False
        For Each dr As DataGridViewRow In DGDocumentos.Rows
            Dim D As DocumentoDeLiquidacao = TryCast(dr.Tag, DocumentoDeLiquidacao)
            If D Is Nothing Then Continue For
            If D.ExternalIDRecibo = "" Then
                Continue For
            End If
            dr.Cells(dgChkDoc.Index).Value = chkTodos.Checked
        Next
        DGDocumentos.Visible = True
    End Sub

    ''' <summary>
    ''' Returns checked rows that carry a document with a non-empty receipt id; the bulk print path
    ''' uses it.
    ''' </summary>
    Private Function GetDocumentosSelecionados() As List(Of DocumentoDeLiquidacao)
        Dim Docs As New List(Of DocumentoDeLiquidacao)

        For Each dr As DataGridViewRow In DGDocumentos.Rows
            Dim chk As Boolean = CBool(dr.Cells(dgChkDoc.Index).Value)
            If Not chk Then Continue For
            Dim D As DocumentoDeLiquidacao = TryCast(dr.Tag, DocumentoDeLiquidacao)
            If D Is Nothing Then Continue For
            If String.IsNullOrEmpty(D.ExternalIDRecibo) Then Continue For
            Docs.Add(D)
        Next
        Return Docs
    End Function

    ''' <summary>
    ''' Checks the selection before opening the options form. ConfirmouImprimirTodos checks it again
    ''' when the user confirms.
    ''' </summary>
    Private Sub BtImprimirTodos_Click(sender As Object, e As EventArgs) Handles BtImprimirTodos.Click
        Dim Docs As List(Of DocumentoDeLiquidacao) = GetDocumentosSelecionados()
        If Docs.Count = 0 Then
            MyMsg.W("Não há documentos para imprimir")
            Exit Sub
        End If
        Dim frm As New JConfirmaEnvioEmail
        frm.PopulateForm(AddressOf ConfirmouImprimirTodos, DcDocsCliente)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stores the chosen options in fields for the worker. pb.Run runs the worker and then the
    ''' completion step while the dialog is shown.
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
        _Utilizador = Utils.DaNomeUtilizador
        _NIFEscola = SessionHelper.NIFEscola
        Dim pb As New FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        pb.Run(Sub() ExecutarImprimirTodos(pb), Sub() ConcluiuImprimirTodos())
        pb.ShowDialog()
    End Sub

    ''' <summary>
    ''' The bar starts at 0..2, then is resized to the document count plus one once the count is
    ''' known. Each successful PDF advances one step, and Finally sets the bar to its maximum. For 3
    ''' receipts the maximum is 4; if two print, progress goes 1, 2, then 4.
    ''' </summary>
    Private Sub ExecutarImprimirTodos(pbar As FrmProgressBar)
        _ErroBarraProgressoTodos = ""
        Pdf = Nothing
        Dim ContNumFases = 2
        pbar.SetMinMaxProgressBar(0, ContNumFases)
        pbar.ReportProgress(0)
        Try
            Dim ConRec As New WsFaturacaoDocumentosV2(DadosAcesso)
            If TodosDocumentos.Count > 0 Then
                Dim LstDocs As New List(Of Recibos)
                For Each TipoDoc2 As DocumentoDeLiquidacao In TodosDocumentos
                    Dim DadosDoc As New Recibos
                    DadosDoc.Id = TipoDoc2.ExternalIDRecibo
                    DadosDoc.TipoDoc = TipoDoc2.TipoDoc
                    DadosDoc.NifEntidade = TipoDoc2.NIF
                    LstDocs.Add(DadosDoc)
                Next

                ContNumFases = LstDocs.Count + 1
                pbar.SetMinMaxProgressBar(0, ContNumFases)
                pbar.ReportProgress(0)
                Dim contDocsImpressos As Integer = 0
                Dim LstPDFs As New List(Of IO.Stream)
                For Each Doc As Recibos In LstDocs
                    ' This local Pdf shadows the field. The field is set only when the streams are
                    ' merged below.
                    Dim Pdf As Byte() = ConRec.ImprimirRecibo(Doc, FormatoA5, ComLogotipo, IdVia)
                    ' A receipt that returns no PDF is skipped, and the progress bar does not
                    ' advance for it.
                    If Pdf Is Nothing Then
                    Else
                        Dim mPDF As IO.Stream = New IO.MemoryStream(Pdf)
                        LstPDFs.Add(mPDF)
                        contDocsImpressos += 1
                        pbar.ReportProgress(contDocsImpressos)
                    End If
                Next
                If LstPDFs.Count > 0 Then
                    Pdf = Utils.JuntarVariosPDFsNumSo(LstPDFs)
                End If
            End If

        Catch ex As Exception
            _ErroBarraProgressoTodos = ex.ToString()
        Finally
            pbar.ReportProgress(ContNumFases)
        End Try
    End Sub

    ''' <summary>
    ''' The error window and the no-PDF warning can both appear. The merged file is downloaded as
    ''' Documentos.pdf only when a PDF exists.
    ''' </summary>
    Private Sub ConcluiuImprimirTodos()
        If _ErroBarraProgressoTodos <> "" Then
            Dim frm As New JAvisos
            frm.PopulateForm(New List(Of String)({_ErroBarraProgressoTodos}))
            frm.ShowDialog()
        End If
        If Pdf Is Nothing Then
            MyMsg.W("Não foi possivel imprimir o documento. Por favor aguarde uns segundos e tente novamente.")
            Exit Sub
        End If
        SendFile(Pdf, "Documentos.pdf", MilaLia.Core.Shared.DownloadContentType.Pdf)
    End Sub

    ''' <summary>
    ''' Cancellation is refused when no row is current, when the row has no document, for
    ''' invoice-receipt types, for a document that produced a reversal and for a reversal itself.
    ''' Only then is confirmation asked, with the document passed to AnularRecibo.
    ''' </summary>
    Private Sub bntAnular_Click(sender As Object, e As EventArgs) Handles btnAnular.Click
        Dim row As DataGridViewRow = DGDocumentos.CurrentRow
        If row Is Nothing Then
            MyMsg.W("Indique o Recibo que pretende Anular")
            Exit Sub
        End If

        Dim dadosDoc As DocumentoDeLiquidacao = TryCast(row.Tag, DocumentoDeLiquidacao)
        If dadosDoc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Recibo.")
            Exit Sub
        End If
        ' GetTiposDocs maps the abstract TipoDoc.FR to this service's document type codes.
        Dim cc As HashSet(Of String) = DadosAcesso.GetTiposDocs({TipoDoc.FR}.ToList)
        If cc.Contains(dadosDoc.TipoDoc) Then
            MyMsg.W("Não é possivel anular este tipo de documento porque se refere a uma fatura-recibo")
            Exit Sub
        End If
        If Not String.IsNullOrEmpty(dadosDoc.IdEstornoGerado) Then
            MyMsg.W("Este documento deu origem a um estorno, logo não é possivel anular. (" & dadosDoc.Obs & ")")
            Exit Sub
        End If
        If dadosDoc.Estorno Then
            MyMsg.W("Este documento é um estorno, logo não é possivel anular. (" & dadosDoc.Obs & ")")
            Exit Sub
        End If

        MyMsg.YN("Deseja Anular o Recibo " & dadosDoc.GetDescricaoDoc() & " ?", AddressOf AnularRecibo, dadosDoc)
    End Sub

    ''' <summary>
    ''' Refuses while documents are being generated elsewhere. It then asks the service to cancel.
    ''' On success it records the cancellation locally and reloads; on failure it offers a reversal
    ''' and returns before logging, so the log is written only after a successful service call.
    ''' </summary>
    Private Sub AnularRecibo(R As Object)
        Dim dadosDoc As DocumentoDeLiquidacao = TryCast(R, DocumentoDeLiquidacao)
        If dadosDoc Is Nothing Then
            MyMsg.W("Não é possivel Anular o Recibo.")
            Exit Sub
        End If

        If ApplicationHelper.EstaAGerarDocumentoAgenda Then
            MyMsg.W("Não pode continuar porque outro utilizador já está a gerar documentos.")
            Exit Sub
        End If

        Dim dados As New DocumentoLiquidacao With {.DataDoc = dadosDoc.DataDoc.Value,
                .DescricaoDoc = dadosDoc.GetDescricaoDoc, .IDdoc = dadosDoc.ExternalIDRecibo,
                .Numero = dadosDoc.NumDoc, .Serie = dadosDoc.Serie, .TipoDocumento = dadosDoc.TipoDoc, .TotalDocumento = dadosDoc.Valor}
        Dim ConRec As New WsFaturacaoDocumentosV2(DadosAcesso)
        _Utilizador = Utils.DaNomeUtilizador
        Dim Err As String = ""
        Dim Err2 As String = ""
        Dim OK As Boolean = ConRec.AnularRecibo(dados, Err)
        ' UsaIntegra is True only when neither of the two FaturacaoService checks is true for this
        ' school.
        Dim UsaIntegra = Not FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola)
        If FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            UsaIntegra = False
        End If
        If OK Then
            ' Err is overwritten here, so the log text becomes "Doc. Anulado:" followed by any
            ' local error.
            Err = "Doc. Anulado"
            Dim DocServ As New DocumentosLiquidacaoService
            Dim flag As Boolean = DocServ.AnulaDocumento(dadosDoc.ExternalIDRecibo, UsaIntegra, _Utilizador)
            If Not flag Then
                Err2 = "O Recibo foi anulado, mas um erro impediu de concluir o processo de gravação na agenda onde o documento foi emitido"
                MyMsg.W(Err2)
            End If
            CarregaDados()
            FiltraPreenche()
        Else
            _ReciboSelecionado = dados
            ' Simplified receipt types only show the service error; only other types are
            ' offered a reversal.
            Dim cc As HashSet(Of String) = DadosAcesso.GetTiposDocs({TipoDoc.ReciboSimplificado}.ToList)
            If cc.Contains(_ReciboSelecionado.TipoDocumento) Then
                MyMsg.W(Err)
            Else
                ' The exact service text about reversing is reworded to speak of cancelling. Any
                ' other error text is shown unchanged.
                If Err.Trim = "Não é permitido estornar um documento que não seja o último da série correspondente." Then
                    Err = "Não é permitido anular um documento que não seja o último da série correspondente."
                End If
                MyMsg.YN(Err & vbNewLine & "Se a mensagem acima refere que não é possível a anulação do documento por não ser o último da série, a solução passa por estornar o documento. Pretende estornar o documento?",
                         AddressOf ConfirmouEstornar)
            End If
            Exit Sub
        End If
        Dim Serv2 = New LogsService
        Dim dr As New Faturacao.ExternalServices.Domain.Documento
        dr.IDdoc = dadosDoc.ExternalIDRecibo
        dr.Numero = dadosDoc.NumDoc
        dr.TipoDocumento = dadosDoc.TipoDoc
        dr.Serie = dadosDoc.Serie
        Serv2.GravaLogAnularDocumento(dr, IDUtilizador, "JGestaoDocumentos ()=> AnularRecibo", Err & ":" & Err2, _Utilizador)
    End Sub

    ''' <summary>
    ''' btnAnular is shown for the listed user type or id. Otherwise, with no permissions
    ''' configured, the method exits and leaves the button as it was. If permissions are configured,
    ''' the button is shown when the Consultas_Liquidacoes permission allows it or the user is of an
    ''' administrator, listed or services type.
    ''' </summary>
    Sub ConfiguraPermissoes() Implements ISecure.ConfiguraPermissoes
        Dim IdUtil = SessionHelper.PKUtilizador
        If SessionHelper.TipoUtilizadorInovar OrElse IdUtil = 5 Then
            btnAnular.Visible = True
        Else
            If ApplicationHelper.TemPermissoesConfiguradas = False Then Exit Sub
            Dim Serv As New PermissoesService(ApplicationHelper.GetCnnStrIdent(), ApplicationHelper.CnnUtilizadores)
            Dim PermissoesUtilizador As FuncionarioPermissoes = Serv.GetFuncionarioConfiguracoes(IdUtil)
            Dim PermissaoAnularRecibos As PermissaoFuncionario = PermissoesUtilizador.Permissoes.FirstOrDefault(Function(x) x.Funcionalidade = TipoFuncionalidade.Consultas_Liquidacoes)
            Dim cc As Boolean = False
            If PermissaoAnularRecibos IsNot Nothing Then
                cc = PermissaoAnularRecibos.Permite
            End If

            ' Equivalent to cc OrElse administrator OrElse the listed type OrElse services; with
            ' the first three False, the result is TipoUtilizadorServicos.
            btnAnular.Visible = If(cc, cc, If(SessionHelper.TipoUtilizadorProgramaAdministrador, True, If(SessionHelper.TipoUtilizadorInovar, True, SessionHelper.TipoUtilizadorServicos)))
        End If
    End Sub

    ''' <summary>
    ''' Not offered under either of the two FaturacaoService checks. It opens the reversal form for
    ''' _ReciboSelecionado and reloads when that form saves.
    ''' </summary>
    Private Sub ConfirmouEstornar()
        If FaturacaoService.UsaInovarSIGE(SessionHelper.NIFEscola) OrElse FaturacaoService.UsaInovar_SAGE(SessionHelper.NIFEscola) Then
            MyMsg.W("Esta funcionalidade não está disponível")
            Exit Sub
        End If

        Dim L As New List(Of DocumentoLiquidacao) From {_ReciboSelecionado}
        Dim frm As New JEstornoRecibos
        frm.PopulateForm(L)
        AddHandler frm.GravouDados, AddressOf EstornouRecibo
        frm.ShowDialog()
    End Sub

    Private Sub EstornouRecibo()
        CarregaDados()
        FiltraPreenche()
    End Sub

    Private Sub chkNaoEnviadosPorEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkNaoEnviadosPorEmail.CheckedChanged
        ' The Focused test makes only user-driven changes refilter, so setting Checked from code
        ' does not redraw the grid.
        If chkNaoEnviadosPorEmail.Focused Then
            FiltraPreenche()
        End If
    End Sub
End Class
