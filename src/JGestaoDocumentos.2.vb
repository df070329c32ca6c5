Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.DBASE
Imports Faturacao.DTO
Imports Faturacao.DBASE.Enumerados
Imports Faturacao.Reporting.RelatoriosFaturacao
Imports Faturacao.ExternalServices.QueryStrings
Imports ServiceStack.Text
Imports Telerik.Reporting
Imports Faturacao.Web.DALDTOs
Imports PdfSharp
Imports System.Drawing.Printing
Imports System.Drawing
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports MilaLia.Core
Imports MilaLia.Core.Web
Imports Excel
Imports Faturacao.API.V1
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.Web.FiltroClasses
Imports Faturacao.Web.DALDTOs.DALUtilizadores
Imports Faturacao.ExternalServices.WebServiceFaturacao
Imports Faturacao.Logs.Models.EnvioDeEmail
Imports Faturacao.Logs
Imports Faturacao.Logs.Models
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.Web.Services.ClassesOperacoes.Faturacao
Imports Faturacao.DBASE.Services.Multibanco
Imports Faturacao.ExternalServices.Multibanco

Partial Public Class JGestaoDocumentos
    Inherits FormBase
    Implements ISecure

    Public Sub PopulateForm(LstIdsAgenda As List(Of Integer), DcResponsaveis As Dictionary(Of Integer, Responsavel), inicio As Date, fim As Date, IdAluno As Integer)

        ' Stays True while the controls and data below are loaded. It is cleared only after
        ' CarregaDados and FiltraPreenche have run.
        _InicioC = True

        TabNotasPagamento.Visible = False
        ' The payment notes tab is shown for Mozambique schools or Inovar users.
        If ApplicationHelper.IsNIFMocambique(SessionHelper.NIFEscola) OrElse SessionHelper.TipoUtilizadorInovar Then
            'Para Moçambique
            TabNotasPagamento.Visible = True
            chkIncluirNC_NP.Visible = True

        End If
        dadosEmail = SessionHelper.DadosEmailAlunos

        'Vido da SessionHelper
        _NIFEscola = SessionHelper.NIFEscola
        _LstIdsAgenda = LstIdsAgenda
        BtRefrescar.Image = MyResources.GetIcon(MyResourcesIcons.Refrescar)

        Me.DcResponsaveis = DcResponsaveis

        Dim servicoAcesso As New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        DadosAcesso = servicoAcesso.Get(1)


        ApiAgenda = New AgendaService
        _IdAluno = IdAluno

        ConnIdent = ApplicationHelper.CnnIdent

        ConfiguraPermissoes()
        AlteraNomesControlos()

        taxaCambio = ApplicationHelper.TaxaEuroMeticais

        DpDataInicio.Value = inicio
        DpDataFim.Value = fim
        CarregaDados(True)

        PreencheComboTipoDocVenda()
        FiltraPreenche()

        BtImprimirTodasVendas.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimirTodasVendas.Text = ""
        BtExportarDados.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        BtExportarDados.Text = ""

        IDUtilizador = SessionHelper.PKUtilizador.ToString
        _Utilizador = Utils.DaNomeUtilizador

        _InicioC = False

        ''Alteraçao de labels enconde
        If ApplicationHelper.IsNIFAngola(SessionHelper.NIFEscola) Then
            TabNotasLan.Text = "Outros documentos"
        End If

        'Ver se tem a configuração do IfthenPay para gerear a referencia de multibanco
        Dim ReferãoAtiva As Boolean = False

        Dim MBService = New ConfigMultibancoService
        Dim iObj As IReferenciasMultibanco = MBService.GetService()
        If iObj IsNot Nothing Then
            ReferãoAtiva = True

            ' Compares exact runtime types, so a subclass of IFTHENPAYConfigNew would not
            ' match and would keep the button visible.
            If iObj.GetObjectConfigStruct().GetType() Is New IFTHENPAYConfigNew().GetType() Then
                'não permite gerar referencias em tempo real, apenas com ficheiro
                ReferãoAtiva = False
            End If
        Else
            ReferãoAtiva = False
        End If

        If ReferãoAtiva Then
            btGerarRefe.Visible = True
            dgtReferenciaMB.Visible = True
        Else
            'Vou aumentar o espaço para as outras colunas
            dgtNome.Width += dgtReferenciaMB.Width
        End If

        btAnularSelecionados.Visible = SessionHelper.TipoUtilizadorInovar
    End Sub

    Private Sub AlteraNomesControlos()
        Dim TxtEntidade = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)

        dgtContribuinte.HeaderText = TxtEntidade
        dgtEmailsNIF.HeaderText = TxtEntidade
    End Sub

    Private Sub PreencheGrid(Lista As List(Of DBASE.Models.Documentos.DocumentoDeVenda))
        Dim servicoAcesso As New AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim DadosAcesso As AcessoServico = servicoAcesso.Get(1)

        'Para ver se existe anulado ou não
        Dim wsFatDoc As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim erro As String = ""
        ' Fetches pending values for all listed documents in one call. A document missing from
        ' the result gets Nothing in the Find below.
        Dim ValoresPendentes As List(Of ValorPendente) = wsFatDoc.ValorPendente(Lista.Select(Function(x) x.ExternalIDdoc).ToList(), ApplicationHelper.EscolaComProprioPrimavera(SessionHelper.NIFEscola), erro)

        dgImgImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        Dim ImpImportar As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Importar)
        Dim ImgNotas As AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.Notas)
        DGDocumentos.Rows.Clear()
        Dim moeda As String = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
        For Each doc As DBASE.Models.Documentos.DocumentoDeVenda In Lista
            Dim ModoPag As String = ""
            ' Only payment mode "DD" shows "Sim". Every other mode leaves the cell empty.
            If doc.ModoPag = "DD" Then
                ModoPag = "Sim"
            End If
            Dim EmailEnviado As String = ""
            Dim tootlipEemail As String = ""
            Dim CorDoEmail As Color = Color.Green
            If DicIdDocDetalheEnvio.ContainsKey(doc.ExternalIDdoc) Then
                Dim DtlE = DicIdDocDetalheEnvio.Item(doc.ExternalIDdoc)
                EmailEnviado = "Sim"
                ' Turns red if any send in the history had errors, even when later sends
                ' worked.
                If DtlE.TemErros Then
                    CorDoEmail = Color.Red
                End If
                tootlipEemail = "Nº de envios: {0}, Nº de Erros {1}".FormatWith(DtlE.NumEnvios, DtlE.Erros.Count)
            End If

            ' Shows the client code or the NIF depending on the school. The column header is
            ' renamed to match in AlteraNomesControlos.
            Dim codEntidade As String = If(ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola), doc.CodEntidade, doc.NIFEntidade)
            Dim ReferenciaMB As String = ""
            If _hashIdsDocsReferencias.ContainsKey(doc.ExternalIDdoc) Then
                ReferenciaMB = _hashIdsDocsReferencias(doc.ExternalIDdoc)
            End If
            ' The argument order must match the grid column order. DataDocumento must have a
            ' value, because .Value on an empty Nullable throws.
            Dim drIndex = DGDocumentos.Rows.Add(doc.GetDescricaoDoc, doc.DataDocumento.Value.ToString("dd-MM-yyyy"), doc.NomeEntidade, codEntidade, ModoPag, doc.Anulado, EmailEnviado, String.Concat(doc.ValorTotal.ToString("0.00"), " ", moeda), ReferenciaMB)

            Dim dr As DataGridViewRow = DGDocumentos.Rows(drIndex)
            dr.Cells(dgImgImprimir.Index).ToolTipText = "Imprimir"
            dr.Cells(colObsInt.Index).ToolTipText = "Adicionar / ver observações internas"
            ' The icon shows whether the document already has internal notes.
            If Not _hashDocsComNotas.Contains(doc.ExternalIDdoc) Then
                dr.Cells(colObsInt.Index).Value = ImpImportar
            Else
                dr.Cells(colObsInt.Index).Value = ImgNotas
            End If

            ' The click handler reads the document back from Tag. Rows without one are ignored
            ' there.
            dr.Tag = doc

            dr.Cells(dgtEnviadoEmail.Index).Style.ForeColor = CorDoEmail
            dr.Cells(dgtEnviadoEmail.Index).ToolTipText = tootlipEemail

            Dim DP As ValorPendente = ValoresPendentes.Find(Function(x) x.IDDoc = doc.ExternalIDdoc)
            CalcularCorDaLinha(DGDocumentos.Rows(drIndex), DP, doc)

        Next

        ' Each value is rounded before summing, so the total agrees with the row amounts
        ' shown. For example, 10.004 + 10.004 gives 20.00, where rounding the raw sum 20.008
        ' would show 20.01.
        TxtTotal.Text = Lista.Sum(Function(x) Utils.Arredonda(x.ValorTotal, 2)).ToString("0.00") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
    End Sub

    Private Sub CalcularCorDaLinha(dr As DataGridViewRow, pendente As ValorPendente, doc As DBASE.Models.Documentos.DocumentoDeVenda)
        ' With no pending value the row is left uncoloured, even for a cancelled document,
        ' because this check runs before the cancelled check.
        If pendente Is Nothing Then
            Exit Sub
        End If
        ' Cancelled is checked before the payment state, so the grey strikeout always
        ' overrides the green or orange colours.
        If doc.Anulado = True Then
            'Marcar a linha como anulada
            MarcarLinhaComoAnulada(dr)
            Exit Sub
        End If
        ' Nothing left to pay gives green. Partly paid (0 < Pendente < TotalDocumento) gives
        ' light orange. Fully unpaid, negative or over-total amounts keep the default colour.
        If pendente.Pendente = 0 Then
            dr.DefaultCellStyle.BackColor = Color.FromArgb(51, 204, 51)
        ElseIf pendente.Pendente > 0 AndAlso pendente.Pendente < pendente.TotalDocumento Then
            dr.DefaultCellStyle.BackColor = Color.FromArgb(255, 230, 179)
        End If
    End Sub

    Private Sub MarcarLinhaComoAnulada(dr As DataGridViewRow)
        ' Replaces the row's whole default font, not just its style.
        dr.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Strikeout, GraphicsUnit.Point, CType(0, Byte))
        dr.Cells(dgtDocumento.Index).ToolTipText = "Documento anulado"
        dr.DefaultCellStyle.BackColor = Color.FromArgb(204, 204, 204)
    End Sub

    Private Sub PreencheGridEmails()

        dgImgEditarEmail.Image = StylerInit.ImgEditCellDG

        Dim dcClientes As Dictionary(Of String, DadosCliente) = GetListaClientes()
        DGEmails.Rows.Clear()
        For Each key As String In dcClientes.Keys

            Dim cliente As DadosCliente = dcClientes(key)

            Dim Emails As String = cliente.Email
            If cliente.ListaEmails IsNot Nothing AndAlso cliente.ListaEmails.Count > 0 Then
                ' Empty entries are dropped, and the main Email is appended if missing. For
                ' example, Email "a@x" with list {"b@x", ""} gives "b@x, a@x". If only empty
                ' entries remain, the main Email is shown alone.
                Dim ListaEmails As List(Of String) = cliente.ListaEmails.FindAll(Function(x) Not String.IsNullOrEmpty(x))
                If ListaEmails.Count > 0 Then
                    If Not ListaEmails.Contains(Emails) Then
                        ListaEmails.Add(Emails)
                    End If
                    Emails = String.Join(", ", ListaEmails)
                End If

            End If

            Dim AlunoProcesso As String = ""
            If _dcAlunoProcesso.ContainsKey(key) Then
                AlunoProcesso = _dcAlunoProcesso(key)
            End If

            Dim irow As Integer = DGEmails.Rows.Add(AlunoProcesso, cliente.Nome, cliente.Nif, Emails)
            DGEmails.Rows(irow).Cells(dgImgEditarEmail.Index).ToolTipText = "Editar Email"
            DGEmails.Rows(irow).Tag = cliente
        Next
    End Sub

    Private Sub PreencheComboTipoDocVenda()

        Dim dt As New DataTable

        'Definir colunas do DataTable
        dt.Columns.Add("ID", GetType(String))
        dt.Columns.Add("Descricao", GetType(String))
        dt.AcceptChanges()

        Dim lstTipoDocs = DadosAcesso.GetTiposDocsInfo({ExternalServices.TipoDoc.FT, ExternalServices.TipoDoc.NC}.ToList())

        ' "T" stands for all types. Only FT and NC types are listed after it.
        dt.Rows.Add("T", "Todos")
        For Each linha In lstTipoDocs
            dt.Rows.Add(linha.CodTipoDoc, linha.Descr)
        Next

        dt.AcceptChanges()

        Me.CmbTipoVenda.DataSource = dt
        Me.CmbTipoVenda.DisplayMember = "Descricao"
        Me.CmbTipoVenda.ValueMember = "ID"

    End Sub

    Private Sub ImprimirDoc(Documento As DBASE.Models.Documentos.DocumentoDeVenda)
        Dim frm As New JOcoesImpressao

        Dim ListaDados As New List(Of InfoDocGerado)

        Dim info As New InfoDocGerado
        info.IDdoc = Documento.ExternalIDdoc
        info.TipoDoc = Documento.TipoDoc
        info.Numero = Documento.Numero
        info.Serie = Documento.Serie
        info.NifEntidade = Documento.NIFEntidade
        info.CodigoEntidade = Documento.CodEntidade
        ListaDados.Add(info)

        ' The exchange rate is read again, so the print uses the current value rather than the
        ' one from form load.
        taxaCambio = ApplicationHelper.TaxaEuroMeticais

        frm.PopulateForm(info.IDdoc, ListaDados)

        ' The handler is attached to a new dialog each time, so handlers do not accumulate
        ' across prints.
        AddHandler frm.Imprimiu, AddressOf ConfirmouImprimir

        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads the selected ids before PreencheDadosEnvioVendas rebuilds DcDocsCliente. Returns
    ''' every client in DcDocsCliente, keyed by NIF, so a repeated NIF keeps the last Cliente
    ''' assigned.
    ''' </summary>
    Private Function GetListaClientes() As Dictionary(Of String, DadosCliente)
        Dim dcClientes As New Dictionary(Of String, DadosCliente)

        'Um pouco ineficiente mas tenho que reenviar apenas para os selecionados....
        Dim lstIdDocs As List(Of String) = GetHashIdDocsSelecionados()
        'Popula um novo
        PreencheDadosEnvioVendas(True, False)

        Dim listaDocumentos = DcDocsCliente.SelectMany(Function(x) x.Value).ToList

        Dim lstDocs As List(Of ExternalServices.Domain.Documento) = listaDocumentos.FindAll(Function(x) lstIdDocs.Contains(x.IDdoc))
        Dim dcNifCliente As New List(Of String)
        For Each doc As ExternalServices.Domain.Documento In lstDocs
            dcClientes(doc.Cliente.Nif) = doc.Cliente
            dcNifCliente.Add(doc.Cliente.Nif)
        Next

        'Para pessoas sem documentos, para a nota de rodapé
        For Each doc As ExternalServices.Domain.Documento In listaDocumentos
            ' Clients of selected documents keep the Cliente object taken from a selected
            ' document. Other documents cannot replace it.
            If dcNifCliente.Contains(doc.Cliente.Nif) Then
                'Já tem documentos, nao adiciona
                Continue For
            End If

            dcClientes(doc.Cliente.Nif) = doc.Cliente
        Next


        ' DcDocsCliente is empty after this. ExecutarEnvioEmails sends from it, so it must be
        ' filled again before a send starts.
        DcDocsCliente.Clear()
        Return dcClientes
    End Function

    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)

        Dim wsFatDoc As New WsFaturacaoDocumentosV2(DadosAcesso)

        Dim Doc As New ExternalServices.Domain.Documento
        Doc.IDdoc = IdDoc
        Doc.TipoDocumento = TipoDoc
        Doc.Cliente.NIFFaturacao = NIF
        Dim strIBAN As String = Utils.TextoParaIBAN(DadosAcesso)

        Dim erro = ""
        Dim DocBytes() As Byte = wsFatDoc.ImprimirDocumentos(Doc, PapelA5, ComLogotipo, strIBAN, ConnIdent, IdVia, taxaCambio, erro)
        If DocBytes Is Nothing Then
            MyMsg.W("Erro ao imprimir documento. Por favor aguarde uns segundos e tente novamente. Erro: " & erro)
            Return
        End If

        Dim NomeFicheiro = "Documento.pdf"
        ' The PDF is sent for download before any email, so the download happens even if
        ' sending fails.
        SendFile(DocBytes, NomeFicheiro, [Shared].DownloadContentType.PDF)

        If DocBytes Is Nothing Then
            Exit Sub
        End If

        If EnviarEmail Then
            Try

                ' Stops at the first failed address, and later addresses are not attempted.
                ' Exceptions here end the loop with no message.
                For Each Email As String In LstEmailPara
                    Dim EmailOk As Boolean = EnviaEmailIndividual(IdDoc, DocBytes, EmailDe, Email, Assunto, Mensagem)
                    If EmailOk = False Then
                        Exit For
                    End If
                Next

            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Function EnviaEmailIndividual(IdDoc As String, Doc() As Byte, EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String) As Boolean

        Dim EmailOk As Boolean

        Me.Cursor = Cursors.WaitCursor

        Dim emailService As New Faturacao.Web.Services.EmailService(dadosEmail)
        Dim resposta As String = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", DadosAcesso, dadosEmail)

        Me.Cursor = Cursors.Default

        ' An empty response means success. Any other text is the error shown to the user.
        If resposta = "" Then
            MyMsg.W("Email Enviado")
            EmailOk = True
        Else
            MyMsg.W("Erro ao enviar E-Mail: " & EmailPara & Environment.NewLine & resposta)
            EmailOk = False
        End If

        'Grava Log
        Dim Doc_V As DBASE.Models.Documentos.DocumentoDeVenda = _ListaVendas.Find(Function(x) x.ExternalIDdoc = IdDoc)
        ' The log is written only for documents in _ListaVendas. The return value still
        ' reflects the send.
        If Doc_V Is Nothing Then
            Return EmailOk
        End If

        Dim EstadoEnvio As String = If(resposta = "", "Enviado", "Não Enviado")

        Dim docEnvioEmail As New DocsEmail() With {.IDDoc = IdDoc, .NumDoc = Doc_V.Numero}
        Dim L As New List(Of DocsEmail)
        L.Add(docEnvioEmail)

        Dim Lservice As New LogsService()
        Dim logEnvBoletim As GenericLog(Of EnvioDeEmail) = Lservice.GravaLogEnvioDocumentoEmail(L, EmailPara, EstadoEnvio, Doc_V.NIFEntidade, Doc_V.NomeEntidade, resposta, IDUtilizador, "JGestaoDocumentos ()=> EnviaEmailIndividual", _Utilizador)

        Return EmailOk
    End Function

    Private Function EnvioEmailsAnexos(Anexos As List(Of DTOAnexoEmail), EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String) As String
        Dim emailService As New Faturacao.Web.Services.EmailService(dadosEmail)
        Try
            Dim resposta As String = Utils.EnviaEmail(EmailDe, EmailPara, Assunto, Mensagem, Anexos, DadosAcesso, dadosEmail)
            If resposta = "" Then
                Return ""
            Else
                Dim msgRet As String = " Erro ao enviar E-Mail " & Environment.NewLine & resposta
                Return msgRet
            End If

        Catch ex As Exception
            ' Any exception is reduced to this generic message, without its detail.
            Return "Erro ao enviar E-Mail "
        End Try
    End Function

    Private Sub JGestaoDocumentos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub BtRefrescar_Click(sender As Object, e As EventArgs) Handles BtRefrescar.Click
        CarregaDados(True)
        FiltraPreenche()
        PreencheGridEmails()
    End Sub

    ''' <summary>
    ''' Bound to CellClick, so it runs for a click on any cell, not only on content.
    ''' </summary>
    Private Sub DGDocumentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDocumentos.CellClick
        ' Header clicks arrive with a row index of -1.
        If e.RowIndex < 0 Then
            Return
        End If

        Dim dr As DataGridViewRow = DGDocumentos.Rows(e.RowIndex)

        Dim Doc As DBASE.Models.Documentos.DocumentoDeVenda = TryCast(dr.Tag, DBASE.Models.Documentos.DocumentoDeVenda)
        If Doc Is Nothing Then
            Return
        End If

        ' Follows the clicked row on every click, including clicks outside the print and notes
        ' columns.
        btnAnularDocumento.Enabled = Not Doc.Anulado

        If e.ColumnIndex = dgImgImprimir.Index Then
            ImprimirDoc(Doc)
            Exit Sub
        End If

        If e.ColumnIndex = colObsInt.Index Then
            AbreObservacao(Doc.ExternalIDdoc, Doc.GetDescricaoDoc, dr)
            Exit Sub
        End If


    End Sub

    Private Sub SetDataAndCallProgressBar(emailOrigem As String, assunto As String, message As String, viaDocumento As Integer, folhaA5 As Boolean, incluirLogotipo As Boolean)

        IDUtilizador = SessionHelper.PKUtilizador.ToString
        Me.IdVia = viaDocumento
        Me.FormatoA5 = folhaA5
        Me.ComLogotipo = incluirLogotipo
        Me.EmailDe = emailOrigem

        ' An empty subject or message keeps the value from the previous send.
        If assunto <> "" Then
            AssuntoEnvio = assunto
        End If


        If message <> "" Then
            MensagemEnvio = message
        End If

        _NIFEscola = SessionHelper.NIFEscola
        Ent = "Nif"
        If ApplicationHelper.IsNIF_NumProcessoCodigoCliente(_NIFEscola) Then
            Ent = "Entidade"
        End If

        Dim NomeTarefa As String = "EnviarDocumentosEmail"
        ' Only one task with this name runs at a time. The fields above are already changed
        ' even when the start is refused here.
        If TaskService.IsRunning(NomeTarefa) Then
            MyMsg.W("Neste momento já corre uma tarefa para enviar documentos para E-mail. Por favor tente mais tarde.")
            Return
        End If
        TaskEmail = New TaskService
        ' The task reads the Me fields set above, so they must be assigned before RunTask. The
        ' popup opens after the task has started.
        TaskEmail.RunTask(NomeTarefa, AddressOf ExecutarEnvioEmails, AddressOf ConcluiuEnvioEmails, Nothing)

        'Lancar o Popup com a barra de progresso
        AbreJanelaProgress(NomeTarefa)

    End Sub

    Private Sub AbreJanelaProgress(NomeTarefa As String)
        PopupMsgProgress = New JMensagemProgess
        PopupMsgProgress.Text = "Envio de Emails"
        PopupMsgProgress.PopulateForm("A processar o envio de E-mails", NomeTarefa)
        PopupMsgProgress.Show()
    End Sub

    Private Sub ExecutarEnvioEmails()
        ' Cleared so errors from an earlier run are not shown again.
        ErroBarraProgresso = ""
        Dim lstErros As New List(Of String)
        Try
            Dim service As New DocumentosService

            Dim resultEnvio As DocumentosService.ResultEnvioEmail
            resultEnvio = service.ExecutarEnvioEmails(DadosAcesso, Me.FormatoA5, Me.ComLogotipo, Me.ConnIdent, Me.IdVia, Me.EmailDe, Me.AssuntoEnvio, Me.MensagemEnvio, dadosEmail, Me.DcDocsCliente, Me.IDUtilizador, _Utilizador, "JGestaoDocumentos ()=> ExecutarEnvioEmails", taxaCambio, TaskEmail)

            lstErros = resultEnvio.Erros
            ' Assigned only when the service call returns. After an exception DadosLog keeps
            ' whatever it held before.
            DadosLog = resultEnvio.LogEmail

            If lstErros.Count > 0 Then
                ErroBarraProgresso = String.Join(vbCrLf, lstErros)
            End If

        Catch ex As Exception
            ErroBarraProgresso = ex.ToString()
        Finally
            ' Runs on success and on exception alike.
            SetAsyncTaskAsFinished()
        End Try

    End Sub

    Private Sub ConcluiuEnvioEmails()

        If Me.PopupMsgProgress IsNot Nothing Then
            ' The popup is closed before any warning dialog is shown.
            Me.PopupMsgProgress.Close()
            Me.PopupMsgProgress.Dispose()
        End If

        If ErroBarraProgresso <> "" Then
            Dim frm As New JAvisos
            frm.PopulateForm(New List(Of String)({ErroBarraProgresso}))
            frm.ShowDialog()
        End If

        If DadosLog.Any Then
            Dim FormEnvioBoletim As New JMostraLogsEmails
            FormEnvioBoletim.PopulateForm(DadosLog)
            FormEnvioBoletim.ShowDialog()
            ' Reloaded after sending so the email-sent column reflects the new sends.
            CarregaDados(True)
            FiltraPreenche()
        End If

    End Sub

End Class
