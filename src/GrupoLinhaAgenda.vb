' Shows the invoicing-schedule lines of one grouped agenda entry as list view rows, each with a
' checkbox to mark it for invoicing and buttons to edit, remove or download its document.
' PopulateForm must run first because it fills every field the other handlers read: connection
' string, service, agenda, student, responsible persons and email settings. Remove and edit write
' through AgendaService, save the whole agenda, keep the returned copy and raise AtualizarLista so
' the parent can rebuild. Download opens a print dialog whose Imprimiu event leads to
' ConfirmouImprimir, which fetches the PDF and may email it to each recipient.
Imports System.Configuration
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports Faturacao.DBASE.Models.Agenda
Imports Faturacao.DBASE.Services.Agendas
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.Web.Services

Public Class GrupoLinhaAgenda

    ''' <summary>
    ''' Connection string for the identification database, set in PopulateForm and used by
    ''' ConfirmouImprimir and EnviaEmail to load the service access record.
    ''' </summary>
    Dim CnnIdent As String = ""

    Dim LstAgrupada As List(Of LinhaAgendaAgrupada)
    Dim LinhaPrincipal As LinhaAgendaAgrupada

    Dim ApiGenda As AgendaService
    Dim Agenda As DBASE.Models.Agenda.Agenda

    Private baseUrl As String = ""
    Dim DcResponsaveis As Dictionary(Of Integer, Responsavel)
    ''' <summary>
    ''' Read once at construction, so it holds the control's initial width until PopulateForm or a
    ''' caller passes a new width to AjustaLV.
    ''' </summary>
    Public LarguraLVpai As Integer = Width
    Dim dadosEmail As DadosEmailAlunos

    Public Sub PopulateForm(Agenda As DBASE.Models.Agenda.Agenda, ListaAgrupada As List(Of LinhaAgendaAgrupada), LinhaPrincipal As LinhaAgendaAgrupada, DcResponsaveis As Dictionary(Of Integer, Responsavel), aluno As DadosAluno)

        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString

        ApiGenda = New AgendaService

        _aluno = aluno
        dadosEmail = SessionHelper.DadosEmailAlunos


        Me.LstAgrupada = ListaAgrupada

        Me.Agenda = Agenda

        Me.LinhaPrincipal = LinhaPrincipal
        Me.DcResponsaveis = DcResponsaveis

        LVLinhas.Items.Clear()

        ' A group with no lines keeps a fixed 42 pixel height and gets no rows or handlers.
        If LinhaPrincipal.Linhas Is Nothing Then
            Height = 42
            Exit Sub
        End If

        Dim Moeda As String = ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)

        For Each lnAg In LinhaPrincipal.Linhas

            Dim values() As String = {}

            Dim lt As New ListViewItem(values)

            Dim CorLinha As Color = Color.White


            ' Looks the responsible person up by id with Nothing as fallback, so an id missing
            ' from the dictionary gives an empty label instead of an error.
            Dim Resp = MilaLia.Core.Extensions.Collections.Dictionaries.Try(Of Integer, Responsavel)(DcResponsaveis, lnAg.IdResponsavel, Nothing)

            Dim LabelResponsavel As String = ""

            If Resp IsNot Nothing Then
                LabelResponsavel = Resp.Parentesco
            End If

            Dim chkF As New CheckBox
            ' The checkbox, edit and remove controls share one rule: only lines with no document,
            ' no LinhaGuid, in a group that is not credit notes, can be changed or marked.
            chkF.Visible = String.IsNullOrEmpty(lnAg.DescricaoDocumento) And String.IsNullOrEmpty(lnAg.LinhaGuid) And Not LinhaPrincipal.SaoNotasDeCredito
            chkF.BackColor = Color.Transparent

            ToolTip1.SetToolTip(chkF, "Para Faturar")

            chkF.CheckAlign = ContentAlignment.MiddleCenter

            Dim btApag As New Button
            btApag.Text = ""
            ToolTip1.SetToolTip(btApag, "Remover Linha")
            btApag.Visible = String.IsNullOrEmpty(lnAg.DescricaoDocumento) And String.IsNullOrEmpty(lnAg.LinhaGuid) And Not LinhaPrincipal.SaoNotasDeCredito

            btApag.BackColor = CorLinha

            btApag.CustomTemplate = "BtApagarCaixoteGridFlatDisabled"
            MilaLia.Core.Web.Style.Styler.ForceApply(btApag)

            Dim bt As New Button
            bt.Width = 23
            ToolTip1.SetToolTip(bt, "Editar Linha")
            bt.Visible = String.IsNullOrEmpty(lnAg.DescricaoDocumento) And String.IsNullOrEmpty(lnAg.LinhaGuid) And Not LinhaPrincipal.SaoNotasDeCredito

            bt.BackColor = CorLinha

            bt.CustomTemplate = "EditOnGridLapisVermelho"
            MilaLia.Core.Web.Style.Styler.ForceApply(bt)

            Dim btPrint As New Button
            btPrint.Text = ""
            btPrint.Width = 23

            ToolTip1.SetToolTip(btPrint, "Descarregar Documento")
            ' Download is offered exactly when a document description exists, the opposite of the
            ' edit and remove rule.
            btPrint.Visible = Not String.IsNullOrEmpty(lnAg.DescricaoDocumento)
            btPrint.Image = StylerInit.ImgPrintCellDG
            btPrint.FlatStyle = FlatStyle.Flat
            btPrint.BorderStyle = BorderStyle.None
            btPrint.BackColor = Color.White

            ToolTip1.SetToolTip(btPrint, lnAg.DescricaoDocumento)
            lt.SubItems.Add("")
            lt.SubItems.Add(LabelResponsavel)


            lt.SubItems.Add(lnAg.DataFaturacaoEsperada.ToString("dd-MM-yyyy"))
            lt.SubItems.Add(lnAg.Valor.ToString("0.00") & " " & Moeda)
            lt.SubItems.Add(lnAg.Desconto.ToString)
            lt.SubItems.Add(lnAg.DataAplicavel.ToString("dd-MM-yyyy"))
            Dim val As Double = 0
            ' The invoiced-amount column shows the line value only once a document exists;
            ' otherwise it shows 0.00, e.g. Valor 25.5 with a document prints "25.50" followed by
            ' the currency.
            If Not String.IsNullOrEmpty(lnAg.DescricaoDocumento) Then
                val = lnAg.Valor
            End If
            lt.SubItems.Add(val.ToString("0.00") & " " & Moeda)
            lt.SubItems.Add(chkF)
            lt.SubItems.Add(bt)
            lt.SubItems.Add(btApag)
            lt.SubItems.Add(btPrint)
            lt.Tag = lnAg
            lt.BackColor = Color.FromArgb(237, 237, 237)
            lt.ForeColor = ColorTranslator.FromHtml("#28517A")

            ' Lines with a LinhaGuid but no document stay uneditable and are drawn in a lighter
            ' blue to set them apart.
            If Not String.IsNullOrEmpty(lnAg.LinhaGuid) And String.IsNullOrEmpty(lnAg.DescricaoDocumento) Then
                lt.ForeColor = Color.CornflowerBlue
            End If

            lt.Font = New Font(Font, FontStyle.Regular)
            LVLinhas.Items.Add(lt)
            lt.Update()

            ' Each control's Tag holds the row, and the row's Tag holds the LinhaAgenda; every
            ' handler walks this chain back to find the line it acts on.
            btApag.Tag = lt
            AddHandler btApag.Click, AddressOf ConfirmarRemover
            chkF.Tag = lt

            bt.Tag = lt
            AddHandler bt.Click, AddressOf EditarLinha

            btPrint.Tag = lt
            AddHandler btPrint.Click, AddressOf DescarregarDocumento
        Next
        ' Height is 21 pixels per row, e.g. 3 lines give 63.
        Height = LinhaPrincipal.Linhas.Count * 21
        AjustaLV(LarguraLVpai)
    End Sub
    ''' <summary>
    ''' Widens or narrows the description column to fill what the other columns leave of the given
    ''' width, each column counted with 4 extra pixels and 59 reserved. Example: columns of 100
    ''' (description), 80 and 60 sum to 104+84+64=252; a width of 600 gives 100+348-59=389, while
    ''' 300 gives 89, which is raised to the 100 minimum.
    ''' </summary>
    Public Sub AjustaLV(Largura As Integer)
        LarguraLVpai = Largura
        Dim colWidth As Integer = 0
        For n As Integer = 0 To LVLinhas.Columns.Count - 1
            colWidth = colWidth + (LVLinhas.Columns(n).Width + 4)
        Next
        Dim w As Integer = cDescricao.Width + (LarguraLVpai - colWidth) - 59
        If w < 100 Then
            w = 100
        End If
        cDescricao.Width = w
    End Sub
    ''' <summary>
    ''' Student data from PopulateForm, used only to fill the removal log.
    ''' </summary>
    Private _aluno As DadosAluno

    Private Sub ConfirmarRemover(sender As Object, e As EventArgs)
        Dim bt As Button = TryCast(sender, Button)

        If bt Is Nothing Then
            Exit Sub
        End If

        ' Passes the button on so RemoverLinha runs only after the user confirms.
        MyMsg.YN("Deseja Eliminar?", AddressOf RemoverLinha, bt)
    End Sub

    Private Sub RemoverLinha(Bt As Object)
        Dim btn As Button = TryCast(Bt, Button)

        If btn Is Nothing Then
            Exit Sub
        End If

        Dim lt As ListViewItem = TryCast(btn.Tag, ListViewItem)

        If lt Is Nothing Then
            Exit Sub
        End If

        Dim lnAg As LinhaAgenda = TryCast(lt.Tag, LinhaAgenda)

        If lnAg Is Nothing Then
            Exit Sub
        End If

        ' Checked again even though the button is hidden for invoiced lines, since the line could
        ' have been invoiced after the row was built.
        If lnAg.DescricaoDocumento <> "" Then
            MyMsg.W("Não pode Remover Linha porque já foi Faturada")
        Else

            ' Order matters: delete the line in the service, log it, drop it from the view and
            ' from the group, then save the agenda and keep the returned instance for later saves.
            ApiGenda.DeleteLinhaAgenda(Agenda, lnAg)

            ' The log entry is the removed line plus student number and name, serialized to JSON.
            Dim DadosRemover = New ProdutoAgendaRemoveLog(Agenda.IdAluno, _aluno.NumProcesso.ToString, _aluno.Nome, lnAg.IdProduto, lnAg.Descricao, lnAg.Valor, lnAg.DataFaturacaoEsperada)

            Dim linhaLogAdicionar As String = ServiceStack.Text.JsonSerializer.SerializeToString(Of ProdutoAgendaRemoveLog)(DadosRemover)
            Dim serviceLogs = New Logs.LogsService

            serviceLogs.GravaLogGeneralizado(SessionHelper.PKUtilizador.ToString, "GroupLinhaAgenda", "APAGAR LINHA AGENDA", linhaLogAdicionar, Utils.DaNomeUtilizador())

            lt.Remove()

            LinhaPrincipal.Linhas.Remove(lnAg)

            Agenda = ApiGenda.SaveAgenda(Agenda, Utils.DaNomeUtilizador())
            ' When the group's last line goes, the group leaves the outer list and AtualizarLista
            ' lets the parent rebuild without it.
            If LinhaPrincipal.Linhas.Count = 0 Then
                LstAgrupada.Remove(LinhaPrincipal)
                RaiseEvent AtualizarLista()
            End If
        End If
    End Sub

    Public Event AtualizarLista()

    Private Sub DescarregarDocumento(sender As Object, e As EventArgs)
        Dim bt As Button = TryCast(sender, Button)

        If bt Is Nothing Then
            Exit Sub
        End If

        Dim lt As ListViewItem = TryCast(bt.Tag, ListViewItem)

        If lt Is Nothing Then
            Exit Sub
        End If

        Dim lnAg As LinhaAgenda = TryCast(lt.Tag, LinhaAgenda)

        If lnAg Is Nothing Then
            Exit Sub
        End If

        Dim apiDocs As New DocumentosVendaService


        'Apoderar-nos de toda a informação do doc gerado
        Dim docGerado = apiDocs.GetDocumento(lnAg.IDdoc)

        Dim infDocGerado = New InfoDocGerado
        infDocGerado.IDdoc = lnAg.IDdoc
        infDocGerado.TipoDoc = docGerado.TipoDoc
        infDocGerado.Numero = docGerado.Numero
        infDocGerado.Serie = docGerado.Serie
        infDocGerado.NomeCliente = docGerado.NomeEntidade
        infDocGerado.NifEntidade = docGerado.NIFEntidade
        infDocGerado.CodigoEntidade = docGerado.CodEntidade


        ' Stored in a field because the print happens later, in ConfirmouImprimir, when the dialog
        ' raises Imprimiu.
        taxaCambio = ApplicationHelper.TaxaEuroMeticais

        Dim omj As JOcoesImpressao = New JOcoesImpressao()

        omj.PopulateForm(lnAg.IDdoc, New List(Of InfoDocGerado)({infDocGerado}))
        AddHandler omj.Imprimiu, AddressOf ConfirmouImprimir
        omj.ShowDialog()
    End Sub
    Dim taxaCambio As Double
    Private Sub ConfirmouImprimir(IdDoc As String, TipoDoc As String, IdVia As Integer, EnviarEmail As Boolean, EmailDe As String, LstEmailPara As List(Of String), Assunto As String, Mensagem As String, PapelA5 As Boolean, ComLogotipo As Boolean, NIF As String)

        Dim servAcessos = New API.V1.AcessoAoServico(CnnIdent)

        ' Uses access record 1; when none exists an empty AcessoServico is used so the web service
        ' can still be built.
        Dim Acesso As AcessoServico = servAcessos.Get(1)

        If Acesso Is Nothing Then
            Acesso = New AcessoServico()
        End If

        Dim wsFat As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(Acesso)

        Dim Doc As New Documento()

        Doc.IDdoc = IdDoc
        Doc.TipoDocumento = TipoDoc
        Doc.Cliente.NIFFaturacao = NIF

        Dim ArquivoDoc As Byte() = Nothing

        Try
            Dim IbanProForma As String = Utils.TextoParaIBAN(Acesso)

            Dim MsgError As String = ""

            ' Any exception during print is shown as a warning; ArquivoDoc then stays Nothing and
            ' no email is sent.
            ArquivoDoc = wsFat.ImprimirDocumentos(Doc, PapelA5, ComLogotipo, IbanProForma, CnnIdent, IdVia, taxaCambio, MsgError)

            Dim nomeFich As String = "Fatura.pdf"

            If Not ArquivoDoc Is Nothing Then
                ' The download is always named Fatura.pdf, whatever the document type.
                Me.SendFile(ArquivoDoc, nomeFich, MilaLia.Core.[Shared].DownloadContentType.Edocument)
            Else
                MyMsg.W("Documento Inválido ou não existente")
            End If

        Catch ex As Exception
            MyMsg.W(ex.Message)
        End Try

        If Not ArquivoDoc Is Nothing Then
            If EnviarEmail Then
                ' Each recipient gets a separate email; the first exception stops sending to the
                ' rest.
                For Each Destino In LstEmailPara
                    Try
                        EnviaEmail(ArquivoDoc, EmailDe, Destino, Assunto, Mensagem)
                    Catch ex As Exception
                        MyMsg.W("Erro ao enviar E-Mail")
                        Exit For
                    End Try
                Next
            End If
        End If


    End Sub

    ''' <summary>
    ''' Resets the cursor in Finally so it is restored even when sending throws; that exception
    ''' reaches ConfirmouImprimir's per-recipient catch.
    ''' </summary>
    Private Sub EnviaEmail(Doc As Byte(), EmailDe As String, EmailPara As String, Assunto As String, Mensagem As String)

        Dim servAcessos = New API.V1.AcessoAoServico(CnnIdent)

        Dim Acesso As AcessoServico = servAcessos.Get(1)
        If Acesso Is Nothing Then
            Acesso = New AcessoServico()
        End If

        Cursor = Gizmox.WebGUI.Forms.Cursors.WaitCursor
        Dim service = New EmailService(dadosEmail)

        Dim MsgRet As String
        Try
            MsgRet = Utils.EnviaEmail(Doc, EmailDe, EmailPara, Assunto, Mensagem, "Documento.pdf", Acesso, dadosEmail)
        Finally
            Cursor = Gizmox.WebGUI.Forms.Cursors.Default
        End Try

        ' An empty return string means success; any other text is the error shown to the user.
        If MsgRet = "" Then
            MyMsg.W("Email Enviado")
        Else
            MyMsg.W("Erro ao enviar E-Mail" & Environment.NewLine & MsgRet)
        End If
    End Sub

    ''' <summary>
    ''' True only when the control in the cFaturar column is a checked CheckBox; any other control
    ''' counts as unmarked.
    ''' </summary>
    Private Function LinhaSeleccionadaParaFaturar(Item As ListViewItem) As Boolean
        Dim Cnt As Control = TryCast(Item.SubItems(cFaturar.Index), ListViewItem.ListViewSubControlItem).Control

        If Cnt Is Nothing Then
            Return False
        End If
        Dim chk As CheckBox = TryCast(Cnt, CheckBox)

        If chk Is Nothing Then
            Return False
        End If

        Return chk.Checked

    End Function

    Public Sub SelecccionarLinhas()
        For Each Item As ListViewItem In LVLinhas.Items

            ' Relies on PopulateForm having put the checkbox in the cFaturar column of every row.
            Dim Cnt As Control = TryCast(Item.SubItems(cFaturar.Index), ListViewItem.ListViewSubControlItem).Control
            Dim chk As CheckBox = TryCast(Cnt, CheckBox)

            Dim LnAg As LinhaAgenda = TryCast(Item.Tag, LinhaAgenda)

            If LnAg Is Nothing Then
                Continue For
            End If

            ' This toggles rather than sets, so calling it twice restores the previous marks.
            ' Lines that cannot be marked are left alone.
            If LnAg.DescricaoDocumento = "" And String.IsNullOrEmpty(LnAg.LinhaGuid) And Not LinhaPrincipal.SaoNotasDeCredito Then
                chk.Checked = Not chk.Checked
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the marked lines in row order; an empty list when nothing is checked.
    ''' </summary>
    Public Function GetLinhasSeleccionadas() As List(Of LinhaAgenda)
        Dim Lst As New List(Of LinhaAgenda)

        For Each Item As ListViewItem In LVLinhas.Items
            If LinhaSeleccionadaParaFaturar(Item) Then
                Dim LnAg As LinhaAgenda = TryCast(Item.Tag, LinhaAgenda)
                Lst.Add(LnAg)
            End If
        Next

        Return Lst

    End Function
    Private Sub EditarLinha(sender As Object, e As EventArgs)
        Dim bt As Button = TryCast(sender, Button)
        If bt Is Nothing Then
            Exit Sub
        End If
        Dim lt As ListViewItem = TryCast(bt.Tag, ListViewItem)
        If lt Is Nothing Then
            Exit Sub
        End If

        Dim lnAg As LinhaAgenda = TryCast(lt.Tag, LinhaAgenda)
        If lnAg Is Nothing Then
            Exit Sub
        End If

        If lnAg.DescricaoDocumento <> "" Then
            MyMsg.W("Não pode Editar a Linha porque já foi Faturada")
            Exit Sub
        End If

        ' Lines with variable quantity get a different editing dialog; both dialogs report through
        ' GravouDados to GravaAgenda.
        If lnAg.QuantVariavel Then
            Dim oMJ As New JEditarLinhaAgendaQuantidade
            oMJ.PopulateForm(Agenda, lnAg, Nothing)
            AddHandler oMJ.GravouDados, AddressOf GravaAgenda

            oMJ.ShowDialog()
        Else
            Dim oMJ As New JEditarLinhaAgenda
            oMJ.PopulateForm(Agenda, lnAg, Nothing)
            AddHandler oMJ.GravouDados, AddressOf GravaAgenda

            oMJ.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Public so the parent can report a conflicting change; raising AtualizarLista makes the
    ''' parent reload the agenda.
    ''' </summary>
    Public Sub ErroConcurrencial()
        MyMsg.W("Não pode guardar porque houve alterações na agenda por parte de outro utilizador. A agenda foi recarregada")
        RaiseEvent AtualizarLista()
    End Sub
    ''' <summary>
    ''' Receives either one edited line or, when Linha is Nothing, a list of lines from the editing
    ''' dialog.
    ''' </summary>
    Private Sub GravaAgenda(Linha As LinhaAgenda, LinhasAgr As List(Of LinhaAgenda))

        ' Stops before any write when the agenda changed elsewhere, so this control's older copy
        ' never overwrites it.
        If Not ApplicationHelper.VerificaSePodeGravarAgenda(Agenda) Then
            ErroConcurrencial()
            Exit Sub
        End If

        Dim User As String = Utils.DaNomeUtilizador()
        If Not Linha Is Nothing Then
            ' A single line that may not be edited ends the save without saving the agenda or
            ' refreshing; in the list case such lines are just skipped.
            If Not ApiGenda.PodeApagarEditarLinhaAgenda(Linha) Then
                Exit Sub
            End If

            ApiGenda.SaveLinhaAgenda(Linha, User)
        Else
            For Each Lin In LinhasAgr
                If Not ApiGenda.PodeApagarEditarLinhaAgenda(Lin) Then
                    Continue For
                End If
                ApiGenda.SaveLinhaAgenda(Lin, User)
            Next
        End If

        ' Keeps the returned agenda so the next save starts from the saved state.
        Agenda = ApiGenda.SaveAgenda(Agenda, User)
        RaiseEvent AtualizarLista()

    End Sub
End Class
