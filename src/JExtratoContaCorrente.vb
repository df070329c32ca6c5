' A customer current-account statement form: it loads account entries for a date period and
' optional customer NIF, lists one row per customer with totals, and lets the user print a
' combined PDF, export an Excel sheet or prepare per-customer e-mails from the checked rows.
' Loading, printing and e-mail preparation each follow the same pattern. Inputs are copied into
' fields, a FrmProgressBar runs a work delegate, and a completion callback reads the results back
' from fields. ErrosBarraProgresso carries any exception text from the work delegate to the
' callback, and an empty value means the work succeeded. Filtering never reloads; it always works
' on ListaDocumentos, the result of the last load.
Imports Faturacao.Web.Services
Imports Faturacao.API.V1
Imports Faturacao.ExternalServices
Imports Faturacao.ExternalServices.Domain
Imports Faturacao.ExternalServices.WebServiceFaturacao.Documentos
Imports Faturacao.DBASE.Services.Documentos
Imports Faturacao.Services
Imports MilaLia.Core.Extensions
Imports MilaLia.Core.Extensions.Data
Imports MilaLia.Reporting
Imports MilaLia.Reporting.Domain
Imports Faturacao.DBASE.Shared.QueryParams
Imports MilaLia.Core.Web
Imports MilaLia.Core.Shared
Imports TaskBarEx
Imports MilaLia.Core
Imports System.Configuration
Imports System.IO
Imports PdfSharp
Imports Faturacao.DBASE.Models.Documentos.SerieConfig
Imports Gizmox.WebGUI.Forms

Partial Public Class JExtratoContaCorrente
    Inherits FormBase
#Region "Atributos"
    ''' <summary>
    ''' Identification connection string, read from configuration in PopulateForm and passed to
    ''' GetContaCorrenteGeral.
    ''' </summary>
    Dim CnnIdent As String = ""
    ''' <summary>
    ''' Full result of the last load, ordered by customer NIF; FiltraDocumenos builds every
    ''' displayed subset from this list.
    ''' </summary>
    Dim ListaDocumentos As New List(Of ContaCorrenteEstruturada)
    ''' <summary>
    ''' Service access record with id 1, or an empty AcessoServico when none exists, so later code
    ''' can read its members without a null check.
    ''' </summary>
    Dim DadosAcesso As AcessoServico
    Dim ListaNifsSel As New List(Of String)
    ''' <summary>
    ''' Exception text from the current work delegate, cleared at its start; the completion
    ''' callbacks treat any non-empty value as failure.
    ''' </summary>
    Dim ErrosBarraProgresso As String = ""
    Dim SerCli As New ClientesService
    Private _NIFEscola As String = ""
    Private _DcNifClientes As Dictionary(Of String, String)
    ''' <summary>
    ''' Start and end of the period actually loaded; BtAtualizarPesquisa compares them with the date
    ''' pickers to decide between reloading and just filtering.
    ''' </summary>
    Private BufferDataInicio As DateTime
    Private BufferDataFim As DateTime
    ''' <summary>
    ''' PDF produced by the print task; it stays Nothing when generation fails, which the print
    ''' completion callback reports as no data.
    ''' </summary>
    Dim BytesGerados() As Byte
    ''' <summary>
    ''' Snapshot of the checked rows, taken before each print, e-mail or Excel action so the work
    ''' delegates don't read the list view.
    ''' </summary>
    Private _ListaDocumentosSel As New List(Of ContaCorrenteEstruturada)
    Dim _MostraRespPagamento As Boolean
    ''' <summary>
    ''' Recipients built by the e-mail work delegate and handed to JMapasImprimir by its completion
    ''' callback.
    ''' </summary>
    Dim lstDadosEmail As New List(Of DadosParaEmail)
    ''' <summary>
    ''' Direction of the next column sort; it starts ascending and flips after every header click,
    ''' whatever the column.
    ''' </summary>
    Dim trocaOrdem As Boolean = False
#End Region
#Region "Populate FORM"
    ''' <summary>
    ''' Sets the period pickers, loads access data and prepares the customer filter. ListaDocumentos
    ''' is still empty here, so the list stays empty until the user refreshes. With one known
    ''' customer, the NIF is fixed in the disabled text box. With several customers, the text box is
    ''' swapped for a combo bound to the dictionary.
    ''' </summary>
    Public Sub PopulateForm(Optional DcNifClientes As Dictionary(Of String, String) = Nothing)
        _DcNifClientes = DcNifClientes
        Dim Hoje = Now.Date
        DpDataInicio.Value = Hoje.FirstOfMonth
        DpDataFim.Value = Hoje.LastOfMonth
        CnnIdent = ConfigurationManager.ConnectionStrings("IdentificacaoCnnStr").ConnectionString
        _NIFEscola = SessionHelper.NIFEscola
        Dim ApiService As New AcessoAoServico(CnnIdent)
        DadosAcesso = ApiService.Get(1) 'Acesso Escola
        If DadosAcesso Is Nothing Then DadosAcesso = New AcessoServico
        BtImprimir.Image = MyResources.GetIcon(MyResourcesIcons.printer)
        BtImprimir.Text = ""
        AlteraNomesControlos()
        PreencheLV(ListaDocumentos)

        'populaCliente
        If _DcNifClientes IsNot Nothing Then
            ' An entry with an empty NIF is dropped so it can't appear as a selectable customer or
            ' become the single fixed customer.
            If DcNifClientes.ContainsKey("") Then _DcNifClientes.Remove("")
            If _DcNifClientes.Count > 0 Then
                If _DcNifClientes.Count = 1 Then
                    Dim item = _DcNifClientes.First
                    txtCliente.Text = item.Key
                    txtCliente.Enabled = False
                    FiltraDocumenos(item.Key)
                Else
                    MudaTextBoxToComboBox()
                    PreencheComboCliente()
                    ' SelectedValue is the NIF, because PreencheComboCliente binds ValueMember to
                    ' the ID column.
                    Dim Nif As String = CmbCliente.SelectedValue
                    If Not String.IsNullOrEmpty(Nif) Then FiltraDocumenos(Nif)
                End If
            End If
        End If

        BtExcel.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
    End Sub
    ''' <summary>
    ''' Builds an ID/Valor table from the NIF-to-name dictionary so the combo shows names and
    ''' returns NIFs. Binding the DataSource doesn't trigger a reload, because
    ''' CmbCliente_SelectedValueChanged ignores changes while the combo isn't focused.
    ''' </summary>
    Private Sub PreencheComboCliente()
        If _DcNifClientes Is Nothing Then Exit Sub
        Dim DtClientes As New DataTable
        DtClientes.Columns.Add("ID", GetType(String))
        DtClientes.Columns.Add("Valor", GetType(String))
        DtClientes.AcceptChanges()
        For Each Nif In _DcNifClientes.Keys
            DtClientes.Rows.Add(Nif, _DcNifClientes(Nif))
        Next
        DtClientes.AcceptChanges()
        CmbCliente.DataSource = DtClientes
        CmbCliente.DisplayMember = "Valor"
        CmbCliente.ValueMember = "ID"
    End Sub
    ''' <summary>
    ''' The text box is hidden, emptied and shrunk to zero width so later checks on
    ''' txtCliente.Visible and its text skip it in favour of the combo.
    ''' </summary>
    Private Sub MudaTextBoxToComboBox()
        CmbCliente.Visible = True
        txtCliente.Visible = False
        txtCliente.Text = ""
        txtCliente.Width = 0
        txtCliente.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
    End Sub
    ''' <summary>
    ''' Runs inside the load work delegate, using the buffered dates rather than the pickers. The
    ''' NIF comes from the first source that applies: the combo's selection, then the only
    ''' dictionary entry, then an editable numeric text box. Otherwise it is left empty.
    ''' </summary>
    Private Sub GetData()
        Dim DocumentosService As New WsFaturacaoDocumentosV2(DadosAcesso)
        Dim Referencia As String = ""
        Dim Service As New FaturacaoService
        Dim Nif As String = ""
        If CmbCliente.Visible AndAlso CmbCliente.SelectedItem IsNot Nothing Then
            Nif = CmbCliente.SelectedValue
        ElseIf _DcNifClientes IsNot Nothing AndAlso _DcNifClientes.Count = 1 Then
            Nif = _DcNifClientes.First.Key
        ElseIf txtCliente.Visible AndAlso txtCliente.Text <> "" AndAlso IsNumeric(txtCliente.Text) AndAlso txtCliente.ReadOnly = False Then
            Nif = txtCliente.Text.Trim
        End If
        ' The loaded list is ordered by NIF, so the list view starts in NIF order until a column
        ' header is clicked.
        ListaDocumentos = Service.GetContaCorrenteGeral(CnnIdent, Nif, BufferDataInicio, BufferDataFim, False, True).OrderBy(Function(x) x.LinhaCabecalho.NifCliente).ToList
    End Sub
#End Region
#Region "Filtros/Label/Alteraçãoa Dados"
    Private Sub AlteraNomesControlos()
        Dim TXT As String = ApplicationHelper.GetTxtEntidade(SessionHelper.NIFEscola)
        cNif.Text = TXT
    End Sub
#End Region
#Region "ListView e GroupListView"
    ''' <summary>
    ''' Shows one row per customer and totals the header debit, credit and balance of exactly the
    ''' list passed in. After filtering, the totals therefore cover only the visible customers.
    ''' ToString("0.00") formats the totals with the current culture's decimal separator.
    ''' </summary>
    Public Sub PreencheLV(Lista As List(Of ContaCorrenteEstruturada))
        LVDocumentos.Items.Clear()
        For Each ListItem In Lista
            AddRow(ListItem)
        Next

        Dim TotalDebito = Lista.Sum(Function(x) CDec(x.LinhaCabecalho.Debito))
        Dim TotalCredito = Lista.Sum(Function(x) CDec(x.LinhaCabecalho.Credito))
        Dim TotalSaldo = Lista.Sum(Function(x) CDec(x.LinhaCabecalho.Saldo))
        txtTotalDebito.Text = TotalDebito.ToString("0.00")
        txtTotalCredito.Text = TotalCredito.ToString("0.00")
        txtSaldo.Text = TotalSaldo.ToString("0.00")
    End Sub
    ''' <summary>
    ''' Each row is a panel item whose hidden GrupoLinhaExtratoConta holds the customer's detail
    ''' lines; LVDocumentos_Click toggles it. The row's first column is the NIF, followed by name,
    ''' debit, credit, balance and a checkbox sub-control. The structure is stored in Tag for
    ''' GetListaSelecionada.
    ''' </summary>
    Private Sub AddRow(Linha As ContaCorrenteEstruturada)
        Dim corGrupo = Color.White
        Dim Colunas() As String = {}
        ' This empty item is replaced by the one Items.Add returns below.
        Dim Row As New ListViewItem(Colunas)
        Dim panelGrupo As New GrupoLinhaExtratoConta
        panelGrupo.Visible = False  '(ou true para estar visivel de inicio)
        panelGrupo.PopulateForm(Linha.LinhasDetalhe)
        Row = LVDocumentos.Items.Add(panelGrupo, Linha.LinhaCabecalho.NifCliente)
        Row.SubItems.AddRange({Linha.LinhaCabecalho.NomeCliente, Linha.LinhaCabecalho.Debito.ToString("0.00"), Linha.LinhaCabecalho.Credito.ToString("0.00"), Linha.LinhaCabecalho.Saldo.ToString("0.00")})
        Dim chk As New CheckBox
        chk.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Row.SubItems.Add(chk)
        Row.BackColor = corGrupo
        Row.Font = New Font(Me.Font, System.Drawing.FontStyle.Regular)
        Row.Update()
        Row.Tag = Linha
        Row.ToolTipText = Linha.LinhaCabecalho.NomeCliente
    End Sub
    ''' <summary>
    ''' Treats a row as selected only when its cUsar sub-item holds a checked CheckBox; a missing
    ''' control or another control type counts as unselected.
    ''' </summary>
    Private Function LinhaSeleccionada(Item As ListViewItem) As Boolean
        Dim Ctrl As Gizmox.WebGUI.Forms.Control = TryCast(Item.SubItems(cUsar.Index), ListViewItem.ListViewSubControlItem).Control
        If Ctrl Is Nothing Then
            Return False
        End If
        Dim ChkUsar As CheckBox = TryCast(Ctrl, CheckBox)
        If ChkUsar Is Nothing Then
            Return False
        End If
        Return ChkUsar.Checked
    End Function

    ''' <summary>
    ''' BeginUpdate/EndUpdate wrap the loop so setting many checkboxes is applied as one list
    ''' update; rows without a checkbox are skipped.
    ''' </summary>
    Private Sub SelecionarTodos(Estado As Boolean)
        LVDocumentos.BeginUpdate()
        For Each item As ListViewItem In Me.LVDocumentos.Items
            Dim Ctrl As Gizmox.WebGUI.Forms.Control = TryCast(item.SubItems(cUsar.Index), ListViewItem.ListViewSubControlItem).Control
            If Ctrl Is Nothing Then
                Continue For
            End If
            Dim ChkUsar As CheckBox = TryCast(Ctrl, CheckBox)
            If ChkUsar Is Nothing Then
                Continue For
            End If
            ChkUsar.Checked = Estado
        Next
        LVDocumentos.EndUpdate()
    End Sub

    ''' <summary>
    ''' Needs at least one row and at least one checked row before starting the print task; each
    ''' case has its own warning.
    ''' </summary>
    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        If LVDocumentos.Items.Count = 0 Then
            MyMsg.W("Não há registos a imprimir.")
            Exit Sub
        End If
        _ListaDocumentosSel = GetListaSelecionada()

        If Not _ListaDocumentosSel.Any Then
            MyMsg.W("Não há registos selecionados.")

            Exit Sub
        End If

        CallProgressBarImprimirExtratoCC()
    End Sub

    Private Sub txtCliente_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtCliente.EnterKeyDown
        FiltraDocumenos(txtCliente.Text.ToUpper)
    End Sub
    ''' <summary>
    ''' Keeps the entries whose NIF contains the text or whose upper-cased name contains it. Callers
    ''' pass upper-case text so the name match ignores case. An empty string keeps every entry, for
    ''' example "123" keeps NIF 501234567, while "" keeps all.
    ''' </summary>
    Private Sub FiltraDocumenos(Nif As String)
        Dim FilteredList = ListaDocumentos.FindAll(
            Function(x) x.LinhaCabecalho.NifCliente.Contains(Nif) Or
                        x.LinhaCabecalho.NomeCliente.ToUpper.Contains(Nif))
        PreencheLV(FilteredList)
    End Sub

    ''' <summary>
    ''' Returns the row's panel as T, or Nothing when the item isn't a panel item or its panel is of
    ''' another type.
    ''' </summary>
    Public Function TryCastObjectPanelTo(Of T As {Class, Control})(item As ListViewItem) As T
        Dim ListViewPanel As ListViewPanelItem = TryCast(item, ListViewPanelItem)
        If ListViewPanel Is Nothing Then
            Return Nothing
        Else
            Dim obj = TryCast(ListViewPanel.Panel, T)
            Return obj
        End If
    End Function

    Private Sub LVDocumentos_Click(sender As Object, e As EventArgs) Handles LVDocumentos.Click
        Dim SelectedItem As ListViewItem = LVDocumentos.SelectedItem
        Dim oTurma = TryCastObjectPanelTo(Of GrupoLinhaExtratoConta)(SelectedItem)
        If oTurma Is Nothing Then Exit Sub
        oTurma.Visible = Not oTurma.Visible
    End Sub
    ''' <summary>
    ''' Collects the Tag structures of the checked rows in display order, skipping rows whose Tag
    ''' isn't a ContaCorrenteEstruturada.
    ''' </summary>
    Private Function GetListaSelecionada() As List(Of ContaCorrenteEstruturada)
        Dim ListaRes As New List(Of ContaCorrenteEstruturada)
        For Each Item As ListViewItem In LVDocumentos.Items
            If LinhaSeleccionada(Item) = False Then
                Continue For
            End If
            Dim ContaCorrente As ContaCorrenteEstruturada = TryCast(Item.Tag, ContaCorrenteEstruturada)
            If ContaCorrente Is Nothing Then
                Continue For
            End If
            Dim Nif As String = ContaCorrente.LinhaCabecalho.NifCliente
            ListaRes.Add(ContaCorrente)
        Next
        Return ListaRes
    End Function
#End Region
#Region "Emails"
    Private Sub BtEnviarEmail_Click(sender As Object, e As EventArgs) Handles BtEnviarEmail.Click
        ProcessarEmailExtratoCC()
    End Sub

    ''' <summary>
    ''' Takes the selection and the school NIF on the UI side, then runs e-mail preparation under a
    ''' progress dialog. JMapasImprimir opens afterwards only if no error was recorded.
    ''' </summary>
    Private Sub ProcessarEmailExtratoCC()
        _ListaDocumentosSel = GetListaSelecionada()
        If _ListaDocumentosSel.Count = 0 Then
            MyMsg.W("Não há registos selecionados.")
            Exit Sub
        End If

        ListaNifsSel = _ListaDocumentosSel.Select(Function(x) x.LinhaCabecalho.NifCliente).Distinct.ToList
        _NIFEscola = SessionHelper.NIFEscola

        ' The NIFs and selection are copied into fields before Run, and the work delegate
        ' reads only those fields.
        Dim ProgressBar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        ProgressBar.Run(Sub() ProcessaDadosEmailExtratoContaCorrente(ProgressBar), AddressOf ConcluiProcessoEmailExtratoContaCorrente)
        ProgressBar.ShowDialog()
    End Sub
    ''' <summary>
    ''' Builds lstDadosEmail in six reported steps. It loads customer records and drops detail lines
    ''' whose type/series key is found in the series set. It then fetches e-mail data for the
    ''' remaining documents, renders one PDF per NIF and turns each PDF into one recipient entry per
    ''' distinct address. Any exception stops the rest and is stored for the completion callback.
    ''' </summary>
    Private Sub ProcessaDadosEmailExtratoContaCorrente(pbar As TaskBarEx.FrmProgressBar)
        ErrosBarraProgresso = ""
        Dim Max = 6
        pbar.SetMinMaxProgressBar(0, Max)
        pbar.ReportProgress(0)
        Try
            lstDadosEmail = New List(Of DadosParaEmail)
            '0-OBTER E VALIDAR DADOS CLIENTES (SE TÊM E-MAILS E NÃO ESTÁ BLOQUEADO)
            Dim DcNifsClientes = SerCli.GetDcNIFSClientes(ApplicationHelper.GetCnnStrIdent, _NIFEscola)
            pbar.ReportProgress(1)

            'preencher lista documents a envipar email
            Dim lstDocuments As New List(Of DocumentoGeral)
            Dim lstDocumentsSelNovo As New List(Of ContaCorrenteEstruturada)
            '1-VERIFICAR SE EXISTEM DOCUMENTOS PARA ENVIAR QUE NÃO ESTEJAM NA SERIECONFIG
            Dim SerieService As New DocumentosGeralService
            Dim HashSeries = SerieService.GetHashSerieConfig(False)
            If HashSeries.Count > 0 Then
                For Each ContaCorrenteEstrutura In _ListaDocumentosSel
                    ' Each structure is deep-cloned before lines are removed, so the rows and Tags
                    ' in the list view keep all their detail lines.
                    Dim lstContaCorrenteCopia = Objects.DeepClone(ContaCorrenteEstrutura)
                    ' The key comes from CriaChave on document type and series; a customer left
                    ' with no lines is dropped from the e-mail run entirely.
                    lstContaCorrenteCopia.LinhasDetalhe.RemoveAll(Function(x) HashSeries.Contains(CriaChave(x.TipoDoc, x.Serie)))
                    If lstContaCorrenteCopia.LinhasDetalhe.Count > 0 Then
                        lstDocumentsSelNovo.Add(lstContaCorrenteCopia)
                    End If
                Next
            Else 'todas as series estão na serieconfig
                ' With an empty series set, the selection itself is used uncopied, since nothing
                ' will be removed from it.
                lstDocumentsSelNovo = _ListaDocumentosSel
            End If
            pbar.ReportProgress(2)


            'mudanca para nao enviar por email os documentos que não cumprem as regras da SerieComfig
            For Each MovDadosAluno In lstDocumentsSelNovo
                For Each Mov In MovDadosAluno.LinhasDetalhe
                    ' One DocumentoGeral per remaining detail line, carrying the header's entity
                    ' code, name and NIF; its only purpose is to fetch the per-document e-mail
                    ' data below.
                    lstDocuments.Add(New DocumentoGeral(Mov.IdDoc, MovDadosAluno.LinhaCabecalho.CodEntidade, MovDadosAluno.LinhaCabecalho.NomeCliente, MovDadosAluno.LinhaCabecalho.NifCliente, Mov.TipoDoc, Mov.TipoDoc, Mov.Serie, Mov.Numero, False))
                Next
            Next

            '2-OBTER LISTA PARA ENVIAR O E-MAIL COM DADOS
            Dim LstDocumentosEnvioEmail = GetDadosEnvioEmailDocumentosV2(lstDocuments, DadosAcesso)
            pbar.ReportProgress(3)

            '3-PREENCHER DADOS A GERAR PDF
            Dim ExtratoContaCorrente As New MapasService
            ' The PDF dictionary is keyed by NIF, one entry per customer in lstDocumentsSelNovo.
            ' _MostraRespPagamento is only assigned in CallProgressBarImprimirExtratoCC, so here
            ' it carries the checkbox state captured at the last print, or False.
            Dim lstPdfGerado = ExtratoContaCorrente.ImprimeExtratoContaCorrenteIndividual(lstDocumentsSelNovo, _MostraRespPagamento)
            pbar.ReportProgress(4)

            '4-ADICIONAR BYTES AO RESPETIVO DOCUMENTO
            For Each Nif In lstPdfGerado.Keys
                Dim bytesPdf = lstPdfGerado(Nif)
                ' Base entry for the customer's own address. Name, e-mail and file name stay empty
                ' unless a customer record is found for the NIF.
                Dim Now1 As New DadosParaEmail(Nif, "", False, "", 0, bytesPdf, "")
                Dim Cliente As DadosCliente = Nothing
                If DcNifsClientes.ContainsKey(Nif) Then Cliente = DcNifsClientes(Nif)

                'se existir dados do cliente (tiver dados no cad Clientes), caso esteja inativo não envia
                Dim HsListaEmails As New HashSet(Of String)
                If Cliente IsNot Nothing Then
                    Now1.Nome = Cliente.Nome
                    Now1.NumProc = Cliente.NumProcesso
                    Now1.Aluno = Cliente.Aluno
                    Now1.Email = Cliente.Email
                    Dim NomeFicheiro = "ECC" & Nif & ".pdf"
                    Now1.NomeFicheiro = NomeFicheiro
                    'trabalhar lista documentos a enviar podem se emails repetidos
                    If LstDocumentosEnvioEmail.ContainsKey(Nif) Then
                        Dim LstDocumentoEmail = LstDocumentosEnvioEmail(Nif)
                        ' Example: documents listing a@x, b@x and a@x yield entries for a@x and
                        ' b@x; a record e-mail of b@x is then not added again below.
                        For Each DocEmail In LstDocumentoEmail
                            'para acada documento existe uma lista de emails
                            For Each EmailAtual In DocEmail.Cliente.ListaEmails
                                If HsListaEmails.Contains(EmailAtual) Then Continue For
                                Dim oItem1 As New DadosParaEmail(Nif, Cliente.Nome, Cliente.Aluno, EmailAtual, Cliente.NumProcesso, bytesPdf, NomeFicheiro)
                                lstDadosEmail.Add(oItem1)
                                HsListaEmails.Add(EmailAtual)
                            Next
                        Next
                    End If
                End If
                'verificar se envia o email de cada documento para os Encarregados de Educação
                If DadosAcesso.EnviaEmailRespDoc AndAlso Now1.Aluno Then Continue For
                ' Without a customer record, this still adds the base entry, with an empty
                ' address, once per NIF.
                If Not HsListaEmails.Contains(Now1.Email) Then
                    lstDadosEmail.Add(Now1)
                    HsListaEmails.Add(Now1.Email)
                End If
            Next
            pbar.ReportProgress(5)
            '5-ADICIONAR DADOS AO FORM (BACKGROUD worker monta email e envia)
        Catch ex As Exception
            ErrosBarraProgresso = ex.ToString
        Finally
            ' Always ends the bar at Max, even after an exception, so the dialog can close and the
            ' completion callback runs.
            pbar.ReportProgress(Max)
        End Try
    End Sub
    
    ''' <summary>
    ''' Shows the stored error in JAvisos; otherwise hands the access data and prepared recipients
    ''' to JMapasImprimir, which sends the e-mails.
    ''' </summary>
    Private Sub ConcluiProcessoEmailExtratoContaCorrente()
        If ErrosBarraProgresso <> "" Then
            Dim Frm As New JAvisos
            Frm.PopulateForm(New List(Of String) From {ErrosBarraProgresso})
            Frm.ShowDialog()
        Else
            Dim FrmMapasImprimir As New JMapasImprimir
            FrmMapasImprimir.PopulateForm(DadosAcesso, lstDadosEmail)
            FrmMapasImprimir.ShowDialog()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Acts only when the user changed the checkbox; changes made from code while it isn't focused
    ''' don't cascade to every row.
    ''' </summary>
    Private Sub ChkSelTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelTodos.CheckedChanged
        If ChkSelTodos.Focused = False Then Exit Sub
        SelecionarTodos(ChkSelTodos.Checked)
    End Sub

    ''' <summary>
    ''' If either picker differs from the loaded period, a full reload runs and then filters in its
    ''' callback. Otherwise only the current filter is reapplied to ListaDocumentos. Before the
    ''' first load both buffers hold the default DateTime, so the first click always reloads.
    ''' </summary>
    Private Sub BtAtualizarPesquisa_Click(sender As Object, e As EventArgs) Handles BtAtualizarPesquisa.Click
        If BufferDataInicio.Date <> DpDataInicio.Value.Date OrElse BufferDataFim.Date <> DpDataFim.Value.Date Then
            CallProgressBarCarregaDados()
            Exit Sub
        Else
            If CmbCliente.Visible AndAlso CmbCliente.SelectedItem IsNot Nothing Then
                FiltraDocumenos(CmbCliente.SelectedValue)
            ElseIf txtCliente IsNot Nothing Then
                FiltraDocumenos(txtCliente.Text.ToUpper)
            Else
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Captures the school NIF and the payment-responsible checkbox into fields before Run, because
    ''' the work delegate reads those fields and not the controls.
    ''' </summary>
    Private Sub CallProgressBarImprimirExtratoCC()
        _NIFEscola = SessionHelper.NIFEscola
        _MostraRespPagamento = chkMostrarRespPagamento.Checked
        Dim ProgressBar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        ProgressBar.Run(Sub() TaskImprimirExtratoContaCorrente(ProgressBar), AddressOf TaskConcluiuImprimirExtratoContaCorrente)
        ProgressBar.ShowDialog()
    End Sub
    ''' <summary>
    ''' Updates the statement observations for the selected structures first, then renders one
    ''' combined PDF of them into BytesGerados. On an exception BytesGerados stays Nothing.
    ''' </summary>
    Private Sub TaskImprimirExtratoContaCorrente(pbar As TaskBarEx.FrmProgressBar)
        ErrosBarraProgresso = ""
        BytesGerados = Nothing
        Dim Max = 3
        pbar.SetMinMaxProgressBar(0, Max)
        pbar.ReportProgress(0)
        Try
            Dim Pdf As String = ""
            Dim ExtratoContaCorrente As New MapasService

            Dim Service As New FaturacaoService
            Service.AtualizaObservacoesExtratoContaCorrente(DadosAcesso, False, _ListaDocumentosSel)
            pbar.ReportProgress(1)
            BytesGerados = ExtratoContaCorrente.ImprimeExtratoContaCorrente(_ListaDocumentosSel, _MostraRespPagamento)
            pbar.ReportProgress(2)
        Catch ex As Exception
            ErrosBarraProgresso = ex.ToString
        Finally
            pbar.ReportProgress(Max)
        End Try
    End Sub
    ''' <summary>
    ''' After an error, both the error dialog and the no-data warning appear, because BytesGerados
    ''' is Nothing in that case.
    ''' </summary>
    Private Sub TaskConcluiuImprimirExtratoContaCorrente()
        If ErrosBarraProgresso <> "" Then
            Dim Frm As New JAvisos
            Frm.PopulateForm(New List(Of String) From {ErrosBarraProgresso})
            Frm.ShowDialog()
        End If
        If BytesGerados Is Nothing Then
            MyMsg.W("Não foram encontrados dados.")
        Else
            Me.SendFile(BytesGerados, "ExtratoContaCorrente.pdf", DownloadContentType.PDF)
        End If
    End Sub
    ''' <summary>
    ''' The dates are buffered here, before Run, so GetData uses the period the user confirmed and
    ''' BtAtualizarPesquisa can later detect changes.
    ''' </summary>
    Private Sub CallProgressBarCarregaDados()
        BufferDataInicio = DpDataInicio.Value.Date
        BufferDataFim = DpDataFim.Value.Date
        Dim ProgressBar As New TaskBarEx.FrmProgressBar(Guid.NewGuid.ToString, "A processar")
        ProgressBar.Run(Sub() TaskCarregaDados(ProgressBar), AddressOf TaskConcluiuCarregarDados)
        ProgressBar.ShowDialog()
    End Sub
    ''' <summary>
    ''' Only GetData runs under the bar; the list view is refreshed in TaskConcluiuCarregarDados.
    ''' </summary>
    Private Sub TaskCarregaDados(pbar As TaskBarEx.FrmProgressBar)
        ErrosBarraProgresso = ""
        Dim Max = 2
        pbar.SetMinMaxProgressBar(0, Max)
        pbar.ReportProgress(0)
        Try
            GetData()
            pbar.ReportProgress(1)
        Catch ex As Exception
            ErrosBarraProgresso = ex.ToString
        Finally
            pbar.ReportProgress(Max)
        End Try
    End Sub
    ''' <summary>
    ''' Reapplies the current combo or text filter to the freshly loaded list. With no filter text,
    ''' every loaded customer is shown.
    ''' </summary>
    Private Sub TaskConcluiuCarregarDados()
        If ErrosBarraProgresso <> "" Then
            Dim Frm As New JAvisos
            Frm.PopulateForm(New List(Of String) From {ErrosBarraProgresso})
            Frm.ShowDialog()
        End If
        If CmbCliente.Visible AndAlso CmbCliente.SelectedItem IsNot Nothing Then
            FiltraDocumenos(CmbCliente.SelectedValue)
        Else
            FiltraDocumenos(txtCliente.Text.ToUpper)
        End If
    End Sub

    ''' <summary>
    ''' Ignores value changes made while binding the combo. A user choice reloads from the service,
    ''' because GetData then reads the combo's NIF.
    ''' </summary>
    Private Sub CmbCliente_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbCliente.SelectedValueChanged
        If CmbCliente.Focused = False Then Exit Sub
        CallProgressBarCarregaDados()
    End Sub

    ''' <summary>
    ''' Exports the checked customers as an Excel sheet. The header labels are written as data rows
    ''' for each customer block, not as column headers.
    ''' </summary>
    Private Sub BtExcel_Click(sender As Object, e As EventArgs) Handles BtExcel.Click
        _ListaDocumentosSel = GetListaSelecionada()
        If _ListaDocumentosSel.Count = 0 Then
            MyMsg.W("Não há registos selecionados.")
            Exit Sub
        End If

        Dim Tabela As New DataTable
        ' DataTable column names must be unique, so nine columns named with one to nine spaces
        ' give distinct but blank headers.
        Tabela.Columns.Add(" ", GetType(String))
        Tabela.Columns.Add("  ", GetType(String))
        Tabela.Columns.Add("   ", GetType(String))
        Tabela.Columns.Add("    ", GetType(String))
        Tabela.Columns.Add("     ", GetType(String))
        Tabela.Columns.Add("      ", GetType(String))
        Tabela.Columns.Add("       ", GetType(String))
        Tabela.Columns.Add("        ", GetType(String))
        Tabela.Columns.Add("         ", GetType(String))

        Tabela.AcceptChanges()
        Dim DcNumProcessoNifAlunos As New Dictionary(Of String, String)
        ' When true, the Processo column shows the header's entity code. Otherwise a
        ' NIF-to-process-number dictionary is loaded once for all selected NIFs, and an unmatched
        ' NIF leaves the column empty.
        Dim PrefEntidade As Boolean = ApplicationHelper.IsNIF_NumProcessoCodigoCliente(SessionHelper.NIFEscola)
        If Not PrefEntidade Then
            Dim ListaNifOrdenada = _ListaDocumentosSel.Select(Function(x) x.LinhaCabecalho.NifCliente).Distinct.ToList
            DcNumProcessoNifAlunos = AlunosService.GetDicionarioAlunosNifNumeroProcesso(ListaNifOrdenada)
        End If
        For Each ContaCorrenteDoc In _ListaDocumentosSel
            Dim TXT_Codigo_Nif_NumProcesso = ""
            If PrefEntidade Then
                TXT_Codigo_Nif_NumProcesso = ContaCorrenteDoc.LinhaCabecalho.CodEntidade
            Else
                If DcNumProcessoNifAlunos.ContainsKey(ContaCorrenteDoc.LinhaCabecalho.NifCliente) Then
                    TXT_Codigo_Nif_NumProcesso = DcNumProcessoNifAlunos(ContaCorrenteDoc.LinhaCabecalho.NifCliente)
                End If
            End If
            ' Each customer takes three fixed rows, one per detail line and one blank row. Two
            ' customers with 3 and 1 lines give 7 + 5 rows, plus 2 closing rows, for 14 in all.
            Tabela.Rows.Add("Processo", "NIF/Entidade", "Nome", "", "", "Débito", "Crédito", "Saldo", "")
            Tabela.Rows.Add(TXT_Codigo_Nif_NumProcesso, ContaCorrenteDoc.LinhaCabecalho.NifCliente, ContaCorrenteDoc.LinhaCabecalho.NomeCliente, "", "", ContaCorrenteDoc.LinhaCabecalho.Debito.ToString("0.00"), ContaCorrenteDoc.LinhaCabecalho.Credito.ToString("0.00"), ContaCorrenteDoc.LinhaCabecalho.Saldo.ToString("0.00"), "")
            Tabela.Rows.Add("", "", "Documento", "Série", "Data Doc.", "Débito", "Crédito", "Saldo", "")
            For Each ContaCorrente1 In ContaCorrenteDoc.LinhasDetalhe
                ' The ninth column marks uncollectable documents and is empty otherwise.
                Dim Inc As String = If(ContaCorrente1.Incobravel, "(Incobrável)", "")
                Tabela.Rows.Add("", "", ContaCorrente1.Documento, ContaCorrente1.Serie, CType(ContaCorrente1.DataDoc, Date).ToString("dd-MM-yyyy"), ContaCorrente1.Debito.ToString("0.00"), ContaCorrente1.Credito.ToString("0.00"), ContaCorrente1.Saldo.ToString("0.00"), Inc)
            Next
            Tabela.Rows.Add("", "", "", "", "", "", "", "", "")
        Next
        ' Totals are summed from the selected headers only, not from the visible rows.
        Dim TotalDebito = _ListaDocumentosSel.Sum(Function(x) CDec(x.LinhaCabecalho.Debito))
        Dim TotalCredito = _ListaDocumentosSel.Sum(Function(x) CDec(x.LinhaCabecalho.Credito))
        Dim TotalSaldo = _ListaDocumentosSel.Sum(Function(x) CDec(x.LinhaCabecalho.Saldo))
        Tabela.Rows.Add("", "", "", "", "", "", "", "", "")
        Tabela.Rows.Add("TOTAL", "", "", "", "", TotalDebito.ToString("0.00"), TotalCredito.ToString("0.00"), TotalSaldo.ToString("0.00"), "")
        Tabela.AcceptChanges()
        Dim MemStream As New System.IO.MemoryStream
        Tabela.ToExcelStream(MemStream)
        Me.SendFile(MemStream.ToArray(), "Extrato Conta Corrente.xls", DownloadContentType.Excel)
    End Sub


    ''' <summary>
    ''' Sorts by the clicked column's sub-item text, ascending on the first click and alternating on
    ''' later clicks.
    ''' </summary>
    Private Sub LVDocumentos_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles LVDocumentos.ColumnClick
        ' Create an instance of a ListView column sorter and assign it 
        ' to the ListView control sorter property.  
        LVDocumentos.ListViewItemSorter = New ListViewItemComparer(e.Column, trocaOrdem)
        LVDocumentos.Sort()
        trocaOrdem = Not trocaOrdem
    End Sub

    ''' <summary>
    ''' Compares list view rows as text in one column, left-padded with zeros to 15 characters so
    ''' shorter numbers sort first. For example, "9.50" becomes "00000000009.50" and sorts before
    ''' "000000000120.00".
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer
        Private col As Integer
        Private trocaOrdem As Boolean
        Public Sub New()
            col = 0
            trocaOrdem = False
        End Sub
        Public Sub New(ByVal column As Integer, ByVal trocaOrdem As Boolean)
            col = column
            Me.trocaOrdem = trocaOrdem
        End Sub
        ''' <summary>
        ''' Swapping x and y gives descending order. The comparison is ordinal and ignores case, and
        ''' text longer than 15 characters is compared unpadded.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            If Not trocaOrdem Then
                Return [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text.PadLeft(15, "0"c), DirectCast(y, ListViewItem).SubItems(col).Text.PadLeft(15, "0"c), StringComparison.OrdinalIgnoreCase)
            Else
                Return [String].Compare(DirectCast(y, ListViewItem).SubItems(col).Text.PadLeft(15, "0"c), DirectCast(x, ListViewItem).SubItems(col).Text.PadLeft(15, "0"c), StringComparison.OrdinalIgnoreCase)
            End If
        End Function
    End Class

End Class
