' Lists bank direct-debit collections for a date range, one list row per collection, and lets the
' user act on them. Each row opens a hidden GrupoLinhaRemessa panel that shows the collection's
' lines. Users can filter the list, download or regenerate SEPA files, import bank return reports,
' mark collections as rejected or for re-export, create new collections, issue receipts in bulk
' and export to Excel. PopulateForm must run first: it creates the two API objects and, through
' CarregaDados, loads ListaRemessas, DcFicheiros and DcIdsDocsRecibos, which the handlers read.
' Filtering always works on the in-memory ListaRemessas and ends in PreencheRemessasBancarias,
' which rebuilds every row. IdRemessaEscolhida and ItemEscolhidoAtual remember the collection last
' touched, so that after a reload ProcuraItemIdRemessa and Expande can reopen its panel.
Option Explicit On
Option Strict On
Imports Faturacao.ExternalServices.Domain
Imports MilaLia.Core.Extensions.Data
Public Class CobrancasBancarias
    Inherits MilaLia.Core.Web.UserControlBase


    Public Event GravouDados(ByVal Msg As String, ByVal Documento As String, ByVal Total As Double, ByVal Id As String)
    ''' <summary>
    ''' Disabled while PopulateForm sets the initial values and re-enabled at its end.
    ''' </summary>
    Dim dirtyWarning As New WarningOnDirty
    Public Event ErroConcurrencial()

#Region "Campos"

    Dim ListaResultados As New List(Of ResultadosFaturacao)
    Dim ApiAgenda As Faturacao.DBASE.Services.Agendas.AgendaService
    Dim PopupResultados As New JResultadosFaturacao
    ''' <summary>
    ''' Created in PopulateForm; CarregaDados and the save handlers use it, so none of them may run
    ''' before PopulateForm.
    ''' </summary>
    Dim ApiRemessa As Faturacao.API.V2.RemessasBanco
    ''' <summary>
    ''' Master list for the chosen date range, replaced on each CarregaDados. Filters produce
    ''' subsets holding the same objects, so handlers that change a row's collection also change
    ''' this list.
    ''' </summary>
    Dim ListaRemessas As New List(Of RemessaBancaria)
    Dim RemessaEscolhida As New RemessaBancaria
    ''' <summary>
    ''' Keyed by IdFicheiro; a collection whose file id has no entry shows an empty message id in
    ''' the list and in Excel.
    ''' </summary>
    Dim DcFicheiros As New Dictionary(Of Integer, DBase.FicheiroSEPA)
    Dim ItemEscolhidoAtual As New Gizmox.WebGUI.Forms.ListViewItem
    ''' <summary>
    ''' 0 means no collection chosen, and ProcuraItemIdRemessa then returns Nothing.
    ''' </summary>
    Dim IdRemessaEscolhida As Integer
    ''' <summary>
    ''' Maps an origin document id to its receipt settlement lines; it is handed to every row panel
    ''' and read by ExportaExcel.
    ''' </summary>
    Dim DcIdsDocsRecibos As Dictionary(Of String, List(Of ExternalServices.Domain.LinhasLiquidacao))
    Dim EmailDaEscola As String
    Dim UtInovar As Boolean
#End Region

    ''' <summary>
    ''' Sets the default range to the whole current year (1 January to 31 December). It then loads
    ''' data and fills the state combo before the message combo, and only then filters, because
    ''' Filtra reads both combos' SelectedValue.
    ''' </summary>
    Public Sub PopulateForm(ByVal EmailEscola As String, ByVal UtilizadorInovar As Boolean)
        dirtyWarning.SetOriginalWarningControlTemplate()
        dirtyWarning.SetWarningsToEnableTo(False)
        EmailDaEscola = EmailEscola
        UtInovar = UtilizadorInovar
        ApiAgenda = New Faturacao.DBASE.Services.Agendas.AgendaService
        ApiRemessa = New Faturacao.API.V2.RemessasBanco(ApplicationHelper.GetCnnStrIdent)
        DpDataCobIni.Value = New DateTime(DateTime.Today.Year, 1, 1)
        dpDataCobFinal.Value = New DateTime(DateTime.Today.Year, 12, 31)
        ' Must follow the two date pickers, since CarregaDados queries between their values.
        CarregaDados()
        PreencheComboEstados()
        PreencheComboMensagems()
        Filtra()
        BtImportarRelatorio.Image = MyResources.GetIcon(MyResourcesIcons.Importar)
        BtImportarRelatorio.Text = ""
        btExcel.Image = MyResources.GetIcon(MyResourcesIcons.Excel)
        TabNovasCobrancas.Hide()

        btReCobrarInvalidas.Image = MyResources.GetIcon(MyResourcesIcons.alert)
        btReCobrarInvalidas.Text = ""
        dirtyWarning.SetWarningsToEnableTo(True)
        cRejeitado.Visible = False
    End Sub

    ''' <summary>
    ''' Reloads the collections between the pickers' dates, then makes two batched lookups: the SEPA
    ''' files for the distinct file ids and the receipts for the collections' documents. The three
    ''' fields are replaced together, so they always describe the same set of collections.
    ''' </summary>
    Private Sub CarregaDados()
        ListaRemessas = ApiRemessa.GetEntreDatasCobranca(DpDataCobIni.Value, dpDataCobFinal.Value)
        Dim ApiSepa As New Faturacao.API.V2.FichSEPA(ApplicationHelper.GetCnnStrIdent)
        ' Distinct keeps the lookup small when collections share a SEPA file; for example, ids 5,
        ' 5, 7 request only 5 and 7.
        Dim LstIds = ListaRemessas.Select(Function(x) x.IdFicheiro).Distinct.ToList
        DcFicheiros = ApiSepa.GetDc(LstIds)
        Dim LstIdDocs = ApiRemessa.GetListaIdsDocumentos(ListaRemessas)
        Dim ApiD As New DBase.Services.Documentos.DocumentosGeralService
        DcIdsDocsRecibos = ApiD.GetDcIdDocsRecibos(LstIdDocs)
    End Sub

    ''' <summary>
    ''' Builds the state filter. It starts with two fixed rows: '' for all, and SEM_RELATORIO for
    ''' collections without a report header code. It then adds one row per distinct non-empty header
    ''' code, in order of first appearance, labelled with that collection's header message.
    ''' </summary>
    Private Sub PreencheComboEstados()
        Dim Dt As New DataTable
        Dt.Columns.Add("ID", GetType(String))
        Dt.Columns.Add("Descricao", GetType(String))
        Dt.AcceptChanges()
        Dt.Rows.Add("", "<Todos>")
        Dt.Rows.Add("SEM_RELATORIO", "<Sem Relatório>")
        Dim dc As New Dictionary(Of String, String)
        For Each Remessa In ListaRemessas
            If Not (dc.ContainsKey(Remessa.RespCodigoMsgCabecalho)) Then
                If Remessa.RespCodigoMsgCabecalho = "" Then
                    Continue For
                End If
                Dt.Rows.Add(Remessa.RespCodigoMsgCabecalho, Remessa.RespMsgCabecalho)
                dc.Add(Remessa.RespCodigoMsgCabecalho, Remessa.RespMsgCabecalho)
            End If
        Next
        Dt.AcceptChanges()
        CmbEstados.DataSource = Dt
        CmbEstados.ValueMember = "ID"
        CmbEstados.DisplayMember = "Descricao"

    End Sub

    ''' <summary>
    ''' Same pattern as the state combo, but over the reversal codes of all lines of all
    ''' collections. Each distinct non-empty CodigoReversao becomes one row, labelled with the first
    ''' DescricaoReversao seen for it.
    ''' </summary>
    Private Sub PreencheComboMensagems()
        Dim Dt As New DataTable
        Dt.Columns.Add("ID", GetType(String))
        Dt.Columns.Add("Descricao", GetType(String))
        Dt.AcceptChanges()
        Dt.Rows.Add("", "<Todos>")
        Dim dc As New Dictionary(Of String, String)
        Dim Linhas As New List(Of LinhasRemessasBanc)
        For Each Remessa In ListaRemessas
            Linhas.AddRange(Remessa.LinhasRem)
        Next
        For Each Linha In Linhas
            If Not (dc.ContainsKey(Linha.CodigoReversao)) Then
                If Linha.CodigoReversao = "" Then
                    Continue For
                End If
                Dt.Rows.Add(Linha.CodigoReversao, Linha.DescricaoReversao)
                dc.Add(Linha.CodigoReversao, Linha.DescricaoReversao)
            End If
        Next
        Dt.AcceptChanges()
        CmbMensagem.DataSource = Dt
        CmbMensagem.ValueMember = "ID"
        CmbMensagem.DisplayMember = "Descricao"

    End Sub

    ''' <summary>
    ''' Clears and rebuilds every row, so any open panel closes; callers that want it open again
    ''' call ProcuraItemIdRemessa and Expande afterwards. The total sums the collections passed in,
    ''' not just their filtered lines.
    ''' </summary>
    Public Sub PreencheRemessasBancarias(ByVal Lista As List(Of RemessaBancaria))
        LVRemessa.Items.Clear()
        For Each Cobranca As RemessaBancaria In Lista
            AddRow(Cobranca)
        Next
        ' The 'F' format gives fixed-point with the culture's default decimals, usually two; for
        ' example, 1234.5 becomes 1234.50.
        TxtTotalRemessas.Text = Lista.Sum(Function(x) x.ValorTotal).ToString("F")
        AjustaLV()
    End Sub

    ''' <summary>
    ''' Builds one row whose panel is a hidden GrupoLinhaRemessa holding the collection's lines. The
    ''' sub-items follow in this order: number, collection date, header message, rejected checkbox,
    ''' total with currency, SEPA message id, download button, generate button or blank, and
    ''' re-export checkbox. This order must match the list view's columns, because
    ''' AtualizaCobrancaRejeitado finds the re-export checkbox by the cReExportar column index.
    ''' </summary>
    Private Sub AddRow(Linha As Faturacao.RemessaBancaria)
        Dim CorBotao = System.Drawing.Color.White
        Dim TestLi(-1) As String
        Dim ItCabec = New Gizmox.WebGUI.Forms.ListViewItem(TestLi)
        Dim GrpLinha As New GrupoLinhaRemessa
        GrpLinha.Visible = False
        GrpLinha.LarguraLVpai = Me.Width
        ' Lst starts as the collection's own line list. Each FindAll below returns a new list, so
        ' these filters never remove lines from the collection itself.
        Dim Lst = Linha.LinhasRem

        Dim CodigoMensagem As String
        ' These filters repeat the ones Filtra applies to collections, so an open panel shows only
        ' matching lines. They use an exact reversal code, a case-sensitive mandate prefix, and a
        ' client name prefix made case-insensitive through ToUpper.
        CodigoMensagem = CStr(CmbMensagem.SelectedValue)
        If Not (CodigoMensagem = "") Then
            Lst = Lst.FindAll(Function(x) x.CodigoReversao = CodigoMensagem)
        End If

        If Not (txtMandato.Text = "") Then
            Lst = Lst.FindAll(Function(x) x.Mandato.StartsWith(txtMandato.Text))
        End If

        If Not (txtCliente.Text = "") Then
            Lst = Lst.FindAll(Function(x) x.NomeCliente.ToUpper.StartsWith(txtCliente.Text.ToUpper))
        End If

        GrpLinha.PopulateForm(Lst, DcIdsDocsRecibos, UtInovar)
        ' Handlers are wired per row; each rebuild creates new panels, so no panel gets them
        ' twice.
        AddHandler GrpLinha.GravouRecibo, AddressOf GravouRecibo
        AddHandler GrpLinha.ApagouLinha, AddressOf ApagouLinhaRemessa

        Dim BtSepa As New Gizmox.WebGUI.Forms.Button
        BtSepa.Width = 23
        ToolTip1.SetToolTip(BtSepa, "Descarregar SEPA DD XML")
        BtSepa.BackColor = CorBotao
        BtSepa.Text = ""
        BtSepa.Image = MyResources.GetIcon(MyResourcesIcons.Arquivar)
        BtSepa.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        BtSepa.FlatAppearance.BorderColor = System.Drawing.Color.White

        Dim ChReExporta As New Gizmox.WebGUI.Forms.CheckBox

        ToolTip1.SetToolTip(ChReExporta, "Voltar a gerar ficheiro na próxima ordem de faturação")
        ChReExporta.BackColor = CorBotao
        ' Re-export is offered only for collections that have a SEPA file, are rejected (header
        ' code M002 or the manual flag) and have not already been re-exported.
        ChReExporta.Visible = Linha.IdFicheiro > 0 And (Linha.RespCodigoMsgCabecalho = "M002" Or Linha.TotalmenteRejeitada) And Not Linha.FoiReExportado
        ChReExporta.Checked = Linha.ReExportar

        Dim ChTotalmenteRejeitado As New Gizmox.WebGUI.Forms.CheckBox
        ToolTip1.SetToolTip(ChTotalmenteRejeitado, "Marcar cobrança como totalmente rejeitada")
        ChTotalmenteRejeitado.BackColor = CorBotao
        ChTotalmenteRejeitado.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' The manual rejection box is visible only while no report has set a header code. It is
        ' also shown ticked when the header code is M002.
        ChTotalmenteRejeitado.Visible = Linha.IdFicheiro > 0 And Linha.RespCodigoMsgCabecalho = "" And Not Linha.FoiReExportado
        ChTotalmenteRejeitado.Checked = Linha.TotalmenteRejeitada Or Linha.RespCodigoMsgCabecalho = "M002"


        ' The item is added with GrpLinha as its panel; TryCastObjectPanelTo later recovers that
        ' panel from the item.
        ItCabec = LVRemessa.Items.Add(GrpLinha, Linha.DataRemessa.ToString("dd-MM-yyyy"))

        Dim MsgID As String = ""
        If DcFicheiros.ContainsKey(Linha.IdFicheiro) Then
            MsgID = DcFicheiros(Linha.IdFicheiro).MsgId
        End If

        ItCabec.SubItems.AddRange(New String() {"Cobrança nº " & Linha.Id, Linha.DataCobranca.ToString("dd-MM-yyyy"), Linha.RespMsgCabecalho})
        ItCabec.SubItems.Add(ChTotalmenteRejeitado)
        ItCabec.SubItems.Add(Linha.ValorTotal.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola))
        ItCabec.SubItems.Add(MsgID)
        ItCabec.SubItems.Add(BtSepa)
        Dim BtSepaVerificar = New Gizmox.WebGUI.Forms.Button
        BtSepaVerificar.Width = 23
        ToolTip1.SetToolTip(BtSepaVerificar, "Gerar SEPA DD XML")
        BtSepaVerificar.BackColor = CorBotao
        BtSepaVerificar.Text = "F"
        BtSepaVerificar.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        BtSepaVerificar.FlatAppearance.BorderColor = System.Drawing.Color.White
        BtSepaVerificar.Visible = (SessionHelper.TipoUtilizadorProgramaAdministrador Or UtInovar)

        ' The generate button is added only for administrators or UtInovar users. For other users
        ' its column stays empty; the re-export box takes the last column (cReExportar).
        If (UtInovar Or SessionHelper.TipoUtilizadorProgramaAdministrador) Then
            ItCabec.SubItems.Add(BtSepaVerificar)
        Else
            ItCabec.SubItems.Add("")
        End If
        ItCabec.SubItems.Add(ChReExporta)

        ItCabec.BackColor = CorBotao
        ItCabec.Font = New System.Drawing.Font(Me.Font, Drawing.FontStyle.Regular)
        ItCabec.Update()
        ' Tag holds the collection object itself, the same instance as in ListaRemessas, so
        ' changes saved through the row's controls also show in the in-memory list.
        ItCabec.Tag = Linha
        If (SessionHelper.TipoUtilizadorProgramaAdministrador Or UtInovar) Then
            BtSepaVerificar.Tag = Linha
            AddHandler BtSepaVerificar.Click, AddressOf GerarSepa
        End If

        BtSepa.Tag = Linha
        AddHandler BtSepa.Click, AddressOf DescarregarSepa

        ' Tagged with the row rather than the collection, because its handler must reach both the
        ' collection and the row's re-export checkbox.
        ChTotalmenteRejeitado.Tag = ItCabec

        AddHandler ChTotalmenteRejeitado.Click, AddressOf AtualizaCobrancaRejeitado
        ChReExporta.Tag = Linha
        AddHandler ChReExporta.Click, AddressOf AtualizaCobranca
    End Sub

    ''' <summary>
    ''' Gives the state column whatever width is left after all columns. Each column is counted with
    ''' 4 extra pixels, a further 24 is taken off, and the result has a floor of 100. Example: a
    ''' control 1000 wide, columns totalling 900 with padding and a state column of 150 give 150 +
    ''' 100 - 24 = 226.
    ''' </summary>
    Private Sub AjustaLV()
        Dim Total As Integer = 0
        For I = 0 To LVRemessa.Columns.Count - 1
            Total += LVRemessa.Columns(I).Width + 4
        Next
        Dim NovoTamanho As Integer = (cEstado.Width + (Me.Width - Total)) - 24
        If NovoTamanho < 100 Then
            NovoTamanho = 100
        End If

        cEstado.Width = NovoTamanho

    End Sub

    Private Sub txtCliente_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs)
        Filtra()
    End Sub

    ''' <summary>
    ''' Returns Nothing when the item is not a panel item (a Nothing item included, since TryCast of
    ''' Nothing yields Nothing) or when its panel is not of type T.
    ''' </summary>
    Public Function TryCastObjectPanelTo(Of T As {Class, Gizmox.WebGUI.Forms.Control})(ByVal item As Gizmox.WebGUI.Forms.ListViewItem) As T
        Dim objViewPanelItem = TryCast(item, Gizmox.WebGUI.Forms.ListViewPanelItem)
        If (objViewPanelItem Is Nothing) Then
            Return Nothing
        End If

        Dim objControl = TryCast((objViewPanelItem.Panel), T)
        Return objControl
    End Function

    ''' <summary>
    ''' Toggles the clicked row's panel and remembers that row and its collection id for later
    ''' reloads. Nothing is remembered when the row has no panel.
    ''' </summary>
    Private Sub LVRemessa_Click(sender As Object, e As EventArgs) Handles LVRemessa.Click
        Dim Item = LVRemessa.SelectedItem
        Dim objControl = Me.TryCastObjectPanelTo(Of GrupoLinhaRemessa)(Item)
        If objControl Is Nothing Then Exit Sub
        objControl.Visible = Not objControl.Visible
        ItemEscolhidoAtual = Item

        Dim Remessa = TryCast(Item.Tag, RemessaBancaria)
        If Remessa Is Nothing Then Exit Sub
        IdRemessaEscolhida = Remessa.Id
    End Sub

    ''' <summary>
    ''' Finds the row whose tagged collection has IdRemessaEscolhida after a rebuild. With id 0 it
    ''' returns Nothing without touching ItemEscolhidoAtual. Otherwise it stores the result, which
    ''' is Nothing when the collection is no longer listed, for example because it was filtered out.
    ''' </summary>
    Private Function ProcuraItemIdRemessa() As Gizmox.WebGUI.Forms.ListViewItem
        Dim ItemProcurado As Gizmox.WebGUI.Forms.ListViewItem = Nothing
        If IdRemessaEscolhida = 0 Then
            Return ItemProcurado
        End If
        For Each Item As Gizmox.WebGUI.Forms.ListViewItem In LVRemessa.Items
            Dim Remessa = TryCast(Item.Tag, RemessaBancaria)
            If Remessa Is Nothing Then
                Continue For
            End If
            If Remessa.Id = IdRemessaEscolhida Then
                ItemProcurado = Item
                Exit For
            End If
        Next
        ItemEscolhidoAtual = ItemProcurado
        Return ItemEscolhidoAtual
    End Function

    ''' <summary>
    ''' Only opens a panel, never closes one, so calling it after a reload cannot collapse anything;
    ''' a Nothing item is ignored.
    ''' </summary>
    Private Sub Expande(ByVal Item As Gizmox.WebGUI.Forms.ListViewItem)
        Dim objControl = Me.TryCastObjectPanelTo(Of GrupoLinhaRemessa)(Item)
        If objControl Is Nothing Then Exit Sub
        objControl.Visible = True
    End Sub

    ''' <summary>
    ''' Click handler of the generate button. It first lists lines whose documents have nothing
    ''' pending. If there are any, the names are shown in a Yes/No message and generation is passed
    ''' as its callback; otherwise it generates at once.
    ''' </summary>
    Private Sub GerarSepa(sender As Object, e As EventArgs)
        Dim bt As Gizmox.WebGUI.Forms.Button
        bt = TryCast(sender, Gizmox.WebGUI.Forms.Button)
        If bt Is Nothing Then Exit Sub
        Dim Remessa = TryCast(bt.Tag, RemessaBancaria)

        If Remessa Is Nothing Then Exit Sub

        Dim ListaPagos As List(Of String) = CheckDocumentosPagos(Remessa)
        If ListaPagos.Count > 0 Then
            Dim MsgP As String = String.Format("Existem documentos pagos na remessa. Deseja gerar o ficheiro?{0}{1}{2}", vbNewLine, vbNewLine, String.Join(", ", ListaPagos))
            MyMsg.YN(MsgP, Sub() GerarSepa(Remessa))
        Else
            GerarSepa(Remessa)

        End If

    End Sub

    ''' <summary>
    ''' Generates the file through FaturacaoService and validates it with SEPAValidator, whose
    ''' report arrives in ResultadoValidacao. It then sends the file's bytes to the browser; the
    ''' download does not depend on the validation result.
    ''' </summary>
    Private Sub GerarSepa(remessa As RemessaBancaria)
        If remessa Is Nothing Then
            Exit Sub
        End If

        Dim fact As New Faturacao.Services.FaturacaoService
        Dim PathBase As String = Utils.GetPhysicalWebPath(Me)
        Dim Fich = fact.GerarSepaCobranca(remessa, PathBase, ApplicationHelper.GetCnnStrIdent, SessionHelper.NIFEscola)
        Dim Validador As New Faturacao.Services.SEPAValidator
        AddHandler Validador.MostraResultados, AddressOf ResultadoValidacao
        Validador.ValidarSEPA(Fich.PathFile)

        Dim Bytes() As Byte = System.IO.File.ReadAllBytes(Fich.PathFile)
        SendFile(Bytes, Fich.NomeFicheiro)
    End Sub

    ''' <summary>
    ''' The validator passes its report as the sender string: empty means the file is valid,
    ''' otherwise the text is shown as a list of warnings.
    ''' </summary>
    Private Sub ResultadoValidacao(sender As Object, e As EventArgs)
        Dim Resultado As String = TryCast(sender, String)
        If Resultado Is Nothing Then
            Exit Sub
        End If
        If Not (Resultado = "") Then
            Dim Jav As New JAvisos
            ' CChar(vbNewLine) takes only the first character of the CR LF pair, so the text is
            ' split on carriage returns.
            Dim ListaAvisos = Resultado.Split(CChar(vbNewLine)).ToList
            Jav.PopulateForm(ListaAvisos)
            Jav.ShowDialog()
        Else
            MyMsg.W("O ficheiro é válido")
        End If
    End Sub

    ''' <summary>
    ''' Same paid-documents check as for generation, but it then downloads the stored file instead
    ''' of making a new one.
    ''' </summary>
    Private Sub DescarregarSepa(sender As Object, e As EventArgs)
        Dim bt As Gizmox.WebGUI.Forms.Button
        bt = TryCast(sender, Gizmox.WebGUI.Forms.Button)
        If bt Is Nothing Then Exit Sub
        Dim Remessa = TryCast(bt.Tag, RemessaBancaria)

        If Remessa Is Nothing Then Exit Sub

        Dim ListaPagos As List(Of String) = CheckDocumentosPagos(Remessa)
        If ListaPagos.Count > 0 Then
            Dim MsgP As String = String.Format("Existem documentos pagos na remessa. Deseja descarregar o ficheiro?{0}{1}{2}", vbNewLine, vbNewLine, String.Join(", ", ListaPagos))
            MyMsg.YN(MsgP, Sub() DescarregarSepa(Remessa))
        Else
            DescarregarSepa(Remessa)
        End If

    End Sub

    ''' <summary>
    ''' Remembers the collection as the chosen one, then downloads the SEPA file recorded for its
    ''' IdFicheiro. A missing record gives a specific warning; any read failure, such as a file no
    ''' longer on disk, gives a generic one.
    ''' </summary>
    Private Sub DescarregarSepa(remessa As RemessaBancaria)
        If remessa Is Nothing Then
            Exit Sub
        End If
        RemessaEscolhida = remessa
        IdRemessaEscolhida = RemessaEscolhida.Id
        Dim ApiSepa As New Faturacao.API.V2.FichSEPA(ApplicationHelper.GetCnnStrIdent)
        Dim Sepa = ApiSepa.Get(remessa.IdFicheiro)
        If Sepa Is Nothing Then
            MyMsg.W("Não existe ficheiro SEPA associado a esta remessa")
            Exit Sub
        End If
        Try
            Dim Bytes() As Byte = System.IO.File.ReadAllBytes(Sepa.PathFile)
            SendFile(Bytes, Sepa.NomeFicheiro)
        Catch ex As Exception
            MyMsg.W("Não foi possivel descarregar ficheiro.")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the billing web service (access record 1) for the pending value of each line's origin
    ''' document. It returns one 'Doc. name' entry per line whose document has a pending value of 0.
    ''' The HashSet makes each line's lookup constant time, and a document on two lines is listed
    ''' twice. Example: docs A and B where only B has Pendente 0 yield one entry, for B.
    ''' </summary>
    Private Function CheckDocumentosPagos(remessa As RemessaBancaria) As List(Of String)
        Dim ApiAcesso As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim AcessoServ = ApiAcesso.Get(1)
        Dim Ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(AcessoServ)
        Dim mensagem As String = ""
        Dim LstIds = remessa.LinhasRem.Select(Function(x) x.IDDocOrig).ToList
        Dim Lst = Ws.ValorPendente(LstIds, True, mensagem)
        Dim LstPendentes = Lst.FindAll(Function(x) x.Pendente = 0).Select(Function(x) x.IdDoc).ToList
        Dim DcPendentes As New Generic.HashSet(Of String)(LstPendentes)
        Dim ListaPagos As New List(Of String)
        For Each Linha In remessa.LinhasRem
            If DcPendentes.Contains(Linha.IDDocOrig) Then
                ListaPagos.Add(String.Format("Doc. {0}", Linha.GetNomeDocOrigem))
            End If
        Next
        Return ListaPagos
    End Function

    ''' <summary>
    ''' Validates the stored SEPA file of the button's collection without regenerating or
    ''' downloading it, and reports through ResultadoValidacao.
    ''' </summary>
    Private Sub ValidarSepa(sender As Object, e As EventArgs)
        Dim bt As Gizmox.WebGUI.Forms.Button
        bt = TryCast(sender, Gizmox.WebGUI.Forms.Button)
        If bt Is Nothing Then Exit Sub
        Dim Remessa = TryCast(bt.Tag, RemessaBancaria)
        If Remessa Is Nothing Then Exit Sub
        Dim ApiSepa As New Faturacao.API.V2.FichSEPA(ApplicationHelper.GetCnnStrIdent)
        Dim Fich = ApiSepa.Get(Remessa.IdFicheiro)

        Dim Validador As New Faturacao.Services.SEPAValidator
        AddHandler Validador.MostraResultados, AddressOf ResultadoValidacao
        Dim PathBase As String = Utils.GetPhysicalWebPath(Me)
        Validador.ValidarSEPA(Fich.PathFile)
    End Sub

    ''' <summary>
    ''' Applies the filters to ListaRemessas in a fixed order: state, reversal message, collection
    ''' date range, mandate prefix, then client prefix. A collection passes a line filter when at
    ''' least one of its lines matches; AddRow then trims the panel to the matching lines.
    ''' </summary>
    Private Sub Filtra()
        Dim Lst = ListaRemessas
        Dim EstadoSelected As String
        Dim MensagemSelcted As String
        EstadoSelected = CStr(CmbEstados.SelectedValue)
        MensagemSelcted = CStr(CmbMensagem.SelectedValue)
        ' '' keeps every collection. SEM_RELATORIO keeps those with a null or empty header code.
        ' M002 also keeps those flagged as rejected by hand, and any other code needs an exact
        ' match.
        If EstadoSelected = "" Then
            Lst = ListaRemessas
        ElseIf EstadoSelected = "SEM_RELATORIO" Then
            Lst = ListaRemessas.FindAll(Function(x) String.IsNullOrEmpty(x.RespCodigoMsgCabecalho))
        Else
            If EstadoSelected = "M002" Then 'Totalmente Rejeitada
                Lst = ListaRemessas.FindAll(Function(x) x.RespCodigoMsgCabecalho = EstadoSelected Or x.TotalmenteRejeitada)
            Else
                Lst = ListaRemessas.FindAll(Function(x) x.RespCodigoMsgCabecalho = EstadoSelected)
            End If

        End If
        If Not (MensagemSelcted = "") Then
            Lst = Lst.FindAll(Function(x) x.LinhasRem.Any(Function(y) y.CodigoReversao = MensagemSelcted))
        End If
        ' When the start date is after the end date, this filter is skipped rather than returning
        ' nothing.
        If DpDataCobIni.Value <= dpDataCobFinal.Value Then
            Lst = Lst.FindAll(Function(x) x.DataCobranca >= DpDataCobIni.Value And x.DataCobranca <= dpDataCobFinal.Value)
        End If

        If Not (txtMandato.Text = "") Then
            Lst = Lst.FindAll(Function(x) x.LinhasRem.Any(Function(y) y.Mandato.StartsWith(txtMandato.Text)))
        End If

        If Not (txtCliente.Text = "") Then
            Lst = Lst.FindAll(Function(x) x.LinhasRem.Any(Function(y) y.NomeCliente.ToUpper.StartsWith(txtCliente.Text.ToUpper)))
        End If

        PreencheRemessasBancarias(Lst)
    End Sub

    ''' <summary>
    ''' The Focused check lets only user changes refilter; selection changes caused by rebinding the
    ''' combo in code are ignored.
    ''' </summary>
    Private Sub CmbEstados_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbEstados.SelectedValueChanged
        If Not (CmbEstados.Focused) Then Exit Sub
        Filtra()
    End Sub

    ''' <summary>
    ''' Handles receipts saved from a row panel or the bulk receipt form. It reloads the data and
    ''' the state combo, then refills by the chosen state only, as an exact code match. It does not
    ''' apply Filtra's M002, message, date, mandate and client rules, and it does not refill the
    ''' message combo. Finally it reopens the remembered collection's panel.
    ''' </summary>
    Private Sub GravouRecibo()
        CarregaDados()
        PreencheComboEstados()

        Dim Estado As String = CStr(CmbEstados.SelectedValue)
        If Estado = "" Then
            PreencheRemessasBancarias(ListaRemessas)
        Else

            Dim Lst = ListaRemessas.FindAll(Function(x) x.RespCodigoMsgCabecalho = Estado)
            PreencheRemessasBancarias(Lst)
        End If
        ItemEscolhidoAtual = ProcuraItemIdRemessa()
        Expande(ItemEscolhidoAtual)
    End Sub

    ''' <summary>
    ''' Saves the re-export flag from the checkbox state on each click. The change goes to the
    ''' collection object shared with ListaRemessas; the object returned by Save stays local.
    ''' </summary>
    Private Sub AtualizaCobranca(sender As Object, e As EventArgs)
        Dim Chk As Gizmox.WebGUI.Forms.CheckBox
        Chk = TryCast(sender, Gizmox.WebGUI.Forms.CheckBox)
        If Chk Is Nothing Then Exit Sub
        Dim Remessa = TryCast(Chk.Tag, RemessaBancaria)
        If Remessa Is Nothing Then Exit Sub
        IdRemessaEscolhida = Remessa.Id
        Remessa.ReExportar = Chk.Checked
        Remessa = ApiRemessa.Save(Remessa)
    End Sub

    ''' <summary>
    ''' Saves the manual rejection flag, then shows or hides the same row's re-export checkbox to
    ''' match, found by the cReExportar column index. This visibility follows only the new flag; the
    ''' file and already-re-exported conditions from AddRow apply again on the next rebuild.
    ''' </summary>
    Private Sub AtualizaCobrancaRejeitado(sender As Object, e As EventArgs)
        Dim Chk As Gizmox.WebGUI.Forms.CheckBox
        Chk = TryCast(sender, Gizmox.WebGUI.Forms.CheckBox)
        If Chk Is Nothing Then Exit Sub
        Dim Item = TryCast(Chk.Tag, Gizmox.WebGUI.Forms.ListViewItem)
        If Item Is Nothing Then Exit Sub
        ItemEscolhidoAtual = Item
        Dim Remessa = TryCast(Item.Tag, RemessaBancaria)
        If Remessa Is Nothing Then Exit Sub
        IdRemessaEscolhida = Remessa.Id
        Remessa.TotalmenteRejeitada = Chk.Checked
        Remessa = ApiRemessa.Save(Remessa)
        If ItemEscolhidoAtual Is Nothing Then
            Exit Sub
        End If
        Dim ChkExportar = TryCast(ItemEscolhidoAtual.SubItems(cReExportar.Index), Gizmox.WebGUI.Forms.ListViewItem.ListViewSubControlItem)
        If ChkExportar Is Nothing Then
            Exit Sub
        End If

        If ChkExportar.Control Is Nothing Then
            Exit Sub
        End If
        Dim ChkExportarEfetivo = TryCast(ChkExportar.Control, Gizmox.WebGUI.Forms.CheckBox)
        ChkExportarEfetivo.Visible = Chk.Checked
    End Sub

    Private Sub BtImportarRelatorio_Click(sender As Object, e As EventArgs) Handles BtImportarRelatorio.Click
        OpenFileDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Imports a bank return report. The chosen file must end in .zip (any case), and its entries
    ''' are read by CEPAservice. A copy is stored under FICHEIROS_SEPA with a time-stamped name.
    ''' Each entry's reversal code and message are then written onto the matching collection line,
    ''' and the header code is set on the collection only if it had none. Each matched collection is
    ''' saved, and the list is rebuilt.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Dim NomeOriginalFichZip As String = OpenFileDialog1.File.OriginalFileName
        ' Example: 'retorno.dd.zip' splits into three parts and the last, 'zip', passes; a name
        ' without a dot gives one part and is rejected.
        Dim NomeSplit = NomeOriginalFichZip.Split(New Char() {"."c})
        If NomeSplit.Length < 2 Then
            MyMsg.W("Indique o ficheiro no formato .zip")
            Exit Sub
        End If
        Dim Extensao = NomeSplit(NomeSplit.Length - 1).ToUpper
        If Extensao <> "ZIP" Then
            MyMsg.W("Indique o ficheiro no formato .zip")
            Exit Sub
        End If
        ' Every line of every loaded collection, narrowed below to collections named in the
        ' report.
        Dim lstLinhas As New List(Of LinhasRemessasBanc)
        For Each LinhaRem In ListaRemessas
            lstLinhas.AddRange(LinhaRem.LinhasRem)
        Next

        Dim CepaSer As New Services.CEPAservice
        Dim ApiFichs As New Faturacao.API.V2.FichSEPA(ApplicationHelper.GetCnnStrIdent)
        Try
            Dim lstIds As New List(Of Integer)
            Dim lista = CepaSer.OpenZipFileRetornoDD(OpenFileDialog1.FileName)
            For Each Linha In lista
                Dim auxCab As String = Linha.GrpMsgId
                ' GrpMsgId must have exactly two parts around a dash, the second numeric; for
                ' example, 'ABC-42' gives 42, and other shapes are skipped. The number is later
                ' compared with each line's IdRemessa.
                Dim Arr() As String = auxCab.Split("-"c)
                If Arr.Length <> 2 Then
                    Continue For
                End If
                If Not IsNumeric(Arr(1)) Then
                    Continue For
                End If
                Dim IdFich As Integer = CInt(Arr(1))
                lstIds.Add(IdFich)
            Next

            lstIds = lstIds.Distinct.ToList
            ' Lines are matched by collection id among the loaded collections only, so lines
            ' outside the current date range cannot be updated.
            lstLinhas = lstLinhas.FindAll(Function(x) lstIds.Contains(x.IdRemessa))
            ' The empty check comes after the id pass, which does nothing on an empty list.
            If lista.Count = 0 Then
                MyMsg.W("Não exitem dados")
                Exit Sub
            End If

            Dim PathBase As String = Utils.GetPhysicalWebPath(Me)
            Dim PathToRead As String = IO.Path.Combine(PathBase, "FICHEIROS_SEPA")
            If Not IO.Directory.Exists(PathToRead) Then
                IO.Directory.CreateDirectory(PathToRead)
            End If

            Dim lstBytes As Byte() = System.IO.File.ReadAllBytes(OpenFileDialog1.FileName)


            Dim DataAgora As DateTime = DateTime.Now
            ' The date parts are joined without zero padding; for example, month 3 and day 5
            ' contribute '35'.
            Dim NomeFinal As String = "REL" & DataAgora.Year & DataAgora.Month & DataAgora.Day &
                                      DataAgora.Hour & DataAgora.Minute & DataAgora.Second & ".zip"
            Dim FnalName As String = IO.Path.Combine(PathToRead, NomeFinal)


            ' The copy is written before any line is updated, so it exists even if a later save
            ' throws.
            System.IO.File.WriteAllBytes(FnalName, lstBytes)



            For Each Linha In lista

                Dim auxCab As String = Linha.GrpMsgId
                Dim Arr() As String = auxCab.Split("-"c)
                If Arr.Length <> 2 Then
                    Continue For
                End If
                If Not IsNumeric(Arr(1)) Then
                    Continue For
                End If
                Dim IdFich As Integer = CInt(Arr(1))

                ' Counts report entries with the same reference and group id. A line that already
                ' has a reversal code is left alone when exactly one entry refers to it, so
                ' re-importing the same report does not overwrite it. With several entries, the
                ' last one processed wins.
                Dim Remessas = lista.FindAll(Function(x) x.ReferenciaDoc = Linha.ReferenciaDoc And x.GrpMsgId = auxCab)
                ' Takes the first line with that reference in that collection; when there is none,
                ' the entry is skipped.
                Dim LinhaRem = lstLinhas.Find(Function(x) x.Referencia = Linha.ReferenciaDoc And x.IdRemessa = IdFich)
                If LinhaRem Is Nothing Then
                    Continue For
                End If
                If Not String.IsNullOrEmpty(LinhaRem.CodigoReversao) And Remessas.Count = 1 Then
                    Continue For
                End If
                LinhaRem.CodigoReversao = Linha.CodigoMotivoReversao
                LinhaRem.DescricaoReversao = Linha.MensagemCodigoMotivoReversao
                'Atualiza na Lista Principal
                Dim RemessaLista = ListaRemessas.Find(Function(x) x.Id = LinhaRem.IdRemessa)
                ' The header code is filled only when empty, so an existing code is kept. The
                ' collection is saved for every matched entry, so one collection may be saved
                ' several times.
                If RemessaLista IsNot Nothing Then
                    If String.IsNullOrWhiteSpace(RemessaLista.RespCodigoMsgCabecalho) Then
                        RemessaLista.RespCodigoMsgCabecalho = Linha.CodigoCabecalho
                        RemessaLista.RespMsgCabecalho = Linha.DescricaoCodigoCabecalho
                    End If
                    RemessaLista = ApiRemessa.Save(RemessaLista)
                End If
            Next
            ' Rebuilds from the whole list, ignoring the current filters, and reopens the
            ' remembered panel.
            PreencheRemessasBancarias(ListaRemessas)
            ItemEscolhidoAtual = ProcuraItemIdRemessa()
            Expande(ItemEscolhidoAtual)
        Catch ex As Exception
            MyMsg.W(ex.Message)
        End Try

    End Sub

    Private Sub CmbMensagem_SelectedValueChanged(sender As Object, e As EventArgs) Handles CmbMensagem.SelectedValueChanged
        If Not (CmbMensagem.Focused) Then Exit Sub
        Filtra()
    End Sub

    ''' <summary>
    ''' Opens the form for re-collecting invalid items with access record 1, or with a new
    ''' AcessoServico when there is none. After it saves, GravouNovasCobrancas reloads everything.
    ''' </summary>
    Private Sub btReCobrarInvalidas_Click(sender As Object, e As EventArgs) Handles btReCobrarInvalidas.Click
        Dim ApiAcc As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim Acc = ApiAcc.Get(1)

        If Acc Is Nothing Then
            Acc = New AcessoServico
        End If

        Dim frm As New JCriarRemBancaria
        AddHandler frm.GravouDados, AddressOf GravouNovasCobrancas
        frm.PopulateForm(Acc)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Full reload of the data, both combos and the filter, in the same order as PopulateForm.
    ''' </summary>
    Private Sub GravouNovasCobrancas()
        CarregaDados()
        PreencheComboEstados()
        PreencheComboMensagems()
        Filtra()
    End Sub

    ''' <summary>
    ''' Date changes reload from the service, because CarregaDados queries by these dates and Filtra
    ''' alone would only narrow what is already loaded. The combos are not rebuilt here.
    ''' </summary>
    Private Sub DpDataCobIni_ValueChanged(sender As Object, e As EventArgs) Handles DpDataCobIni.ValueChanged
        If Not (DpDataCobIni.Focused) Then
            Exit Sub
        End If
        CarregaDados()
        Filtra()

    End Sub

    Private Sub dpDataCobFinal_ValueChanged(sender As Object, e As EventArgs) Handles dpDataCobFinal.ValueChanged
        If Not (dpDataCobFinal.Focused) Then
            Exit Sub
        End If
        CarregaDados()
        Filtra()
    End Sub

    ''' <summary>
    ''' Handles a line removed in a row panel. It finds the collection by id in ListaRemessas, so
    ''' nothing happens if that collection is not loaded. It then recomputes the total from the
    ''' TotalDocumento of the lines it still holds (for example 30 and 20 give 50), saves it and
    ''' refilters.
    ''' </summary>
    Private Sub ApagouLinhaRemessa(ByVal Linha As Faturacao.LinhasRemessasBanc)
        Dim Remessa = ListaRemessas.Find(Function(x) x.Id = Linha.IdRemessa)
        If Remessa Is Nothing Then Exit Sub
        Remessa.ValorTotal = Remessa.LinhasRem.Sum(Function(x) x.TotalDocumento)
        ApiRemessa.Save(Remessa)
        Filtra()
        MyMsg.W("Removido")
    End Sub

    ''' <summary>
    ''' Same access-record lookup as btReCobrarInvalidas_Click, but it opens the document-based
    ''' creation form.
    ''' </summary>
    Private Sub btNovasCobrancas_Click(sender As Object, e As EventArgs) Handles btNovasCobrancas.Click
        Dim ApiAcc As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim Acc = ApiAcc.Get(1)

        If Acc Is Nothing Then
            Acc = New AcessoServico
        End If

        Dim frm As New JCriarRemBancariaDocs
        AddHandler frm.GravouDados, AddressOf GravouNovasCobrancas
        frm.PopulateForm(Acc)
        frm.ShowDialog()
    End Sub

    Private Sub txtMandato_EnterKeyDown(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtMandato.EnterKeyDown
        Filtra()
    End Sub

    Private Sub txtCliente_EnterKeyDown_1(ByVal objSender As Object, ByVal objArgs As Gizmox.WebGUI.Forms.KeyEventArgs) Handles txtCliente.EnterKeyDown
        Filtra()
    End Sub

    Private Sub btRecibos_Click(sender As Object, e As EventArgs) Handles btRecibos.Click
        GetDocumentosParaPagamento()
    End Sub


    ''' <summary>
    ''' Collects the origin documents of every loaded line whose reversal code is '0000'. It asks
    ''' the web service for their history, limited to invoice document types, from a fixed start up
    ''' to 31 December of this year. Documents with a non-zero pending value that are not cancelled
    ''' are kept. Each one's amount to pay is capped at the collected total, and the bulk receipt
    ''' form opens.
    ''' </summary>
    Private Sub GetDocumentosParaPagamento()
        Dim LstLinhasCobrancas As New List(Of LinhasRemessasBanc)
        Dim LstIdsDocsOrig As New List(Of String)
        For Each Remessa In ListaRemessas
            For Each Linha In Remessa.LinhasRem
                If Not (Linha.CodigoReversao = "0000") Then
                    Continue For
                End If
                If String.IsNullOrEmpty(Linha.IDDocOrig) Then Continue For
                LstIdsDocsOrig.Add(Linha.IDDocOrig)
                LstLinhasCobrancas.Add(Linha)
            Next
        Next

        If LstIdsDocsOrig.Count = 0 Then
            MyMsg.W("Neste momento não foram encontrados documentos em condições de fazer o recibo. Por favor, verifique o estado/mensagem da cobrança.")
            Exit Sub
        End If

        Dim ApiAcc As New API.V1.AcessoAoServico(ApplicationHelper.GetCnnStrIdent)
        Dim AcessoServ = ApiAcc.Get(1)
        Dim Ws As New ExternalServices.WebServiceFaturacao.Documentos.WsFaturacaoDocumentosV2(AcessoServ)
        Dim DataMax As DateTime = New DateTime(DateTime.Now.Year, 12, 31)
        Dim ListaFaturas = AcessoServ.GetTiposDocsFaturas
        Dim DadosFiltro As New DadosFiltro(New List(Of String), New DateTime(2000, 1, 1), DataMax,
                                                                       True, ListaFaturas.ToList, LstIdsDocsOrig)
        Dim strErro As String = ""
        Dim Lista = Ws.GetDocumentosHistorico(strErro, DadosFiltro)
        Dim ListaComPendentes = Lista.FindAll(Function(x) Not (x.ValorPendente = 0) AndAlso Not x.Anulado)

        If ListaComPendentes.Count = 0 Then
            MyMsg.W("Não foram encontrados documentos por pagar. Por favor, se já se encontram pagos ou se há documentos anulados")
            Exit Sub
        End If
        ' If a document appears on several lines, the last line's total is kept.
        Dim DcTotais As New Dictionary(Of String, Double)
        For Each Linha In LstLinhasCobrancas
            DcTotais(Linha.IDDocOrig) = Linha.TotalDocumento
        Next

        For Each Doc In ListaComPendentes
            If Not (DcTotais.ContainsKey(Doc.Iddoc)) Then
                Continue For
            End If
            ' Example: pending 120 and collected 100 give 100 to pay; pending 80 and collected 100
            ' give 80.
            Dim TotalCobranca As Double = DcTotais(Doc.Iddoc)
            Doc.ValorAPagar = Doc.ValorPendente
            If Doc.ValorAPagar > TotalCobranca Then
                Doc.ValorAPagar = TotalCobranca
            End If
        Next

        Dim Frm As New JReciboPagamentoEmMassa
        Frm.PopulateForm(AcessoServ, ListaComPendentes)
        ' After the form saves receipts, GravouRecibo reloads and reopens the remembered panel.
        AddHandler Frm.GravouRecibos, AddressOf GravouRecibo
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Exports every loaded collection, not just the filtered ones, as a ten-column sheet. The
    ''' column names are distinct runs of spaces, so the sheet's own header stays blank. Each
    ''' collection writes a header row, its values, a line header row, one row per line and an empty
    ''' separator row.
    ''' </summary>
    Private Sub ExportaExcel()
        Dim dt As New DataTable
        dt.Columns.Add(" ", GetType(String))
        dt.Columns.Add("  ", GetType(String))
        dt.Columns.Add("   ", GetType(String))
        dt.Columns.Add("    ", GetType(String))
        dt.Columns.Add("     ", GetType(String))
        dt.Columns.Add("      ", GetType(String))
        dt.Columns.Add("       ", GetType(String))
        dt.Columns.Add("        ", GetType(String))
        dt.Columns.Add("         ", GetType(String))
        dt.Columns.Add("          ", GetType(String))
        For Each Cobranca In ListaRemessas
            Dim Documento As String = "Cobrança nº " & Cobranca.Id
            Dim MsgSepa As String = ""
            If DcFicheiros.ContainsKey(Cobranca.IdFicheiro) Then
                MsgSepa = DcFicheiros(Cobranca.IdFicheiro).MsgId
            End If
            Dim ValorTotal As String = Cobranca.ValorTotal.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola)
            dt.Rows.Add("Data", "Documento", "Data Cobrança", "Estado", "Valor", "Referência", "", "", "", "")
            dt.Rows.Add(Cobranca.DataRemessa.ToString("dd-MM-yyyy"), Documento, Cobranca.DataCobranca.ToString("dd-MM-yyyy"), Cobranca.RespMsgCabecalho, ValorTotal, MsgSepa, "", "", "", "")
            dt.Rows.Add("Cliente", "NIF", "Documento", "Mandato", "IBAN", "Swift-BIC", "Mensagem", "Estado", "Total", "Recibo")
            For Each Linha In Cobranca.LinhasRem
                Dim txtRecibos = ""
                ' The receipt column lists the document's receipt names. A warning goes in front
                ' when their received total, rounded to 2 decimals, differs from the line's
                ' rounded total; for example, receipts of 40 and 59.99 against 100 total 99.99, so
                ' the warning is added.
                If DcIdsDocsRecibos.ContainsKey(Linha.IDDocOrig) Then
                    Dim NRecs As Boolean = DcIdsDocsRecibos(Linha.IDDocOrig).Count > 0
                    If NRecs Then
                        Dim ListaRecibos As List(Of ExternalServices.Domain.LinhasLiquidacao) = DcIdsDocsRecibos(Linha.IDDocOrig)
                        Dim LstNomeDoc = ListaRecibos.Select(Function(x) x.GetNomeDocRecibo)

                        txtRecibos = String.Join(",", LstNomeDoc)
                        Dim totalRecibos = ListaRecibos.Sum(Function(x) x.ValorRecebido)
                        totalRecibos = MilaLia.Core.Utils.Arredonda(totalRecibos, 2)
                        Dim DifVal = Not (totalRecibos = MilaLia.Core.Utils.Arredonda(Linha.TotalDocumento, 2))
                        If DifVal Then
                            txtRecibos = "O total do(s) recibo(s) associado(s) não corresponde(m) ao total do documento. " & txtRecibos
                        Else
                            txtRecibos = txtRecibos
                        End If
                    End If
                End If
                dt.Rows.Add(Linha.NomeCliente, Linha.NIF, Linha.GetNomeDocOrigem, Linha.Mandato, Linha.IBAN,
                            Linha.SwiftBIC, Linha.DescricaoReversao, Linha.EstadoCobranca, Linha.TotalDocumento.ToString("F") & " " & ApplicationHelper.GetMoeda(SessionHelper.NIFEscola),
                            txtRecibos)
            Next
            dt.Rows.Add("", "", "", "", "", "", "", "", "", "")
        Next
        dt.AcceptChanges()
        ' ToExcelStream fills the memory stream, and its whole content is sent as an .xls
        ' download.
        Dim ms = New System.IO.MemoryStream
        dt.ToExcelStream(ms)
        SendFile(ms.ToArray, "Cobrança bancária.xls", MilaLia.Core.Shared.DownloadContentType.Excel)
    End Sub

    Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
        ExportaExcel()
    End Sub
End Class
