' Lists billing results in a grid, prints a chosen document through a print-options dialog, and
' emails a generated PDF to one or more recipients. PopulateForm must run first: it stores the
' access and email settings and the result list, builds the document-to-email map, fills sender,
' subject and message, then calls MostraResultados. Clicking a row's print cell loads that
' document, locally or from the web service, and opens JOcoesImpressao. The send button checks the
' fields, generates the PDF for the current grid row, and sends and logs one email per address in
' the To box.
Imports System.Drawing
Imports System.Linq
Imports Faturacao.Web.Services
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices
Imports Faturacao.Logs
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.DBASE.Models.Documentos
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core

Public Class JResultadosRecibos
    Inherits MilaLia.Core.Web.FormBase

    Private _dadosAcesso As AcessoServico
    Private _dadosEmail As Faturacao.ExternalServices.Domain.DadosEmailAlunos
    ''' <summary>
    ''' Maps a document id to its recipients' emails. SetListaEmailClientes fills it, and
    ''' MostraResultados reads only the entry for the first result.
    ''' </summary>
    Private _dcIdDocEmail As New Dictionary(Of String, List(Of String))
    Private _lstResul As New List(Of ResultadosFaturacao)
    Private LinhaEscolhida As ResultadosFaturacao

    #Region "Populate"
    ''' <summary>
    ''' Order matters: _dadosAcesso and _lstResul must be set before SetListaEmailClientes, which
    ''' uses both, and the map must be built before MostraResultados reads it.
    ''' </summary>
    Public Sub PopulateForm(Acesso As AcessoServico, LstResul As List(Of ResultadosFaturacao))
        _dadosEmail = SessionHelper.DadosEmailAlunos
        _dadosAcesso = Acesso
        _lstResul = LstResul
        SetListaEmailClientes()
        txtDe.Text = AcessoServico.GetMail(ApplicationHelper.CnnIdent)
        txtAssunto.Text = Acesso.AssuntoDocsRecib
        txtMensagem.Text = Acesso.MsgEmaiDocsRecib

        MostraResultados(LstResul)

    End Sub

    #End Region


    Public Sub MostraResultados(LstResul As List(Of ResultadosFaturacao))
        Dim LinhaAdd As Integer
        Dim ImgOkVerde = StylerInit.ImgOkVerdeCellDG
        Dim ImgPrintCellDG = StylerInit.ImgPrintCellDG

        DGResultados.Rows.Clear()
        For Each r In LstResul
            ' Values follow the grid's column order: description, value in "n" format (for example
            ' 1234.5 shows with thousands grouping and two decimals), OK image, print image.
            LinhaAdd = DGResultados.Rows.Add(New Object() _
                                            {r.GetDescricaoDoc(),
                                             r.Valor.ToString("n"),
                                             ImgOkVerde, ImgPrintCellDG})
            ' The row keeps its result object in Tag, so the click and send handlers can get it
            ' back from the row.
            DGResultados.Rows(LinhaAdd).Tag = r
            DGResultados.Rows(LinhaAdd).Cells(dgImgImprimir.Index).ToolTipText = "Imprimir " & r.GetDescricaoDoc

        Next
        ' Each distinct message appears once, one per line, even when several results share it.
        TxtAvisos.Text = String.Join(vbCrLf, LstResul.Select(Function(x) x.Mensagem).Distinct)

        If LstResul.Count > 0 Then
            Dim listaEmails As New List(Of String)
            ' Only the first result's document prefills the To box, and repeated addresses are
            ' dropped.
            If _dcIdDocEmail.ContainsKey(LstResul(0).IdDoc) Then
                listaEmails = _dcIdDocEmail(LstResul(0).IdDoc).Distinct.ToList
                TxtPara.Text = String.Join(vbCrLf, listaEmails)
            End If
            ' With two or more addresses the box becomes multiline, one address per line, with no
            ' blank line added.
            If listaEmails.Count > 1 Then
                MudaTxtParaMultiline(False)
            End If
        End If

    End Sub
    Private Sub ImprimirRec(Id As String)
        Dim FormImp As New JOcoesImpressao
        Dim lstDocsImp As New List(Of InfoDocGerado)
        Dim NovoInfoDoc As New InfoDocGerado

        Dim DocsLiq As New DocumentosLiquidacaoService
        ' The local store is tried first. The web service history is queried only when the local
        ' lookup returns Nothing.
        Dim documentoLocal = DocsLiq.GetDocumento(Id)
        If documentoLocal Is Nothing Then
            Dim documentosService As New WsFaturacaoDocumentosV2(_dadosAcesso)
            Dim msgErro As String = ""
            Dim lst = documentosService.GetDocumentosHistorico(msgErro, New DadosFiltro(New List(Of String) From {Id}))
            ' A service error is reported before checking for an empty result, and both cases stop
            ' without opening the dialog.
            If Not String.IsNullOrEmpty(msgErro) Then
                MyMsg.W("Erro ao obter documento " & Environment.NewLine & msgErro)
                Exit Sub
            End If
            If lst Is Nothing OrElse lst.Count = 0 Then
                MyMsg.W("Documento não encontrado")
                Exit Sub
            End If
            ' Only the first document returned by the history query is used.
            With lst(0)
                NovoInfoDoc.IDdoc = Id
                NovoInfoDoc.CodigoEntidade = .Entidade
                NovoInfoDoc.TipoDoc = .TipoDoc
                NovoInfoDoc.Numero = .NumDoc
                NovoInfoDoc.Serie = .Serie
                NovoInfoDoc.NifEntidade = .NIF
            End With
        Else
            With documentoLocal
                NovoInfoDoc.IDdoc = Id
                NovoInfoDoc.CodigoEntidade = .CodEntidade
                NovoInfoDoc.TipoDoc = .TipoDocExternal
                NovoInfoDoc.Numero = .NumDoc
                NovoInfoDoc.Serie = .Serie
                NovoInfoDoc.NifEntidade = .NIF
            End With
        End If
        lstDocsImp.Add(NovoInfoDoc)
        FormImp.PopulateForm(Id, lstDocsImp)
        ' The handler is attached before ShowDialog, so a Imprimiu event raised while the modal
        ' dialog is open reaches ConfirmouImprimir.
        AddHandler FormImp.Imprimiu, AddressOf ConfirmouImprimir
        FormImp.ShowDialog()
    End Sub

#Region "Eventos"

    Private Sub DGResultados_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGResultados.CellContentClick
        ' Header cells report RowIndex -1 and have no row to read.
        If e.RowIndex < 0 Then Exit Sub
        Dim LinhaActual As DataGridViewRow = DGResultados.Rows(e.RowIndex)
        Dim DadosLinha As ResultadosFaturacao = TryCast(LinhaActual.Tag, ResultadosFaturacao)
        LinhaEscolhida = DadosLinha
        If e.ColumnIndex = dgImgImprimir.Index Then
            ImprimirRec(DadosLinha.IdDoc)
        End If
    End Sub

#End Region

    Private Sub EnviaEmail(Doc() As Byte, EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String, nif As String, nomeCli As String, nomeDocumento As String, idDoc As String, nomeUtilizador As String)
        Me.Cursor = Cursors.WaitCursor
        'Enviar Email
        Dim mailsvc As New EmailService(_dadosEmail)
        ' Utils.EnviaEmail returns an error text. An empty string means success, and the
        ' attachment is always named "Documento.pdf".
        Dim msgErro = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", _dadosAcesso, _dadosEmail)
        Me.Cursor = Cursors.Default
        Dim docSvc As New DocumentosService
        Dim logSvc As New LogsService
        Dim listaNomeId As New List(Of Tuple(Of String, String))
        listaNomeId.Add(New Tuple(Of String, String)(idDoc, nomeDocumento))
        ' A log entry is written for every attempt, successful or not, and carries the error text.
        docSvc.SaveLogEmailDocumentos(msgErro, listaNomeId, CStr(SessionHelper.PKUtilizador), "JResultadosRecibos", EmailPara, nif, nomeCli, nomeUtilizador, logSvc)
        If msgErro = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail " & Environment.NewLine & msgErro)
        End If
    End Sub
    Private Sub BtEnviarEmail_Click(sender As Object, e As EventArgs) Handles BtEnviarEmail.Click

        If txtDe.Text = "" Then
            MyMsg.W("Indique o emissor de e-mail")
            Exit Sub
        End If
        If TxtPara.Text = "" Then
            MyMsg.W("Indique o destinatário de e-mail")
            Exit Sub
        End If
        If txtAssunto.Text = "" Then
            MyMsg.W("Indique o assunto de e-mail")
            Exit Sub
        End If
        If txtMensagem.Text = "" Then
            MyMsg.W("Indique a mensagem de e-mail")
            Exit Sub
        End If

        ' The document sent is the grid's current row, which may not be the last row whose print
        ' cell was clicked.
        If DGResultados.CurrentRow Is Nothing Then
            Exit Sub
        End If
        Dim LinhaActual As DataGridViewRow = DGResultados.CurrentRow
        Dim DadosLinha As ResultadosFaturacao = TryCast(LinhaActual.Tag, ResultadosFaturacao)

        Dim docSvc As New WsFaturacaoDocumentosV2(_dadosAcesso)

        Dim recibo As New Recibos
        recibo.Id = DadosLinha.IdDoc
        Dim TmpDoc() As Byte = Nothing

        Dim imprimirDetalhado = False
        Dim automatico = True
        Dim serie = 1
        ' Document types allowed for the Recibo kind go through ImprimirDocumentos, which receives
        ' erro. Other types use ImprimirRecibo, and erro stays empty in that case.
        Dim tiposDocsAImprimirPermitidos = _dadosAcesso.GetTiposDocs(New List(Of TipoDoc) From {TipoDoc.Recibo})
        Dim erro As String = ""
        If tiposDocsAImprimirPermitidos.Contains(DadosLinha.TipoDoc) Then
            TmpDoc = docSvc.ImprimirDocumentos(DadosLinha.IdDoc, DadosLinha.TipoDoc, imprimirDetalhado, automatico, "", "", serie, 0, erro, "")
        Else
            TmpDoc = docSvc.ImprimirRecibo(recibo, imprimirDetalhado, automatico, serie)
        End If

        ' Nothing means no PDF was produced, so no email is attempted.
        If TmpDoc Is Nothing Then
            MyMsg.W("Erro ao imprimir recibo. Por favor aguarde uns segundos e tente novamente. Erro: " & erro)
            Exit Sub
        End If

        Dim lista As New List(Of String)
        Dim emails = TxtPara.Text.Split({vbCrLf}, StringSplitOptions.None)

        If emails.Length = 0 Then
            MyMsg.W("Indique o(s) E-Mail(s) de destino")
            Exit Sub
        End If
        For i = 0 To emails.Length - 1
            lista.Add(emails(i).Trim)
        Next

        ' Blank lines, such as the one left by the add-recipient button, are rejected here rather
        ' than silently skipped.
        If lista.Exists(Function(x) String.IsNullOrEmpty(x)) Then
            MyMsg.W("Existem destinatários sem email preenchido")
            Exit Sub
        End If

        Dim nomeUtilizador As String = Utils.DaNomeUtilizador

        ' Builds the logged document name from type, series and number separated by spaces, for
        ' example "RE" "A" "12" gives "RE A 12".
        Dim nomeDoc As String = DadosLinha.TipoDoc & " " & DadosLinha.Serie & " " & DadosLinha.Numero

        Try
            ' The same PDF is sent as a separate email to each address, and each send shows its
            ' own message. An exception stops the loop, so the remaining addresses get nothing.
            For Each id In lista
                EnviaEmail(TmpDoc, Me.txtDe.Text, id, Me.txtAssunto.Text, Me.txtMensagem.Text, DadosLinha.Nif, DadosLinha.NomeEntidade, nomeDoc, DadosLinha.IdDoc, nomeUtilizador)
            Next
        Catch ex As Exception
            MyMsg.W("Erro ao enviar E-Mail")
        End Try


    End Sub

    Private Sub SetListaEmailClientes()
        Dim listaDocs As New List(Of DocumentoGeral)

        For Each linha In _lstResul
            ' TipoDoc is passed for two constructor arguments.
            listaDocs.Add(New DocumentoGeral(linha.IdDoc, linha.CodEntidade, linha.NomeEntidade, linha.Nif,
                                                 linha.TipoDoc, linha.TipoDoc, linha.Serie, linha.Numero, False))
        Next

        ' Replaces the whole map on each call instead of merging into it.
        _dcIdDocEmail = Utils.GetEmailsDocumentosPorNifEnt(listaDocs, _dadosAcesso)
    End Sub

    ''' <summary>
    ''' Turns the To box into a fixed-height scrolling multiline box and moves the caret to the end
    ''' of the text. It can also append a new empty line for the next address.
    ''' </summary>
    Private Sub MudaTxtParaMultiline(adicionaLinhaVazia As Boolean)
        Me.TxtPara.Multiline = True
        Me.TxtPara.ScrollBars = ScrollBars.Vertical
        Me.TxtPara.Height = 42
        If adicionaLinhaVazia Then
            TxtPara.AppendText(vbCrLf)
        End If
        TxtPara.SelectionStart = TxtPara.Text.Length - 1
        TxtPara.SelectionLength = 0
        ToolTip1.SetToolTip(TxtPara, "Indique os vários destinatários separados pela tecla ENTER ou utilize o botão adicionar")
    End Sub
    Private Sub btAdicionarDestinatarios_Click(sender As Object, e As EventArgs) Handles btAdicionarDestinatarios.Click
        ' Appends an empty line so the user can type another address under the existing ones.
        MudaTxtParaMultiline(True)
    End Sub
End Class
